Partial Class JK_FormSmsSetting
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(JK_FormSmsSetting))
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle37 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.s1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.s2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuActivation = New System.Windows.Forms.ToolStripMenuItem()
        Me.s3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbtnSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.s4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbtnTemplates = New System.Windows.Forms.ToolStripMenuItem()
        Me.s5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbtnCompose = New System.Windows.Forms.ToolStripMenuItem()
        Me.s6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbtnContainer = New System.Windows.Forms.ToolStripMenuItem()
        Me.s7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbtnHistory = New System.Windows.Forms.ToolStripMenuItem()
        Me.s8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mbtnRecharge = New System.Windows.Forms.ToolStripMenuItem()
        Me.PnlBody = New System.Windows.Forms.Panel()
        Me.PanSpecialsms = New System.Windows.Forms.GroupBox()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Image4 = New System.Windows.Forms.PictureBox()
        Me.Image5 = New System.Windows.Forms.PictureBox()
        Me.Image6 = New System.Windows.Forms.PictureBox()
        Me.Image7 = New System.Windows.Forms.PictureBox()
        Me.Panel9 = New System.Windows.Forms.GroupBox()
        Me.Text23 = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.LblInvoicetype = New System.Windows.Forms.Label()
        Me.Check3 = New System.Windows.Forms.CheckBox()
        Me.Command10 = New System.Windows.Forms.Button()
        Me.TxtInvoiceType = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.pnlHistory = New System.Windows.Forms.GroupBox()
        Me.pnlSMSHistoryDetails = New System.Windows.Forms.Panel()
        Me.btnShow = New System.Windows.Forms.Button()
        Me.dtToDate = New System.Windows.Forms.DateTimePicker()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.dtFromDate = New System.Windows.Forms.DateTimePicker()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.cbOrderBy = New System.Windows.Forms.ComboBox()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.Column27 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnlContainer = New System.Windows.Forms.GroupBox()
        Me.chkdgv4 = New System.Windows.Forms.CheckBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.DataGridView4 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewCheckBoxColumn2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MenuStrip2 = New System.Windows.Forms.MenuStrip()
        Me.e1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusendMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.e2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnudeleteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.e3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRefreshMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PnlSettings = New System.Windows.Forms.GroupBox()
        Me.flp2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.DgSelTemplate = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtMover = New System.Windows.Forms.TextBox()
        Me.flp = New System.Windows.Forms.FlowLayoutPanel()
        Me.dgSMSTag = New System.Windows.Forms.DataGridView()
        Me.Column15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtSMSProviderUrl = New System.Windows.Forms.TextBox()
        Me.lblSMSSettingCharCount = New System.Windows.Forms.Label()
        Me.btnOptional = New System.Windows.Forms.Button()
        Me.PnlOptionalSetting = New System.Windows.Forms.Panel()
        Me.txtmgtPersonNo = New System.Windows.Forms.TextBox()
        Me.btnOptSetClose = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtMgt = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.CmdOk = New System.Windows.Forms.Button()
        Me.Txtmgtperson = New System.Windows.Forms.TextBox()
        Me.dgSmsMgtPhNoSetting = New System.Windows.Forms.DataGridView()
        Me.Column13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnSetSave = New System.Windows.Forms.Button()
        Me.Check8 = New System.Windows.Forms.CheckBox()
        Me.Check7 = New System.Windows.Forms.CheckBox()
        Me.Check6 = New System.Windows.Forms.CheckBox()
        Me.Check5 = New System.Windows.Forms.CheckBox()
        Me.dgSMSMsgSetting = New System.Windows.Forms.DataGridView()
        Me.Text18 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.PnlTemplate = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.pnlAddTemplate = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.flp1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtContent = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtname = New System.Windows.Forms.TextBox()
        Me.DataGridView3 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Sender = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Entity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Template = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewComboBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TemplateStrip = New System.Windows.Forms.MenuStrip()
        Me.T1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewTemplateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.T2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.T3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DownloadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.T4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.PanelSmsType = New System.Windows.Forms.Panel()
        Me.RadSO = New System.Windows.Forms.RadioButton()
        Me.RadMSG = New System.Windows.Forms.RadioButton()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.LabMenuTxt = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.pnlCompose = New System.Windows.Forms.GroupBox()
        Me.fl3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.DataGridView6 = New System.Windows.Forms.DataGridView()
        Me.chk = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column26 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.ChecPhone3 = New System.Windows.Forms.CheckBox()
        Me.ChecPhone2 = New System.Windows.Forms.CheckBox()
        Me.ChecPhone1 = New System.Windows.Forms.CheckBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.txtAcGroupNo = New System.Windows.Forms.TextBox()
        Me.btnok = New System.Windows.Forms.Button()
        Me.TxtToDate = New System.Windows.Forms.MaskedTextBox()
        Me.TxtFromDate = New System.Windows.Forms.MaskedTextBox()
        Me.labToDate = New System.Windows.Forms.Label()
        Me.labFromDate = New System.Windows.Forms.Label()
        Me.labSelectAcGroup = New System.Windows.Forms.Label()
        Me.TxtAcGroup = New System.Windows.Forms.TextBox()
        Me.RadCheck2 = New System.Windows.Forms.RadioButton()
        Me.RadCheck1 = New System.Windows.Forms.RadioButton()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Command9 = New System.Windows.Forms.Button()
        Me.LabCharacters = New System.Windows.Forms.Label()
        Me.LabParts = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LLabInsertTag = New System.Windows.Forms.LinkLabel()
        Me.LLabInsertTemplate = New System.Windows.Forms.LinkLabel()
        Me.LLabInsertParty = New System.Windows.Forms.LinkLabel()
        Me.LLabSenderSetting = New System.Windows.Forms.LinkLabel()
        Me.txtPMessage = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtPMobileNos = New System.Windows.Forms.TextBox()
        Me.FromComBox = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.dg = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Column1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column24 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.SenderName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EntityId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TemplateId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.PnlBody.SuspendLayout()
        Me.PanSpecialsms.SuspendLayout()
        Me.Frame1.SuspendLayout()
        CType(Me.Image4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Image5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Image6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Image7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel9.SuspendLayout()
        Me.pnlHistory.SuspendLayout()
        Me.pnlSMSHistoryDetails.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlContainer.SuspendLayout()
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip2.SuspendLayout()
        Me.PnlSettings.SuspendLayout()
        Me.flp2.SuspendLayout()
        CType(Me.DgSelTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.flp.SuspendLayout()
        CType(Me.dgSMSTag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlOptionalSetting.SuspendLayout()
        CType(Me.dgSmsMgtPhNoSetting, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgSMSMsgSetting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlTemplate.SuspendLayout()
        Me.pnlAddTemplate.SuspendLayout()
        Me.flp1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TemplateStrip.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.PanelSmsType.SuspendLayout()
        Me.pnlCompose.SuspendLayout()
        Me.fl3.SuspendLayout()
        CType(Me.DataGridView6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel8.SuspendLayout()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = My.Resources.Resources.smsHeadbg
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1022, 43)
        Me.Panel1.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Panel3.Controls.Add(Me.Button1)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(115, 0)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(941, 43)
        Me.Panel3.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.White
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Wingdings", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Button1.Image = My.Resources.Resources.sms_cross
        Me.Button1.Location = New System.Drawing.Point(879, 8)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(23, 24)
        Me.Button1.TabIndex = 35
        Me.Button1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Button1, "Press Alt +J to close this window")
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(3, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(186, 37)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "SMS Utility"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.BackgroundImage = My.Resources.Resources.PI
        Me.Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(115, 43)
        Me.Panel2.TabIndex = 0
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.Panel4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Panel4.Controls.Add(Me.MenuStrip1)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel4.Location = New System.Drawing.Point(0, 43)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(147, 506)
        Me.Panel4.TabIndex = 2
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.s1, Me.s2, Me.mnuActivation, Me.s3, Me.mbtnSettings, Me.s4, Me.mbtnTemplates, Me.s5, Me.mbtnCompose, Me.s6, Me.mbtnContainer, Me.s7, Me.mbtnHistory, Me.s8, Me.mbtnRecharge})
        Me.MenuStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(147, 347)
        Me.MenuStrip1.TabIndex = 94
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        's1
        '
        Me.s1.Enabled = False
        Me.s1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.s1.Name = "s1"
        Me.s1.Size = New System.Drawing.Size(140, 21)
        Me.s1.Text = "       "
        '
        's2
        '
        Me.s2.Enabled = False
        Me.s2.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.s2.Name = "s2"
        Me.s2.Size = New System.Drawing.Size(140, 25)
        Me.s2.Text = "  "
        '
        'mnuActivation
        '
        Me.mnuActivation.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuActivation.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.mnuActivation.Image = My.Resources.Resources.sms_activation
        Me.mnuActivation.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.mnuActivation.Margin = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.mnuActivation.Name = "mnuActivation"
        Me.mnuActivation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.mnuActivation.Size = New System.Drawing.Size(136, 25)
        Me.mnuActivation.Text = "Activation"
        '
        's3
        '
        Me.s3.Enabled = False
        Me.s3.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.s3.Name = "s3"
        Me.s3.Size = New System.Drawing.Size(140, 21)
        Me.s3.Text = "  "
        '
        'mbtnSettings
        '
        Me.mbtnSettings.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mbtnSettings.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.mbtnSettings.Image = My.Resources.Resources.sms_Settings
        Me.mbtnSettings.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.mbtnSettings.Margin = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.mbtnSettings.Name = "mbtnSettings"
        Me.mbtnSettings.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.mbtnSettings.Size = New System.Drawing.Size(136, 25)
        Me.mbtnSettings.Text = "Settings"
        '
        's4
        '
        Me.s4.Enabled = False
        Me.s4.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.s4.Name = "s4"
        Me.s4.Size = New System.Drawing.Size(140, 21)
        Me.s4.Text = "  "
        '
        'mbtnTemplates
        '
        Me.mbtnTemplates.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mbtnTemplates.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.mbtnTemplates.Image = My.Resources.Resources.sms_template
        Me.mbtnTemplates.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.mbtnTemplates.Margin = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.mbtnTemplates.Name = "mbtnTemplates"
        Me.mbtnTemplates.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.mbtnTemplates.Size = New System.Drawing.Size(136, 25)
        Me.mbtnTemplates.Text = "Templates"
        '
        's5
        '
        Me.s5.Enabled = False
        Me.s5.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.s5.Name = "s5"
        Me.s5.Size = New System.Drawing.Size(140, 21)
        Me.s5.Text = "  "
        '
        'mbtnCompose
        '
        Me.mbtnCompose.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mbtnCompose.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.mbtnCompose.Image = My.Resources.Resources.sms_compose
        Me.mbtnCompose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.mbtnCompose.Margin = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.mbtnCompose.Name = "mbtnCompose"
        Me.mbtnCompose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.mbtnCompose.Size = New System.Drawing.Size(136, 21)
        Me.mbtnCompose.Text = "Compose(Promo)"
        '
        's6
        '
        Me.s6.Enabled = False
        Me.s6.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.s6.Name = "s6"
        Me.s6.Size = New System.Drawing.Size(140, 21)
        Me.s6.Text = "  "
        '
        'mbtnContainer
        '
        Me.mbtnContainer.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mbtnContainer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.mbtnContainer.Image = My.Resources.Resources.sms_container
        Me.mbtnContainer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.mbtnContainer.Margin = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.mbtnContainer.Name = "mbtnContainer"
        Me.mbtnContainer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.mbtnContainer.Size = New System.Drawing.Size(136, 25)
        Me.mbtnContainer.Text = "Container"
        '
        's7
        '
        Me.s7.Enabled = False
        Me.s7.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.s7.Name = "s7"
        Me.s7.Size = New System.Drawing.Size(140, 21)
        Me.s7.Text = "  "
        '
        'mbtnHistory
        '
        Me.mbtnHistory.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mbtnHistory.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.mbtnHistory.Image = My.Resources.Resources.sms_history
        Me.mbtnHistory.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.mbtnHistory.Margin = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.mbtnHistory.Name = "mbtnHistory"
        Me.mbtnHistory.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.mbtnHistory.Size = New System.Drawing.Size(136, 25)
        Me.mbtnHistory.Text = "History"
        '
        's8
        '
        Me.s8.Enabled = False
        Me.s8.Name = "s8"
        Me.s8.Size = New System.Drawing.Size(140, 19)
        Me.s8.Text = "  "
        '
        'mbtnRecharge
        '
        Me.mbtnRecharge.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mbtnRecharge.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.mbtnRecharge.Image = My.Resources.Resources.sms_Recharge
        Me.mbtnRecharge.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.mbtnRecharge.Margin = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.mbtnRecharge.Name = "mbtnRecharge"
        Me.mbtnRecharge.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.mbtnRecharge.Size = New System.Drawing.Size(136, 25)
        Me.mbtnRecharge.Text = "Recharge"
        '
        'PnlBody
        '
        Me.PnlBody.BackColor = System.Drawing.Color.Transparent
        Me.PnlBody.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PnlBody.Controls.Add(Me.PanSpecialsms)
        Me.PnlBody.Controls.Add(Me.pnlHistory)
        Me.PnlBody.Controls.Add(Me.pnlContainer)
        Me.PnlBody.Controls.Add(Me.PnlSettings)
        Me.PnlBody.Controls.Add(Me.PnlTemplate)
        Me.PnlBody.Controls.Add(Me.Panel6)
        Me.PnlBody.Controls.Add(Me.pnlCompose)
        Me.PnlBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlBody.Location = New System.Drawing.Point(147, 43)
        Me.PnlBody.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.PnlBody.Name = "PnlBody"
        Me.PnlBody.Size = New System.Drawing.Size(875, 506)
        Me.PnlBody.TabIndex = 3
        '
        'PanSpecialsms
        '
        Me.PanSpecialsms.Controls.Add(Me.Button7)
        Me.PanSpecialsms.Controls.Add(Me.Frame1)
        Me.PanSpecialsms.Controls.Add(Me.Panel9)
        Me.PanSpecialsms.Controls.Add(Me.Label31)
        Me.PanSpecialsms.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.PanSpecialsms.Location = New System.Drawing.Point(16, 55)
        Me.PanSpecialsms.Name = "PanSpecialsms"
        Me.PanSpecialsms.Size = New System.Drawing.Size(840, 526)
        Me.PanSpecialsms.TabIndex = 8
        Me.PanSpecialsms.TabStop = False
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button7.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(124, Byte), Integer), CType(CType(4, Byte), Integer))
        Me.Button7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.ForeColor = System.Drawing.Color.White
        Me.Button7.Location = New System.Drawing.Point(661, 399)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(95, 27)
        Me.Button7.TabIndex = 175
        Me.Button7.Text = "&Send"
        Me.Button7.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.Image4)
        Me.Frame1.Controls.Add(Me.Image5)
        Me.Frame1.Controls.Add(Me.Image6)
        Me.Frame1.Controls.Add(Me.Image7)
        Me.Frame1.Location = New System.Drawing.Point(653, 81)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(181, 52)
        Me.Frame1.TabIndex = 167
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Frame3"
        Me.Frame1.Visible = False
        '
        'Image4
        '
        Me.Image4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image4.Image = CType(resources.GetObject("Image4.Image"), System.Drawing.Image)
        Me.Image4.Location = New System.Drawing.Point(32, 40)
        Me.Image4.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Image4.Name = "Image4"
        Me.Image4.Size = New System.Drawing.Size(18, 18)
        Me.Image4.TabIndex = 0
        Me.Image4.TabStop = False
        '
        'Image5
        '
        Me.Image5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image5.Image = CType(resources.GetObject("Image5.Image"), System.Drawing.Image)
        Me.Image5.Location = New System.Drawing.Point(8, 40)
        Me.Image5.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Image5.Name = "Image5"
        Me.Image5.Size = New System.Drawing.Size(18, 18)
        Me.Image5.TabIndex = 1
        Me.Image5.TabStop = False
        '
        'Image6
        '
        Me.Image6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image6.Image = CType(resources.GetObject("Image6.Image"), System.Drawing.Image)
        Me.Image6.Location = New System.Drawing.Point(8, 20)
        Me.Image6.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Image6.Name = "Image6"
        Me.Image6.Size = New System.Drawing.Size(12, 10)
        Me.Image6.TabIndex = 2
        Me.Image6.TabStop = False
        '
        'Image7
        '
        Me.Image7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image7.Image = CType(resources.GetObject("Image7.Image"), System.Drawing.Image)
        Me.Image7.Location = New System.Drawing.Point(24, 20)
        Me.Image7.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Image7.Name = "Image7"
        Me.Image7.Size = New System.Drawing.Size(12, 10)
        Me.Image7.TabIndex = 3
        Me.Image7.TabStop = False
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.Text23)
        Me.Panel9.Controls.Add(Me.Label23)
        Me.Panel9.Controls.Add(Me.LblInvoicetype)
        Me.Panel9.Controls.Add(Me.Check3)
        Me.Panel9.Controls.Add(Me.Command10)
        Me.Panel9.Controls.Add(Me.TxtInvoiceType)
        Me.Panel9.Location = New System.Drawing.Point(8, 21)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(769, 40)
        Me.Panel9.TabIndex = 172
        Me.Panel9.TabStop = False
        '
        'Text23
        '
        Me.Text23.AcceptsReturn = True
        Me.Text23.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.Text23.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Text23.Location = New System.Drawing.Point(72, 12)
        Me.Text23.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text23.MaxLength = 0
        Me.Text23.Name = "Text23"
        Me.Text23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text23.Size = New System.Drawing.Size(214, 22)
        Me.Text23.TabIndex = 163
        Me.ToolTip1.SetToolTip(Me.Text23, "Select SMS Type for selection of Parties" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Blank for Show All Accounts having" & _
        " Phone No.")
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label23.Location = New System.Drawing.Point(3, 16)
        Me.Label23.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(68, 16)
        Me.Label23.TabIndex = 166
        Me.Label23.Text = "SMS Type"
        '
        'LblInvoicetype
        '
        Me.LblInvoicetype.AutoSize = True
        Me.LblInvoicetype.BackColor = System.Drawing.Color.Transparent
        Me.LblInvoicetype.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblInvoicetype.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LblInvoicetype.Location = New System.Drawing.Point(294, 16)
        Me.LblInvoicetype.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblInvoicetype.Name = "LblInvoicetype"
        Me.LblInvoicetype.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblInvoicetype.Size = New System.Drawing.Size(78, 16)
        Me.LblInvoicetype.TabIndex = 168
        Me.LblInvoicetype.Text = "Invoice Type"
        Me.LblInvoicetype.Visible = False
        '
        'Check3
        '
        Me.Check3.BackColor = System.Drawing.Color.Transparent
        Me.Check3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check3.FlatAppearance.BorderSize = 0
        Me.Check3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Check3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Check3.Location = New System.Drawing.Point(302, 11)
        Me.Check3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Check3.Name = "Check3"
        Me.Check3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check3.Size = New System.Drawing.Size(97, 22)
        Me.Check3.TabIndex = 165
        Me.Check3.Text = "Select Date"
        Me.ToolTip1.SetToolTip(Me.Check3, "Check this Option for SMS Auto Generate during Accept or First Time " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "UnCheck this Option for SMS Auto " & _
        "Generate during Modify also.")
        Me.Check3.UseVisualStyleBackColor = False
        '
        'Command10
        '
        Me.Command10.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Command10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command10.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(124, Byte), Integer), CType(CType(4, Byte), Integer))
        Me.Command10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Command10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command10.ForeColor = System.Drawing.Color.White
        Me.Command10.Location = New System.Drawing.Point(403, 11)
        Me.Command10.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Command10.Name = "Command10"
        Me.Command10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command10.Size = New System.Drawing.Size(113, 25)
        Me.Command10.TabIndex = 169
        Me.Command10.Text = "Show Records"
        Me.ToolTip1.SetToolTip(Me.Command10, "Click here to show records according to SMS Type selected.")
        Me.Command10.UseVisualStyleBackColor = False
        '
        'TxtInvoiceType
        '
        Me.TxtInvoiceType.AcceptsReturn = True
        Me.TxtInvoiceType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.TxtInvoiceType.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtInvoiceType.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TxtInvoiceType.Location = New System.Drawing.Point(375, 12)
        Me.TxtInvoiceType.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtInvoiceType.MaxLength = 0
        Me.TxtInvoiceType.Name = "TxtInvoiceType"
        Me.TxtInvoiceType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtInvoiceType.Size = New System.Drawing.Size(161, 22)
        Me.TxtInvoiceType.TabIndex = 164
        Me.ToolTip1.SetToolTip(Me.TxtInvoiceType, "Select Invoice Type for selection.")
        Me.TxtInvoiceType.Visible = False
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label31.Location = New System.Drawing.Point(6, 410)
        Me.Label31.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label31.Size = New System.Drawing.Size(404, 16)
        Me.Label31.TabIndex = 170
        Me.Label31.Text = "Note : SMS will be applicable/sent to selected items only."
        '
        'pnlHistory
        '
        Me.pnlHistory.Controls.Add(Me.pnlSMSHistoryDetails)
        Me.pnlHistory.Controls.Add(Me.DataGridView2)
        Me.pnlHistory.Location = New System.Drawing.Point(550, 481)
        Me.pnlHistory.Name = "pnlHistory"
        Me.pnlHistory.Size = New System.Drawing.Size(309, 100)
        Me.pnlHistory.TabIndex = 7
        Me.pnlHistory.TabStop = False
        Me.pnlHistory.Visible = False
        '
        'pnlSMSHistoryDetails
        '
        Me.pnlSMSHistoryDetails.BackColor = System.Drawing.Color.Transparent
        Me.pnlSMSHistoryDetails.Controls.Add(Me.btnShow)
        Me.pnlSMSHistoryDetails.Controls.Add(Me.dtToDate)
        Me.pnlSMSHistoryDetails.Controls.Add(Me.Label19)
        Me.pnlSMSHistoryDetails.Controls.Add(Me.dtFromDate)
        Me.pnlSMSHistoryDetails.Controls.Add(Me.Label20)
        Me.pnlSMSHistoryDetails.Controls.Add(Me.Label21)
        Me.pnlSMSHistoryDetails.Controls.Add(Me.Label22)
        Me.pnlSMSHistoryDetails.Controls.Add(Me.cbOrderBy)
        Me.pnlSMSHistoryDetails.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSMSHistoryDetails.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlSMSHistoryDetails.Location = New System.Drawing.Point(3, 18)
        Me.pnlSMSHistoryDetails.Name = "pnlSMSHistoryDetails"
        Me.pnlSMSHistoryDetails.Size = New System.Drawing.Size(303, 39)
        Me.pnlSMSHistoryDetails.TabIndex = 98
        '
        'btnShow
        '
        Me.btnShow.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnShow.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnShow.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(124, Byte), Integer), CType(CType(4, Byte), Integer))
        Me.btnShow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnShow.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShow.ForeColor = System.Drawing.Color.White
        Me.btnShow.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnShow.Location = New System.Drawing.Point(643, 7)
        Me.btnShow.Name = "btnShow"
        Me.btnShow.Size = New System.Drawing.Size(92, 27)
        Me.btnShow.TabIndex = 12
        Me.btnShow.Text = "&Show"
        Me.btnShow.UseVisualStyleBackColor = False
        '
        'dtToDate
        '
        Me.dtToDate.CalendarForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.dtToDate.CalendarTitleForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.dtToDate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.dtToDate.CustomFormat = "dd/MM/yyyy"
        Me.dtToDate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtToDate.Location = New System.Drawing.Point(533, 10)
        Me.dtToDate.Name = "dtToDate"
        Me.dtToDate.Size = New System.Drawing.Size(95, 22)
        Me.dtToDate.TabIndex = 10
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label19.Location = New System.Drawing.Point(475, 12)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(52, 16)
        Me.Label19.TabIndex = 10
        Me.Label19.Text = "To Date"
        '
        'dtFromDate
        '
        Me.dtFromDate.CalendarForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.dtFromDate.CalendarTitleForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.dtFromDate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.dtFromDate.CustomFormat = "dd/MM/yyyy"
        Me.dtFromDate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtFromDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtFromDate.Location = New System.Drawing.Point(382, 10)
        Me.dtFromDate.Name = "dtFromDate"
        Me.dtFromDate.Size = New System.Drawing.Size(87, 22)
        Me.dtFromDate.TabIndex = 9
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label20.Location = New System.Drawing.Point(88, 12)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(60, 16)
        Me.Label20.TabIndex = 10
        Me.Label20.Text = "Order By"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label21.Location = New System.Drawing.Point(313, 12)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(69, 16)
        Me.Label21.TabIndex = 10
        Me.Label21.Text = "From Date"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label22.Location = New System.Drawing.Point(4, 3)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(83, 14)
        Me.Label22.TabIndex = 9
        Me.Label22.Text = "Filter Creteria"
        '
        'cbOrderBy
        '
        Me.cbOrderBy.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbOrderBy.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbOrderBy.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cbOrderBy.FormattingEnabled = True
        Me.cbOrderBy.Items.AddRange(New Object() {"", "Date Wise Descending", "Date Wise Ascending", "Received Mobile No Wise", "Operator Name Wise", "Computer Name Wise"})
        Me.cbOrderBy.Location = New System.Drawing.Point(150, 8)
        Me.cbOrderBy.Name = "cbOrderBy"
        Me.cbOrderBy.Size = New System.Drawing.Size(148, 24)
        Me.cbOrderBy.TabIndex = 8
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowDrop = True
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView2.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.DataGridView2.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle31.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle31.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle31.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle31.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle31.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle31.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView2.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle31
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column27, Me.Column22, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6})
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle32.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle32.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle32.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle32.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle32.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle32.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView2.DefaultCellStyle = DataGridViewCellStyle32
        Me.DataGridView2.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView2.EnableHeadersVisualStyles = False
        Me.DataGridView2.GridColor = System.Drawing.SystemColors.ControlLight
        Me.DataGridView2.Location = New System.Drawing.Point(6, 64)
        Me.DataGridView2.MultiSelect = False
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.RowHeadersVisible = False
        Me.DataGridView2.RowTemplate.Height = 44
        Me.DataGridView2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridView2.Size = New System.Drawing.Size(775, 319)
        Me.DataGridView2.TabIndex = 21
        '
        'Column27
        '
        Me.Column27.DataPropertyName = "RegNo"
        Me.Column27.HeaderText = "Reg No"
        Me.Column27.Name = "Column27"
        '
        'Column22
        '
        Me.Column22.DataPropertyName = "Sent Date"
        DataGridViewCellStyle33.Format = "G"
        DataGridViewCellStyle33.NullValue = Nothing
        Me.Column22.DefaultCellStyle = DataGridViewCellStyle33
        Me.Column22.HeaderText = "Sent Date"
        Me.Column22.Name = "Column22"
        Me.Column22.Width = 180
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.DataPropertyName = "Received No"
        Me.DataGridViewTextBoxColumn8.HeaderText = "Received No"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.Width = 150
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "Message"
        Me.DataGridViewTextBoxColumn7.HeaderText = "Message"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.Width = 400
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "Computer Name"
        Me.DataGridViewTextBoxColumn5.HeaderText = "Computer Name"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.Width = 150
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "Operater Name"
        Me.DataGridViewTextBoxColumn6.HeaderText = "Operater Name"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.Width = 170
        '
        'pnlContainer
        '
        Me.pnlContainer.Controls.Add(Me.chkdgv4)
        Me.pnlContainer.Controls.Add(Me.Label17)
        Me.pnlContainer.Controls.Add(Me.DataGridView4)
        Me.pnlContainer.Controls.Add(Me.MenuStrip2)
        Me.pnlContainer.Location = New System.Drawing.Point(422, 486)
        Me.pnlContainer.Name = "pnlContainer"
        Me.pnlContainer.Size = New System.Drawing.Size(123, 82)
        Me.pnlContainer.TabIndex = 6
        Me.pnlContainer.TabStop = False
        Me.pnlContainer.Visible = False
        '
        'chkdgv4
        '
        Me.chkdgv4.AutoSize = True
        Me.chkdgv4.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.chkdgv4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkdgv4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkdgv4.Location = New System.Drawing.Point(11, 70)
        Me.chkdgv4.Name = "chkdgv4"
        Me.chkdgv4.Size = New System.Drawing.Size(12, 11)
        Me.chkdgv4.TabIndex = 98
        Me.chkdgv4.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.White
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.ForeColor = System.Drawing.Color.Silver
        Me.Label17.Location = New System.Drawing.Point(669, 386)
        Me.Label17.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(29, 16)
        Me.Label17.TabIndex = 97
        Me.Label17.Text = "140"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label17.Visible = False
        '
        'DataGridView4
        '
        Me.DataGridView4.AllowDrop = True
        Me.DataGridView4.AllowUserToAddRows = False
        Me.DataGridView4.AllowUserToDeleteRows = False
        Me.DataGridView4.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView4.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.DataGridView4.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle34.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle34.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle34.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle34.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle34.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle34.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView4.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle34
        Me.DataGridView4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView4.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn2, Me.Column20, Me.DataGridViewTextBoxColumn11, Me.DataGridViewTextBoxColumn12, Me.DataGridViewTextBoxColumn13, Me.DataGridViewTextBoxColumn14, Me.Column21, Me.Column23})
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle35.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle35.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle35.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle35.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle35.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle35.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView4.DefaultCellStyle = DataGridViewCellStyle35
        Me.DataGridView4.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView4.EnableHeadersVisualStyles = False
        Me.DataGridView4.GridColor = System.Drawing.SystemColors.ControlLight
        Me.DataGridView4.Location = New System.Drawing.Point(6, 64)
        Me.DataGridView4.MultiSelect = False
        Me.DataGridView4.Name = "DataGridView4"
        Me.DataGridView4.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DataGridView4.RowHeadersVisible = False
        Me.DataGridView4.RowTemplate.Height = 44
        Me.DataGridView4.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridView4.Size = New System.Drawing.Size(775, 319)
        Me.DataGridView4.TabIndex = 21
        '
        'DataGridViewCheckBoxColumn2
        '
        Me.DataGridViewCheckBoxColumn2.DataPropertyName = "chk"
        Me.DataGridViewCheckBoxColumn2.FalseValue = "0"
        Me.DataGridViewCheckBoxColumn2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DataGridViewCheckBoxColumn2.HeaderText = ""
        Me.DataGridViewCheckBoxColumn2.Name = "DataGridViewCheckBoxColumn2"
        Me.DataGridViewCheckBoxColumn2.TrueValue = "-1"
        Me.DataGridViewCheckBoxColumn2.Width = 20
        '
        'Column20
        '
        Me.Column20.DataPropertyName = "smsFrom"
        Me.Column20.HeaderText = "Source"
        Me.Column20.Name = "Column20"
        Me.Column20.Width = 80
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.DataPropertyName = "pName"
        Me.DataGridViewTextBoxColumn11.HeaderText = "Party Name"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.Width = 170
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.DataPropertyName = "msgText"
        Me.DataGridViewTextBoxColumn12.HeaderText = "Message To Send"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.Width = 400
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.DataPropertyName = "phone"
        Me.DataGridViewTextBoxColumn13.HeaderText = "Mobile No"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.Width = 150
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.DataPropertyName = "msgType"
        Me.DataGridViewTextBoxColumn14.HeaderText = "Msg Type"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        '
        'Column21
        '
        Me.Column21.DataPropertyName = "sno"
        Me.Column21.HeaderText = "Sno"
        Me.Column21.Name = "Column21"
        '
        'Column23
        '
        Me.Column23.DataPropertyName = "cDate"
        Me.Column23.HeaderText = "C Date"
        Me.Column23.Name = "Column23"
        '
        'MenuStrip2
        '
        Me.MenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.e1, Me.mnusendMenuItem, Me.e2, Me.mnudeleteMenuItem, Me.e3, Me.mnuRefreshMenuItem})
        Me.MenuStrip2.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.MenuStrip2.Location = New System.Drawing.Point(3, 18)
        Me.MenuStrip2.Name = "MenuStrip2"
        Me.MenuStrip2.Size = New System.Drawing.Size(117, 33)
        Me.MenuStrip2.TabIndex = 93
        Me.MenuStrip2.Text = "MenuStrip1"
        '
        'e1
        '
        Me.e1.Enabled = False
        Me.e1.Name = "e1"
        Me.e1.Size = New System.Drawing.Size(61, 29)
        Me.e1.Text = "              "
        '
        'mnusendMenuItem
        '
        Me.mnusendMenuItem.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnusendMenuItem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.mnusendMenuItem.Image = My.Resources.Resources.sms_send
        Me.mnusendMenuItem.Name = "mnusendMenuItem"
        Me.mnusendMenuItem.Size = New System.Drawing.Size(82, 29)
        Me.mnusendMenuItem.Text = "&Send"
        '
        'e2
        '
        Me.e2.Enabled = False
        Me.e2.Name = "e2"
        Me.e2.Size = New System.Drawing.Size(25, 29)
        Me.e2.Text = "  "
        '
        'mnudeleteMenuItem
        '
        Me.mnudeleteMenuItem.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnudeleteMenuItem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.mnudeleteMenuItem.Image = My.Resources.Resources.delete
        Me.mnudeleteMenuItem.Name = "mnudeleteMenuItem"
        Me.mnudeleteMenuItem.Size = New System.Drawing.Size(94, 29)
        Me.mnudeleteMenuItem.Text = "&Delete"
        '
        'e3
        '
        Me.e3.Enabled = False
        Me.e3.Name = "e3"
        Me.e3.Size = New System.Drawing.Size(25, 29)
        Me.e3.Text = "  "
        '
        'mnuRefreshMenuItem
        '
        Me.mnuRefreshMenuItem.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuRefreshMenuItem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.mnuRefreshMenuItem.Image = My.Resources.Resources.sms_reload
        Me.mnuRefreshMenuItem.Name = "mnuRefreshMenuItem"
        Me.mnuRefreshMenuItem.Size = New System.Drawing.Size(102, 29)
        Me.mnuRefreshMenuItem.Text = "&Refresh"
        '
        'PnlSettings
        '
        Me.PnlSettings.Controls.Add(Me.flp2)
        Me.PnlSettings.Controls.Add(Me.txtMover)
        Me.PnlSettings.Controls.Add(Me.flp)
        Me.PnlSettings.Controls.Add(Me.txtSMSProviderUrl)
        Me.PnlSettings.Controls.Add(Me.lblSMSSettingCharCount)
        Me.PnlSettings.Controls.Add(Me.btnOptional)
        Me.PnlSettings.Controls.Add(Me.PnlOptionalSetting)
        Me.PnlSettings.Controls.Add(Me.btnSetSave)
        Me.PnlSettings.Controls.Add(Me.Check8)
        Me.PnlSettings.Controls.Add(Me.Check7)
        Me.PnlSettings.Controls.Add(Me.Check6)
        Me.PnlSettings.Controls.Add(Me.Check5)
        Me.PnlSettings.Controls.Add(Me.dgSMSMsgSetting)
        Me.PnlSettings.Controls.Add(Me.Text18)
        Me.PnlSettings.Controls.Add(Me.Label13)
        Me.PnlSettings.Controls.Add(Me.LinkLabel1)
        Me.PnlSettings.Controls.Add(Me.LinkLabel2)
        Me.PnlSettings.Controls.Add(Me.Label12)
        Me.PnlSettings.Location = New System.Drawing.Point(542, 493)
        Me.PnlSettings.Name = "PnlSettings"
        Me.PnlSettings.Size = New System.Drawing.Size(245, 55)
        Me.PnlSettings.TabIndex = 4
        Me.PnlSettings.TabStop = False
        Me.PnlSettings.Visible = False
        '
        'flp2
        '
        Me.flp2.AllowDrop = True
        Me.flp2.BackColor = System.Drawing.Color.White
        Me.flp2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.flp2.CausesValidation = False
        Me.flp2.Controls.Add(Me.DgSelTemplate)
        Me.flp2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.flp2.Location = New System.Drawing.Point(525, 89)
        Me.flp2.Name = "flp2"
        Me.flp2.Size = New System.Drawing.Size(226, 170)
        Me.flp2.TabIndex = 96
        Me.flp2.Visible = False
        Me.flp2.WrapContents = False
        '
        'DgSelTemplate
        '
        Me.DgSelTemplate.AllowDrop = True
        Me.DgSelTemplate.AllowUserToAddRows = False
        Me.DgSelTemplate.AllowUserToDeleteRows = False
        Me.DgSelTemplate.AllowUserToResizeRows = False
        Me.DgSelTemplate.BackgroundColor = System.Drawing.Color.White
        Me.DgSelTemplate.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DgSelTemplate.CausesValidation = False
        Me.DgSelTemplate.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.DgSelTemplate.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DgSelTemplate.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.DgSelTemplate.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgSelTemplate.ColumnHeadersVisible = False
        Me.DgSelTemplate.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn17, Me.DataGridViewTextBoxColumn18})
        Me.DgSelTemplate.Cursor = System.Windows.Forms.Cursors.Hand
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DgSelTemplate.DefaultCellStyle = DataGridViewCellStyle14
        Me.DgSelTemplate.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DgSelTemplate.GridColor = System.Drawing.SystemColors.ControlLight
        Me.DgSelTemplate.Location = New System.Drawing.Point(3, 3)
        Me.DgSelTemplate.MultiSelect = False
        Me.DgSelTemplate.Name = "DgSelTemplate"
        Me.DgSelTemplate.RowHeadersVisible = False
        Me.DgSelTemplate.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DgSelTemplate.Size = New System.Drawing.Size(235, 165)
        Me.DgSelTemplate.TabIndex = 0
        '
        'DataGridViewTextBoxColumn17
        '
        Me.DataGridViewTextBoxColumn17.DataPropertyName = "Name"
        Me.DataGridViewTextBoxColumn17.HeaderText = "Template"
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        Me.DataGridViewTextBoxColumn17.Width = 200
        '
        'DataGridViewTextBoxColumn18
        '
        Me.DataGridViewTextBoxColumn18.DataPropertyName = "Content"
        Me.DataGridViewTextBoxColumn18.HeaderText = "Description"
        Me.DataGridViewTextBoxColumn18.Name = "DataGridViewTextBoxColumn18"
        Me.DataGridViewTextBoxColumn18.Width = 400
        '
        'txtMover
        '
        Me.txtMover.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtMover.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtMover.Location = New System.Drawing.Point(52, 75)
        Me.txtMover.MaxLength = 140
        Me.txtMover.Multiline = True
        Me.txtMover.Name = "txtMover"
        Me.txtMover.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtMover.Size = New System.Drawing.Size(450, 53)
        Me.txtMover.TabIndex = 95
        Me.txtMover.Visible = False
        '
        'flp
        '
        Me.flp.AllowDrop = True
        Me.flp.BackColor = System.Drawing.Color.White
        Me.flp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.flp.CausesValidation = False
        Me.flp.Controls.Add(Me.dgSMSTag)
        Me.flp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.flp.Location = New System.Drawing.Point(578, 89)
        Me.flp.Name = "flp"
        Me.flp.Size = New System.Drawing.Size(171, 170)
        Me.flp.TabIndex = 37
        Me.flp.Visible = False
        Me.flp.WrapContents = False
        '
        'dgSMSTag
        '
        Me.dgSMSTag.AllowDrop = True
        Me.dgSMSTag.AllowUserToAddRows = False
        Me.dgSMSTag.AllowUserToDeleteRows = False
        Me.dgSMSTag.AllowUserToResizeRows = False
        Me.dgSMSTag.BackgroundColor = System.Drawing.Color.White
        Me.dgSMSTag.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgSMSTag.CausesValidation = False
        Me.dgSMSTag.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.dgSMSTag.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgSMSTag.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.dgSMSTag.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgSMSTag.ColumnHeadersVisible = False
        Me.dgSMSTag.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column15, Me.Column16, Me.Column17, Me.Column18})
        Me.dgSMSTag.Cursor = System.Windows.Forms.Cursors.Hand
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgSMSTag.DefaultCellStyle = DataGridViewCellStyle16
        Me.dgSMSTag.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgSMSTag.GridColor = System.Drawing.SystemColors.ControlLight
        Me.dgSMSTag.Location = New System.Drawing.Point(3, 3)
        Me.dgSMSTag.MultiSelect = False
        Me.dgSMSTag.Name = "dgSMSTag"
        Me.dgSMSTag.RowHeadersVisible = False
        Me.dgSMSTag.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgSMSTag.Size = New System.Drawing.Size(167, 165)
        Me.dgSMSTag.TabIndex = 0
        '
        'Column15
        '
        Me.Column15.HeaderText = "Shortcode"
        Me.Column15.Name = "Column15"
        Me.Column15.Width = 166
        '
        'Column16
        '
        Me.Column16.HeaderText = "Description"
        Me.Column16.Name = "Column16"
        Me.Column16.Width = 280
        '
        'Column17
        '
        Me.Column17.HeaderText = "Type"
        Me.Column17.Name = "Column17"
        Me.Column17.Visible = False
        Me.Column17.Width = 5
        '
        'Column18
        '
        Me.Column18.HeaderText = "InvoiceType"
        Me.Column18.Name = "Column18"
        Me.Column18.Visible = False
        Me.Column18.Width = 5
        '
        'txtSMSProviderUrl
        '
        Me.txtSMSProviderUrl.Location = New System.Drawing.Point(154, 23)
        Me.txtSMSProviderUrl.Name = "txtSMSProviderUrl"
        Me.txtSMSProviderUrl.Size = New System.Drawing.Size(12, 22)
        Me.txtSMSProviderUrl.TabIndex = 94
        Me.txtSMSProviderUrl.Visible = False
        '
        'lblSMSSettingCharCount
        '
        Me.lblSMSSettingCharCount.AutoSize = True
        Me.lblSMSSettingCharCount.BackColor = System.Drawing.Color.White
        Me.lblSMSSettingCharCount.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSMSSettingCharCount.ForeColor = System.Drawing.Color.Silver
        Me.lblSMSSettingCharCount.Location = New System.Drawing.Point(361, 340)
        Me.lblSMSSettingCharCount.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblSMSSettingCharCount.Name = "lblSMSSettingCharCount"
        Me.lblSMSSettingCharCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSMSSettingCharCount.Size = New System.Drawing.Size(29, 16)
        Me.lblSMSSettingCharCount.TabIndex = 92
        Me.lblSMSSettingCharCount.Text = "140"
        Me.lblSMSSettingCharCount.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnOptional
        '
        Me.btnOptional.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnOptional.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOptional.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOptional.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnOptional.Location = New System.Drawing.Point(8, 400)
        Me.btnOptional.Name = "btnOptional"
        Me.btnOptional.Size = New System.Drawing.Size(137, 26)
        Me.btnOptional.TabIndex = 36
        Me.btnOptional.Text = "Optional Setting"
        Me.btnOptional.UseVisualStyleBackColor = True
        '
        'PnlOptionalSetting
        '
        Me.PnlOptionalSetting.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PnlOptionalSetting.Controls.Add(Me.txtmgtPersonNo)
        Me.PnlOptionalSetting.Controls.Add(Me.btnOptSetClose)
        Me.PnlOptionalSetting.Controls.Add(Me.Label14)
        Me.PnlOptionalSetting.Controls.Add(Me.Label15)
        Me.PnlOptionalSetting.Controls.Add(Me.TxtMgt)
        Me.PnlOptionalSetting.Controls.Add(Me.Label16)
        Me.PnlOptionalSetting.Controls.Add(Me.CmdOk)
        Me.PnlOptionalSetting.Controls.Add(Me.Txtmgtperson)
        Me.PnlOptionalSetting.Controls.Add(Me.dgSmsMgtPhNoSetting)
        Me.PnlOptionalSetting.Location = New System.Drawing.Point(151, 400)
        Me.PnlOptionalSetting.Name = "PnlOptionalSetting"
        Me.PnlOptionalSetting.Size = New System.Drawing.Size(325, 27)
        Me.PnlOptionalSetting.TabIndex = 35
        Me.PnlOptionalSetting.Visible = False
        '
        'txtmgtPersonNo
        '
        Me.txtmgtPersonNo.AcceptsReturn = True
        Me.txtmgtPersonNo.BackColor = System.Drawing.SystemColors.Window
        Me.txtmgtPersonNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtmgtPersonNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtmgtPersonNo.Location = New System.Drawing.Point(226, 121)
        Me.txtmgtPersonNo.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.txtmgtPersonNo.MaxLength = 4
        Me.txtmgtPersonNo.Name = "txtmgtPersonNo"
        Me.txtmgtPersonNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtmgtPersonNo.Size = New System.Drawing.Size(24, 22)
        Me.txtmgtPersonNo.TabIndex = 147
        Me.txtmgtPersonNo.Visible = False
        '
        'btnOptSetClose
        '
        Me.btnOptSetClose.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnOptSetClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOptSetClose.Font = New System.Drawing.Font("Wingdings", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnOptSetClose.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnOptSetClose.Image = My.Resources.Resources.sms_cross
        Me.btnOptSetClose.Location = New System.Drawing.Point(297, -3)
        Me.btnOptSetClose.Name = "btnOptSetClose"
        Me.btnOptSetClose.Size = New System.Drawing.Size(27, 26)
        Me.btnOptSetClose.TabIndex = 34
        Me.btnOptSetClose.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(26, 21)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(119, 18)
        Me.Label14.TabIndex = 22
        Me.Label14.Text = "Optional Setting"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(42, 60)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(179, 16)
        Me.Label15.TabIndex = 23
        Me.Label15.Text = "Phone/Mob No of Mgt Person"
        '
        'TxtMgt
        '
        Me.TxtMgt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TxtMgt.Location = New System.Drawing.Point(45, 79)
        Me.TxtMgt.Name = "TxtMgt"
        Me.TxtMgt.Size = New System.Drawing.Size(253, 22)
        Me.TxtMgt.TabIndex = 24
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(42, 124)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(179, 16)
        Me.Label16.TabIndex = 29
        Me.Label16.Text = "Add Mgt Name To Send SMS" & Global.Microsoft.VisualBasic.ChrW(9)
        '
        'CmdOk
        '
        Me.CmdOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CmdOk.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(124, Byte), Integer), CType(CType(4, Byte), Integer))
        Me.CmdOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdOk.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdOk.ForeColor = System.Drawing.Color.White
        Me.CmdOk.Location = New System.Drawing.Point(261, 142)
        Me.CmdOk.Name = "CmdOk"
        Me.CmdOk.Size = New System.Drawing.Size(37, 23)
        Me.CmdOk.TabIndex = 31
        Me.CmdOk.Text = "&OK"
        Me.CmdOk.UseVisualStyleBackColor = False
        '
        'Txtmgtperson
        '
        Me.Txtmgtperson.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Txtmgtperson.Location = New System.Drawing.Point(45, 143)
        Me.Txtmgtperson.Name = "Txtmgtperson"
        Me.Txtmgtperson.Size = New System.Drawing.Size(215, 22)
        Me.Txtmgtperson.TabIndex = 30
        '
        'dgSmsMgtPhNoSetting
        '
        Me.dgSmsMgtPhNoSetting.AllowDrop = True
        Me.dgSmsMgtPhNoSetting.AllowUserToAddRows = False
        Me.dgSmsMgtPhNoSetting.AllowUserToDeleteRows = False
        Me.dgSmsMgtPhNoSetting.AllowUserToResizeRows = False
        Me.dgSmsMgtPhNoSetting.BackgroundColor = System.Drawing.Color.White
        Me.dgSmsMgtPhNoSetting.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgSmsMgtPhNoSetting.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle36.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle36.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle36.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle36.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle36.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle36.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle36.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgSmsMgtPhNoSetting.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle36
        Me.dgSmsMgtPhNoSetting.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgSmsMgtPhNoSetting.ColumnHeadersVisible = False
        Me.dgSmsMgtPhNoSetting.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column13, Me.Column14})
        DataGridViewCellStyle37.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle37.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle37.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle37.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle37.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle37.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle37.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgSmsMgtPhNoSetting.DefaultCellStyle = DataGridViewCellStyle37
        Me.dgSmsMgtPhNoSetting.GridColor = System.Drawing.SystemColors.ControlLight
        Me.dgSmsMgtPhNoSetting.Location = New System.Drawing.Point(45, 171)
        Me.dgSmsMgtPhNoSetting.Name = "dgSmsMgtPhNoSetting"
        Me.dgSmsMgtPhNoSetting.RowHeadersVisible = False
        Me.dgSmsMgtPhNoSetting.Size = New System.Drawing.Size(253, 194)
        Me.dgSmsMgtPhNoSetting.TabIndex = 32
        '
        'Column13
        '
        Me.Column13.HeaderText = "Mgt Person"
        Me.Column13.Name = "Column13"
        Me.Column13.ReadOnly = True
        Me.Column13.Width = 237
        '
        'Column14
        '
        Me.Column14.HeaderText = "Pcode"
        Me.Column14.Name = "Column14"
        Me.Column14.ReadOnly = True
        '
        'btnSetSave
        '
        Me.btnSetSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnSetSave.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(124, Byte), Integer), CType(CType(4, Byte), Integer))
        Me.btnSetSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSetSave.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSetSave.ForeColor = System.Drawing.Color.White
        Me.btnSetSave.Location = New System.Drawing.Point(656, 389)
        Me.btnSetSave.Name = "btnSetSave"
        Me.btnSetSave.Size = New System.Drawing.Size(95, 33)
        Me.btnSetSave.TabIndex = 33
        Me.btnSetSave.Text = "&Save"
        Me.btnSetSave.UseVisualStyleBackColor = False
        '
        'Check8
        '
        Me.Check8.AutoSize = True
        Me.Check8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Check8.Location = New System.Drawing.Point(702, 342)
        Me.Check8.Name = "Check8"
        Me.Check8.Size = New System.Drawing.Size(56, 20)
        Me.Check8.TabIndex = 28
        Me.Check8.Text = "DSM"
        Me.Check8.UseVisualStyleBackColor = True
        '
        'Check7
        '
        Me.Check7.AutoSize = True
        Me.Check7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Check7.Location = New System.Drawing.Point(640, 341)
        Me.Check7.Name = "Check7"
        Me.Check7.Size = New System.Drawing.Size(56, 20)
        Me.Check7.TabIndex = 27
        Me.Check7.Text = "RSM"
        Me.Check7.UseVisualStyleBackColor = True
        '
        'Check6
        '
        Me.Check6.AutoSize = True
        Me.Check6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Check6.Location = New System.Drawing.Point(578, 342)
        Me.Check6.Name = "Check6"
        Me.Check6.Size = New System.Drawing.Size(56, 20)
        Me.Check6.TabIndex = 26
        Me.Check6.Text = "ASM"
        Me.Check6.UseVisualStyleBackColor = True
        '
        'Check5
        '
        Me.Check5.AutoSize = True
        Me.Check5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Check5.Location = New System.Drawing.Point(516, 341)
        Me.Check5.Name = "Check5"
        Me.Check5.Size = New System.Drawing.Size(56, 20)
        Me.Check5.TabIndex = 25
        Me.Check5.Text = "MSR"
        Me.Check5.UseVisualStyleBackColor = True
        '
        'dgSMSMsgSetting
        '
        Me.dgSMSMsgSetting.AllowDrop = True
        Me.dgSMSMsgSetting.AllowUserToAddRows = False
        Me.dgSMSMsgSetting.AllowUserToDeleteRows = False
        Me.dgSMSMsgSetting.BackgroundColor = System.Drawing.Color.White
        Me.dgSMSMsgSetting.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgSMSMsgSetting.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgSMSMsgSetting.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle17
        Me.dgSMSMsgSetting.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgSMSMsgSetting.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column12, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column8, Me.Column9, Me.Column10, Me.Column11, Me.Column24, Me.SenderName, Me.EntityId, Me.TemplateId})
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgSMSMsgSetting.DefaultCellStyle = DataGridViewCellStyle18
        Me.dgSMSMsgSetting.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgSMSMsgSetting.EnableHeadersVisualStyles = False
        Me.dgSMSMsgSetting.GridColor = System.Drawing.SystemColors.ControlLight
        Me.dgSMSMsgSetting.Location = New System.Drawing.Point(52, 97)
        Me.dgSMSMsgSetting.MultiSelect = False
        Me.dgSMSMsgSetting.Name = "dgSMSMsgSetting"
        Me.dgSMSMsgSetting.RowHeadersVisible = False
        Me.dgSMSMsgSetting.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgSMSMsgSetting.Size = New System.Drawing.Size(699, 235)
        Me.dgSMSMsgSetting.TabIndex = 21
        '
        'Text18
        '
        Me.Text18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Text18.Location = New System.Drawing.Point(206, 56)
        Me.Text18.Name = "Text18"
        Me.Text18.Size = New System.Drawing.Size(182, 22)
        Me.Text18.TabIndex = 20
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(49, 56)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(141, 16)
        Me.Label13.TabIndex = 19
        Me.Label13.Text = "Phone/Mob No of party"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.Image = My.Resources.Resources.sms_plus
        Me.LinkLabel1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LinkLabel1.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LinkLabel1.Location = New System.Drawing.Point(665, 69)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(89, 18)
        Me.LinkLabel1.TabIndex = 14
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Insert Tag"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel2.Image = My.Resources.Resources.sms_plus
        Me.LinkLabel2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LinkLabel2.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LinkLabel2.Location = New System.Drawing.Point(527, 69)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(125, 18)
        Me.LinkLabel2.TabIndex = 13
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Insert Template"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(26, 23)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(122, 18)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "Required setting"
        '
        'PnlTemplate
        '
        Me.PnlTemplate.Controls.Add(Me.Label11)
        Me.PnlTemplate.Controls.Add(Me.pnlAddTemplate)
        Me.PnlTemplate.Controls.Add(Me.DataGridView3)
        Me.PnlTemplate.Controls.Add(Me.TemplateStrip)
        Me.PnlTemplate.Location = New System.Drawing.Point(793, 486)
        Me.PnlTemplate.Name = "PnlTemplate"
        Me.PnlTemplate.Size = New System.Drawing.Size(79, 71)
        Me.PnlTemplate.TabIndex = 5
        Me.PnlTemplate.TabStop = False
        Me.PnlTemplate.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.White
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.Color.Silver
        Me.Label11.Location = New System.Drawing.Point(669, 386)
        Me.Label11.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(29, 16)
        Me.Label11.TabIndex = 97
        Me.Label11.Text = "140"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlAddTemplate
        '
        Me.pnlAddTemplate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAddTemplate.Controls.Add(Me.Label8)
        Me.pnlAddTemplate.Controls.Add(Me.Button2)
        Me.pnlAddTemplate.Controls.Add(Me.Button3)
        Me.pnlAddTemplate.Controls.Add(Me.flp1)
        Me.pnlAddTemplate.Controls.Add(Me.LinkLabel3)
        Me.pnlAddTemplate.Controls.Add(Me.Label10)
        Me.pnlAddTemplate.Controls.Add(Me.TxtContent)
        Me.pnlAddTemplate.Controls.Add(Me.Label9)
        Me.pnlAddTemplate.Controls.Add(Me.txtname)
        Me.pnlAddTemplate.Location = New System.Drawing.Point(48, 119)
        Me.pnlAddTemplate.Name = "pnlAddTemplate"
        Me.pnlAddTemplate.Size = New System.Drawing.Size(675, 217)
        Me.pnlAddTemplate.TabIndex = 94
        Me.pnlAddTemplate.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.Color.Silver
        Me.Label8.Location = New System.Drawing.Point(97, 156)
        Me.Label8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(29, 16)
        Me.Label8.TabIndex = 96
        Me.Label8.Text = "140"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Button2
        '
        Me.Button2.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Button2.Location = New System.Drawing.Point(566, 172)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(95, 33)
        Me.Button2.TabIndex = 4
        Me.Button2.Text = "&Close"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button3.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(124, Byte), Integer), CType(CType(4, Byte), Integer))
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ForeColor = System.Drawing.Color.White
        Me.Button3.Location = New System.Drawing.Point(452, 172)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(95, 33)
        Me.Button3.TabIndex = 3
        Me.Button3.Text = "&Save"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'flp1
        '
        Me.flp1.AllowDrop = True
        Me.flp1.BackColor = System.Drawing.Color.White
        Me.flp1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.flp1.Controls.Add(Me.DataGridView1)
        Me.flp1.Location = New System.Drawing.Point(613, 39)
        Me.flp1.Name = "flp1"
        Me.flp1.Size = New System.Drawing.Size(34, 37)
        Me.flp1.TabIndex = 6
        Me.flp1.Visible = False
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowDrop = True
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.DataGridView1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle19
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.ColumnHeadersVisible = False
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4})
        Me.DataGridView1.Cursor = System.Windows.Forms.Cursors.Hand
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle20.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle20
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView1.GridColor = System.Drawing.SystemColors.ControlLight
        Me.DataGridView1.Location = New System.Drawing.Point(3, 3)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridView1.Size = New System.Drawing.Size(167, 165)
        Me.DataGridView1.TabIndex = 0
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Shortcode"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 166
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Description"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 280
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Type"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Visible = False
        Me.DataGridViewTextBoxColumn3.Width = 5
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "InvoiceType"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Visible = False
        Me.DataGridViewTextBoxColumn4.Width = 5
        '
        'LinkLabel3
        '
        Me.LinkLabel3.Image = My.Resources.Resources.sms_plus
        Me.LinkLabel3.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LinkLabel3.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LinkLabel3.Location = New System.Drawing.Point(583, 20)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(85, 18)
        Me.LinkLabel3.TabIndex = 5
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "Insert Tag"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(37, 46)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(53, 16)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "Content"
        '
        'TxtContent
        '
        Me.TxtContent.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.TxtContent.Location = New System.Drawing.Point(92, 43)
        Me.TxtContent.MaxLength = 140
        Me.TxtContent.Multiline = True
        Me.TxtContent.Name = "TxtContent"
        Me.TxtContent.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TxtContent.Size = New System.Drawing.Size(557, 104)
        Me.TxtContent.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(37, 13)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(42, 16)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Name"
        '
        'txtname
        '
        Me.txtname.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtname.Location = New System.Drawing.Point(92, 10)
        Me.txtname.MaxLength = 50
        Me.txtname.Name = "txtname"
        Me.txtname.Size = New System.Drawing.Size(403, 22)
        Me.txtname.TabIndex = 0
        '
        'DataGridView3
        '
        Me.DataGridView3.AllowDrop = True
        Me.DataGridView3.AllowUserToAddRows = False
        Me.DataGridView3.AllowUserToDeleteRows = False
        Me.DataGridView3.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView3.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.DataGridView3.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle21.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle21.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView3.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle21
        Me.DataGridView3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView3.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn1, Me.Column19, Me.DataGridViewTextBoxColumn9, Me.DataGridViewTextBoxColumn10, Me.Sender, Me.Entity, Me.Template, Me.DataGridViewComboBoxColumn2})
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle22.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle22.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle22.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle22.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle22.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView3.DefaultCellStyle = DataGridViewCellStyle22
        Me.DataGridView3.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView3.EnableHeadersVisualStyles = False
        Me.DataGridView3.GridColor = System.Drawing.SystemColors.ControlLight
        Me.DataGridView3.Location = New System.Drawing.Point(6, 64)
        Me.DataGridView3.MultiSelect = False
        Me.DataGridView3.Name = "DataGridView3"
        Me.DataGridView3.RowHeadersVisible = False
        Me.DataGridView3.RowTemplate.Height = 44
        Me.DataGridView3.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridView3.Size = New System.Drawing.Size(775, 319)
        Me.DataGridView3.TabIndex = 21
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.FalseValue = "0"
        Me.DataGridViewCheckBoxColumn1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DataGridViewCheckBoxColumn1.HeaderText = ""
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.TrueValue = "-1"
        Me.DataGridViewCheckBoxColumn1.Width = 20
        '
        'Column19
        '
        Me.Column19.HeaderText = "Sno"
        Me.Column19.Name = "Column19"
        Me.Column19.Visible = False
        Me.Column19.Width = 60
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.HeaderText = "Name"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.Width = 200
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.HeaderText = "Content"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.Width = 600
        '
        'DataGridViewComboBoxColumn2
        '
        Me.DataGridViewComboBoxColumn2.HeaderText = "Last Modify"
        Me.DataGridViewComboBoxColumn2.Name = "DataGridViewComboBoxColumn2"
        Me.DataGridViewComboBoxColumn2.Width = 120
        '
        'TemplateStrip
        '
        Me.TemplateStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.T1, Me.NewTemplateToolStripMenuItem, Me.T2, Me.DeleteToolStripMenuItem, Me.T3, Me.DownloadToolStripMenuItem, Me.T4, Me.ViewToolStripMenuItem})
        Me.TemplateStrip.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.TemplateStrip.Location = New System.Drawing.Point(3, 18)
        Me.TemplateStrip.Name = "TemplateStrip"
        Me.TemplateStrip.Size = New System.Drawing.Size(73, 33)
        Me.TemplateStrip.TabIndex = 93
        Me.TemplateStrip.Text = "MenuStrip1"
        '
        'T1
        '
        Me.T1.Enabled = False
        Me.T1.Name = "T1"
        Me.T1.Size = New System.Drawing.Size(61, 29)
        Me.T1.Text = "              "
        '
        'NewTemplateToolStripMenuItem
        '
        Me.NewTemplateToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NewTemplateToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.NewTemplateToolStripMenuItem.Image = My.Resources.Resources.sms_newTemplate
        Me.NewTemplateToolStripMenuItem.Name = "NewTemplateToolStripMenuItem"
        Me.NewTemplateToolStripMenuItem.Size = New System.Drawing.Size(159, 29)
        Me.NewTemplateToolStripMenuItem.Text = "&New Template"
        '
        'T2
        '
        Me.T2.Enabled = False
        Me.T2.Name = "T2"
        Me.T2.Size = New System.Drawing.Size(25, 29)
        Me.T2.Text = "  "
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DeleteToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.DeleteToolStripMenuItem.Image = My.Resources.Resources.sms_deltemplate
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(94, 29)
        Me.DeleteToolStripMenuItem.Text = "&Delete"
        '
        'T3
        '
        Me.T3.Enabled = False
        Me.T3.Name = "T3"
        Me.T3.Size = New System.Drawing.Size(25, 29)
        Me.T3.Text = "  "
        '
        'DownloadToolStripMenuItem
        '
        Me.DownloadToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DownloadToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.DownloadToolStripMenuItem.Image = My.Resources.Resources.sms_downloadTemplate
        Me.DownloadToolStripMenuItem.Name = "DownloadToolStripMenuItem"
        Me.DownloadToolStripMenuItem.Size = New System.Drawing.Size(126, 29)
        Me.DownloadToolStripMenuItem.Text = "Do&wnload"
        '
        'T4
        '
        Me.T4.Enabled = False
        Me.T4.Name = "T4"
        Me.T4.Size = New System.Drawing.Size(25, 29)
        Me.T4.Text = "  "
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.Enabled = False
        Me.ViewToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.Size = New System.Drawing.Size(65, 29)
        Me.ViewToolStripMenuItem.Text = "&View"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.Transparent
        Me.Panel6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Panel6.Controls.Add(Me.PanelSmsType)
        Me.Panel6.Controls.Add(Me.LabMenuTxt)
        Me.Panel6.Controls.Add(Me.Label2)
        Me.Panel6.Controls.Add(Me.Button6)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(875, 47)
        Me.Panel6.TabIndex = 2
        '
        'PanelSmsType
        '
        Me.PanelSmsType.BackColor = System.Drawing.Color.FromArgb(CType(CType(42, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelSmsType.Controls.Add(Me.RadSO)
        Me.PanelSmsType.Controls.Add(Me.RadMSG)
        Me.PanelSmsType.Controls.Add(Me.Label27)
        Me.PanelSmsType.Location = New System.Drawing.Point(581, 19)
        Me.PanelSmsType.Name = "PanelSmsType"
        Me.PanelSmsType.Size = New System.Drawing.Size(291, 25)
        Me.PanelSmsType.TabIndex = 100
        '
        'RadSO
        '
        Me.RadSO.AutoSize = True
        Me.RadSO.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.RadSO.FlatAppearance.CheckedBackColor = System.Drawing.Color.Lime
        Me.RadSO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadSO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.RadSO.Location = New System.Drawing.Point(167, 3)
        Me.RadSO.Name = "RadSO"
        Me.RadSO.Size = New System.Drawing.Size(101, 20)
        Me.RadSO.TabIndex = 8
        Me.RadSO.Text = "S&pecial SMS"
        Me.RadSO.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.RadSO.UseVisualStyleBackColor = True
        '
        'RadMSG
        '
        Me.RadMSG.AutoSize = True
        Me.RadMSG.Checked = True
        Me.RadMSG.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.RadMSG.FlatAppearance.CheckedBackColor = System.Drawing.Color.Lime
        Me.RadMSG.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadMSG.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.RadMSG.Location = New System.Drawing.Point(96, 3)
        Me.RadMSG.Name = "RadMSG"
        Me.RadMSG.Size = New System.Drawing.Size(54, 20)
        Me.RadMSG.TabIndex = 7
        Me.RadMSG.TabStop = True
        Me.RadMSG.Text = "S&MS"
        Me.RadMSG.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.RadMSG.UseVisualStyleBackColor = True
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.Label27.ForeColor = System.Drawing.Color.White
        Me.Label27.Location = New System.Drawing.Point(1, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(76, 26)
        Me.Label27.TabIndex = 6
        Me.Label27.Text = "SMS Type"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabMenuTxt
        '
        Me.LabMenuTxt.AutoSize = True
        Me.LabMenuTxt.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabMenuTxt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabMenuTxt.Location = New System.Drawing.Point(37, 17)
        Me.LabMenuTxt.Name = "LabMenuTxt"
        Me.LabMenuTxt.Size = New System.Drawing.Size(107, 24)
        Me.LabMenuTxt.TabIndex = 1
        Me.LabMenuTxt.Text = "Compose"
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(3, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(186, 37)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "SMS Utility"
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button6.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(124, Byte), Integer), CType(CType(4, Byte), Integer))
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.ForeColor = System.Drawing.Color.White
        Me.Button6.Location = New System.Drawing.Point(769, 59)
        Me.Button6.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Button6.Name = "Button6"
        Me.Button6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button6.Size = New System.Drawing.Size(89, 22)
        Me.Button6.TabIndex = 170
        Me.Button6.TabStop = False
        Me.Button6.Text = "Re&Ject"
        Me.ToolTip1.SetToolTip(Me.Button6, "Click here to show records according to SMS Type selected.")
        Me.Button6.UseVisualStyleBackColor = False
        '
        'pnlCompose
        '
        Me.pnlCompose.Controls.Add(Me.fl3)
        Me.pnlCompose.Controls.Add(Me.Button4)
        Me.pnlCompose.Controls.Add(Me.Command9)
        Me.pnlCompose.Controls.Add(Me.LabCharacters)
        Me.pnlCompose.Controls.Add(Me.LabParts)
        Me.pnlCompose.Controls.Add(Me.Label7)
        Me.pnlCompose.Controls.Add(Me.LLabInsertTag)
        Me.pnlCompose.Controls.Add(Me.LLabInsertTemplate)
        Me.pnlCompose.Controls.Add(Me.LLabInsertParty)
        Me.pnlCompose.Controls.Add(Me.LLabSenderSetting)
        Me.pnlCompose.Controls.Add(Me.txtPMessage)
        Me.pnlCompose.Controls.Add(Me.Label6)
        Me.pnlCompose.Controls.Add(Me.txtPMobileNos)
        Me.pnlCompose.Controls.Add(Me.FromComBox)
        Me.pnlCompose.Controls.Add(Me.Label3)
        Me.pnlCompose.Controls.Add(Me.Label4)
        Me.pnlCompose.Controls.Add(Me.Label5)
        Me.pnlCompose.Location = New System.Drawing.Point(10, 486)
        Me.pnlCompose.Name = "pnlCompose"
        Me.pnlCompose.Size = New System.Drawing.Size(246, 28)
        Me.pnlCompose.TabIndex = 3
        Me.pnlCompose.TabStop = False
        Me.pnlCompose.Visible = False
        '
        'fl3
        '
        Me.fl3.AllowDrop = True
        Me.fl3.BackColor = System.Drawing.Color.White
        Me.fl3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.fl3.CausesValidation = False
        Me.fl3.Controls.Add(Me.DataGridView6)
        Me.fl3.Controls.Add(Me.Panel5)
        Me.fl3.Controls.Add(Me.Panel7)
        Me.fl3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.fl3.FlowDirection = System.Windows.Forms.FlowDirection.BottomUp
        Me.fl3.Location = New System.Drawing.Point(350, 144)
        Me.fl3.Name = "fl3"
        Me.fl3.Size = New System.Drawing.Size(429, 280)
        Me.fl3.TabIndex = 97
        Me.fl3.Visible = False
        Me.fl3.WrapContents = False
        '
        'DataGridView6
        '
        Me.DataGridView6.AllowDrop = True
        Me.DataGridView6.AllowUserToAddRows = False
        Me.DataGridView6.AllowUserToDeleteRows = False
        Me.DataGridView6.AllowUserToResizeRows = False
        Me.DataGridView6.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView6.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView6.CausesValidation = False
        Me.DataGridView6.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.DataGridView6.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle23.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle23.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle23.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle23.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle23.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView6.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle23
        Me.DataGridView6.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView6.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.chk, Me.DataGridViewTextBoxColumn19, Me.DataGridViewTextBoxColumn25, Me.Column25, Me.Column26})
        Me.DataGridView6.Cursor = System.Windows.Forms.Cursors.Hand
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle24.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle24.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle24.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle24.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle24.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle24.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView6.DefaultCellStyle = DataGridViewCellStyle24
        Me.DataGridView6.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DataGridView6.EnableHeadersVisualStyles = False
        Me.DataGridView6.GridColor = System.Drawing.SystemColors.ControlLight
        Me.DataGridView6.Location = New System.Drawing.Point(3, 87)
        Me.DataGridView6.MultiSelect = False
        Me.DataGridView6.Name = "DataGridView6"
        Me.DataGridView6.RowHeadersVisible = False
        Me.DataGridView6.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridView6.Size = New System.Drawing.Size(420, 188)
        Me.DataGridView6.TabIndex = 101
        Me.ToolTip1.SetToolTip(Me.DataGridView6, resources.GetString("DataGridView6.ToolTip"))
        '
        'chk
        '
        Me.chk.DataPropertyName = "Chk"
        Me.chk.FalseValue = "false"
        Me.chk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk.Frozen = True
        Me.chk.HeaderText = ""
        Me.chk.Name = "chk"
        Me.chk.TrueValue = "true"
        Me.chk.Width = 20
        '
        'DataGridViewTextBoxColumn19
        '
        Me.DataGridViewTextBoxColumn19.DataPropertyName = "pName"
        Me.DataGridViewTextBoxColumn19.HeaderText = "NAME"
        Me.DataGridViewTextBoxColumn19.Name = "DataGridViewTextBoxColumn19"
        Me.DataGridViewTextBoxColumn19.ReadOnly = True
        Me.DataGridViewTextBoxColumn19.Width = 200
        '
        'DataGridViewTextBoxColumn25
        '
        Me.DataGridViewTextBoxColumn25.DataPropertyName = "PHONE1"
        Me.DataGridViewTextBoxColumn25.HeaderText = "PHONE1"
        Me.DataGridViewTextBoxColumn25.Name = "DataGridViewTextBoxColumn25"
        Me.DataGridViewTextBoxColumn25.ReadOnly = True
        '
        'Column25
        '
        Me.Column25.DataPropertyName = "PHONE2"
        Me.Column25.HeaderText = "PHONE2"
        Me.Column25.Name = "Column25"
        Me.Column25.ReadOnly = True
        '
        'Column26
        '
        Me.Column26.DataPropertyName = "PHONE3"
        Me.Column26.HeaderText = "PHONE3"
        Me.Column26.Name = "Column26"
        Me.Column26.ReadOnly = True
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.ChecPhone3)
        Me.Panel5.Controls.Add(Me.ChecPhone2)
        Me.Panel5.Controls.Add(Me.ChecPhone1)
        Me.Panel5.Controls.Add(Me.Label25)
        Me.Panel5.Location = New System.Drawing.Point(3, 54)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(421, 27)
        Me.Panel5.TabIndex = 100
        '
        'ChecPhone3
        '
        Me.ChecPhone3.AutoSize = True
        Me.ChecPhone3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChecPhone3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChecPhone3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ChecPhone3.Location = New System.Drawing.Point(308, 4)
        Me.ChecPhone3.Name = "ChecPhone3"
        Me.ChecPhone3.Size = New System.Drawing.Size(77, 20)
        Me.ChecPhone3.TabIndex = 9
        Me.ChecPhone3.Text = "PHONE3"
        Me.ChecPhone3.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ChecPhone3.UseVisualStyleBackColor = True
        '
        'ChecPhone2
        '
        Me.ChecPhone2.AutoSize = True
        Me.ChecPhone2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChecPhone2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChecPhone2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ChecPhone2.Location = New System.Drawing.Point(217, 4)
        Me.ChecPhone2.Name = "ChecPhone2"
        Me.ChecPhone2.Size = New System.Drawing.Size(77, 20)
        Me.ChecPhone2.TabIndex = 8
        Me.ChecPhone2.Text = "PHONE2"
        Me.ChecPhone2.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ChecPhone2.UseVisualStyleBackColor = True
        '
        'ChecPhone1
        '
        Me.ChecPhone1.AutoSize = True
        Me.ChecPhone1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChecPhone1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChecPhone1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ChecPhone1.Location = New System.Drawing.Point(126, 4)
        Me.ChecPhone1.Name = "ChecPhone1"
        Me.ChecPhone1.Size = New System.Drawing.Size(77, 20)
        Me.ChecPhone1.TabIndex = 7
        Me.ChecPhone1.Text = "PHONE1"
        Me.ChecPhone1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ChecPhone1.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label25.Location = New System.Drawing.Point(1, 6)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(119, 16)
        Me.Label25.TabIndex = 6
        Me.Label25.Text = "Send Message By "
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.FromArgb(CType(CType(42, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel7.Controls.Add(Me.Button5)
        Me.Panel7.Controls.Add(Me.Panel8)
        Me.Panel7.Controls.Add(Me.RadCheck2)
        Me.Panel7.Controls.Add(Me.RadCheck1)
        Me.Panel7.Controls.Add(Me.Label18)
        Me.Panel7.Location = New System.Drawing.Point(3, 1)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(421, 47)
        Me.Panel7.TabIndex = 99
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.FromArgb(CType(CType(42, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Button5.FlatAppearance.BorderSize = 0
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button5.Font = New System.Drawing.Font("Wingdings 2", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Button5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(37, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.Button5.Location = New System.Drawing.Point(407, -5)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(16, 20)
        Me.Button5.TabIndex = 36
        Me.Button5.Text = "Ò"
        Me.Button5.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.White
        Me.Panel8.Controls.Add(Me.txtAcGroupNo)
        Me.Panel8.Controls.Add(Me.btnok)
        Me.Panel8.Controls.Add(Me.TxtToDate)
        Me.Panel8.Controls.Add(Me.TxtFromDate)
        Me.Panel8.Controls.Add(Me.labToDate)
        Me.Panel8.Controls.Add(Me.labFromDate)
        Me.Panel8.Controls.Add(Me.labSelectAcGroup)
        Me.Panel8.Controls.Add(Me.TxtAcGroup)
        Me.Panel8.Location = New System.Drawing.Point(0, 24)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(421, 23)
        Me.Panel8.TabIndex = 9
        '
        'txtAcGroupNo
        '
        Me.txtAcGroupNo.AcceptsReturn = True
        Me.txtAcGroupNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAcGroupNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAcGroupNo.Location = New System.Drawing.Point(158, -8)
        Me.txtAcGroupNo.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.txtAcGroupNo.MaxLength = 0
        Me.txtAcGroupNo.Name = "txtAcGroupNo"
        Me.txtAcGroupNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAcGroupNo.Size = New System.Drawing.Size(23, 22)
        Me.txtAcGroupNo.TabIndex = 143
        Me.txtAcGroupNo.TabStop = False
        Me.txtAcGroupNo.Visible = False
        '
        'btnok
        '
        Me.btnok.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnok.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(124, Byte), Integer), CType(CType(4, Byte), Integer))
        Me.btnok.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnok.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnok.ForeColor = System.Drawing.Color.White
        Me.btnok.Location = New System.Drawing.Point(386, 0)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(34, 22)
        Me.btnok.TabIndex = 35
        Me.btnok.Text = "&OK"
        Me.btnok.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnok.UseVisualStyleBackColor = False
        '
        'TxtToDate
        '
        Me.TxtToDate.AllowPromptAsInput = False
        Me.TxtToDate.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtToDate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(41, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.TxtToDate.Location = New System.Drawing.Point(304, 0)
        Me.TxtToDate.Mask = "##/##/####"
        Me.TxtToDate.Name = "TxtToDate"
        Me.TxtToDate.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.TxtToDate.Size = New System.Drawing.Size(81, 21)
        Me.TxtToDate.TabIndex = 11
        Me.TxtToDate.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        '
        'TxtFromDate
        '
        Me.TxtFromDate.AllowPromptAsInput = False
        Me.TxtFromDate.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFromDate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(41, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.TxtFromDate.Location = New System.Drawing.Point(195, 0)
        Me.TxtFromDate.Mask = "##/##/####"
        Me.TxtFromDate.Name = "TxtFromDate"
        Me.TxtFromDate.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.TxtFromDate.Size = New System.Drawing.Size(81, 21)
        Me.TxtFromDate.TabIndex = 10
        Me.TxtFromDate.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        '
        'labToDate
        '
        Me.labToDate.AutoSize = True
        Me.labToDate.BackColor = System.Drawing.Color.Transparent
        Me.labToDate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.labToDate.Location = New System.Drawing.Point(281, 3)
        Me.labToDate.Name = "labToDate"
        Me.labToDate.Size = New System.Drawing.Size(21, 16)
        Me.labToDate.TabIndex = 9
        Me.labToDate.Text = "To"
        '
        'labFromDate
        '
        Me.labFromDate.AutoSize = True
        Me.labFromDate.BackColor = System.Drawing.Color.Transparent
        Me.labFromDate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.labFromDate.Location = New System.Drawing.Point(156, 3)
        Me.labFromDate.Name = "labFromDate"
        Me.labFromDate.Size = New System.Drawing.Size(38, 16)
        Me.labFromDate.TabIndex = 8
        Me.labFromDate.Text = "From"
        '
        'labSelectAcGroup
        '
        Me.labSelectAcGroup.BackColor = System.Drawing.Color.Transparent
        Me.labSelectAcGroup.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.labSelectAcGroup.Location = New System.Drawing.Point(1, 3)
        Me.labSelectAcGroup.Name = "labSelectAcGroup"
        Me.labSelectAcGroup.Size = New System.Drawing.Size(153, 19)
        Me.labSelectAcGroup.TabIndex = 7
        Me.labSelectAcGroup.Text = "Select Account Group"
        '
        'TxtAcGroup
        '
        Me.TxtAcGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtAcGroup.Location = New System.Drawing.Point(154, -3)
        Me.TxtAcGroup.Name = "TxtAcGroup"
        Me.TxtAcGroup.Size = New System.Drawing.Size(266, 22)
        Me.TxtAcGroup.TabIndex = 0
        '
        'RadCheck2
        '
        Me.RadCheck2.AutoSize = True
        Me.RadCheck2.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.RadCheck2.FlatAppearance.CheckedBackColor = System.Drawing.Color.Lime
        Me.RadCheck2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadCheck2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.RadCheck2.Location = New System.Drawing.Point(323, 4)
        Me.RadCheck2.Name = "RadCheck2"
        Me.RadCheck2.Size = New System.Drawing.Size(82, 20)
        Me.RadCheck2.TabIndex = 8
        Me.RadCheck2.Tag = "S"
        Me.RadCheck2.Text = "Sale Data"
        Me.RadCheck2.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.RadCheck2.UseVisualStyleBackColor = True
        '
        'RadCheck1
        '
        Me.RadCheck1.AutoSize = True
        Me.RadCheck1.Checked = True
        Me.RadCheck1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.RadCheck1.FlatAppearance.CheckedBackColor = System.Drawing.Color.Lime
        Me.RadCheck1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RadCheck1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.RadCheck1.Location = New System.Drawing.Point(166, 4)
        Me.RadCheck1.Name = "RadCheck1"
        Me.RadCheck1.Size = New System.Drawing.Size(146, 20)
        Me.RadCheck1.TabIndex = 7
        Me.RadCheck1.TabStop = True
        Me.RadCheck1.Tag = "A"
        Me.RadCheck1.Text = "Account Group Wise"
        Me.RadCheck1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.RadCheck1.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.Label18.ForeColor = System.Drawing.Color.White
        Me.Label18.Location = New System.Drawing.Point(1, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(153, 26)
        Me.Label18.TabIndex = 6
        Me.Label18.Text = "Select Mobile No. From"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(237, Byte), Integer))
        Me.Button4.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.Button4.FlatAppearance.BorderSize = 0
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.Button4.Location = New System.Drawing.Point(350, 193)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(243, 22)
        Me.Button4.TabIndex = 11
        Me.Button4.Text = "Remove Duplicate && Arrange Contact No"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Command9
        '
        Me.Command9.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Command9.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(124, Byte), Integer), CType(CType(4, Byte), Integer))
        Me.Command9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Command9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command9.ForeColor = System.Drawing.Color.White
        Me.Command9.Location = New System.Drawing.Point(670, 384)
        Me.Command9.Name = "Command9"
        Me.Command9.Size = New System.Drawing.Size(95, 33)
        Me.Command9.TabIndex = 34
        Me.Command9.Text = "&Send"
        Me.Command9.UseVisualStyleBackColor = False
        '
        'LabCharacters
        '
        Me.LabCharacters.AutoSize = True
        Me.LabCharacters.ForeColor = System.Drawing.Color.Silver
        Me.LabCharacters.Location = New System.Drawing.Point(403, 371)
        Me.LabCharacters.Name = "LabCharacters"
        Me.LabCharacters.Size = New System.Drawing.Size(115, 16)
        Me.LabCharacters.TabIndex = 17
        Me.LabCharacters.Text = "Characters:  0/140"
        '
        'LabParts
        '
        Me.LabParts.AutoSize = True
        Me.LabParts.ForeColor = System.Drawing.Color.Silver
        Me.LabParts.Location = New System.Drawing.Point(524, 371)
        Me.LabParts.Name = "LabParts"
        Me.LabParts.Size = New System.Drawing.Size(69, 16)
        Me.LabParts.TabIndex = 16
        Me.LabParts.Text = "Parts:  0/6"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Silver
        Me.Label7.Location = New System.Drawing.Point(128, 221)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(121, 16)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Type your message"
        '
        'LLabInsertTag
        '
        Me.LLabInsertTag.AutoSize = True
        Me.LLabInsertTag.Enabled = False
        Me.LLabInsertTag.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LLabInsertTag.Location = New System.Drawing.Point(614, 305)
        Me.LLabInsertTag.Name = "LLabInsertTag"
        Me.LLabInsertTag.Size = New System.Drawing.Size(64, 16)
        Me.LLabInsertTag.TabIndex = 14
        Me.LLabInsertTag.TabStop = True
        Me.LLabInsertTag.Text = "Insert Tag"
        '
        'LLabInsertTemplate
        '
        Me.LLabInsertTemplate.AutoSize = True
        Me.LLabInsertTemplate.Enabled = False
        Me.LLabInsertTemplate.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LLabInsertTemplate.Location = New System.Drawing.Point(614, 258)
        Me.LLabInsertTemplate.Name = "LLabInsertTemplate"
        Me.LLabInsertTemplate.Size = New System.Drawing.Size(96, 16)
        Me.LLabInsertTemplate.TabIndex = 13
        Me.LLabInsertTemplate.TabStop = True
        Me.LLabInsertTemplate.Text = "Insert Template"
        '
        'LLabInsertParty
        '
        Me.LLabInsertParty.Image = My.Resources.Resources.sms_plus
        Me.LLabInsertParty.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LLabInsertParty.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LLabInsertParty.Location = New System.Drawing.Point(614, 125)
        Me.LLabInsertParty.Name = "LLabInsertParty"
        Me.LLabInsertParty.Size = New System.Drawing.Size(131, 18)
        Me.LLabInsertParty.TabIndex = 9
        Me.LLabInsertParty.TabStop = True
        Me.LLabInsertParty.Text = "Insert Contact No"
        Me.ToolTip1.SetToolTip(Me.LLabInsertParty, resources.GetString("LLabInsertParty.ToolTip"))
        '
        'LLabSenderSetting
        '
        Me.LLabSenderSetting.AutoSize = True
        Me.LLabSenderSetting.Enabled = False
        Me.LLabSenderSetting.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LLabSenderSetting.Location = New System.Drawing.Point(614, 41)
        Me.LLabSenderSetting.Name = "LLabSenderSetting"
        Me.LLabSenderSetting.Size = New System.Drawing.Size(94, 16)
        Me.LLabSenderSetting.TabIndex = 8
        Me.LLabSenderSetting.TabStop = True
        Me.LLabSenderSetting.Text = "Sender Setting"
        '
        'txtPMessage
        '
        Me.txtPMessage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtPMessage.Location = New System.Drawing.Point(126, 240)
        Me.txtPMessage.MaxLength = 140
        Me.txtPMessage.Multiline = True
        Me.txtPMessage.Name = "txtPMessage"
        Me.txtPMessage.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtPMessage.Size = New System.Drawing.Size(467, 128)
        Me.txtPMessage.TabIndex = 12
        Me.txtPMessage.WordWrap = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Silver
        Me.Label6.Location = New System.Drawing.Point(128, 90)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(298, 16)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Add party number s like 9000000001, 9000000002"
        '
        'txtPMobileNos
        '
        Me.txtPMobileNos.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtPMobileNos.Location = New System.Drawing.Point(126, 109)
        Me.txtPMobileNos.MaxLength = 0
        Me.txtPMobileNos.Multiline = True
        Me.txtPMobileNos.Name = "txtPMobileNos"
        Me.txtPMobileNos.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtPMobileNos.Size = New System.Drawing.Size(467, 83)
        Me.txtPMobileNos.TabIndex = 10
        '
        'FromComBox
        '
        Me.FromComBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.FromComBox.FormattingEnabled = True
        Me.FromComBox.Items.AddRange(New Object() {"Default Sender Settings (recommended)"})
        Me.FromComBox.Location = New System.Drawing.Point(126, 38)
        Me.FromComBox.Name = "FromComBox"
        Me.FromComBox.Size = New System.Drawing.Size(467, 24)
        Me.FromComBox.TabIndex = 7
        Me.FromComBox.Text = "Default Sender Settings (recommended)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(81, 110)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(21, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "To"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(68, 41)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 16)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "From"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(49, 240)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(61, 16)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Message"
        '
        'dg
        '
        Me.dg.DataSource = Nothing
        Me.dg.Location = New System.Drawing.Point(7, 64)
        Me.dg.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.dg.Name = "dg"
        Me.dg.OcxState = CType(resources.GetObject("dg.OcxState"), System.Windows.Forms.AxHost.State)
        Me.dg.Size = New System.Drawing.Size(769, 328)
        Me.dg.TabIndex = 173
        '
        'Column1
        '
        Me.Column1.FalseValue = "0"
        Me.Column1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Column1.HeaderText = ""
        Me.Column1.Name = "Column1"
        Me.Column1.TrueValue = "-1"
        Me.Column1.Width = 20
        '
        'Column12
        '
        Me.Column12.HeaderText = "Type"
        Me.Column12.Name = "Column12"
        Me.Column12.ReadOnly = True
        Me.Column12.Width = 40
        '
        'Sender
        '
        Me.Sender.HeaderText = "Sender Name"
        Me.Sender.Name = "Sender"
        '
        'Entity
        '
        Me.Entity.HeaderText = "Entity ID"
        Me.Entity.Name = "Entity"
        '
        'Template
        '
        Me.Template.HeaderText = "Template ID"
        Me.Template.Name = "Template"
        '
        'Column2
        '
        Me.Column2.HeaderText = "Transaction"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 130
        '
        'Column3
        '
        Me.Column3.HeaderText = "Series"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Width = 60
        '
        'Column4
        '
        Me.Column4.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.Column4.HeaderText = "Option"
        Me.Column4.Items.AddRange(New Object() {"Entry", "Modify", "Both", "Never"})
        Me.Column4.Name = "Column4"
        Me.Column4.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column4.Width = 70
        '
        'Column5
        '
        Me.Column5.HeaderText = "Select SMS Message Template"
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 450
        '
        'Column6
        '
        Me.Column6.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.Column6.HeaderText = "MSR"
        Me.Column6.Items.AddRange(New Object() {"NO", "YES"})
        Me.Column6.Name = "Column6"
        Me.Column6.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column6.Width = 60
        '
        'Column7
        '
        Me.Column7.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.Column7.HeaderText = "ASM"
        Me.Column7.Items.AddRange(New Object() {"NO", "YES"})
        Me.Column7.Name = "Column7"
        Me.Column7.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column7.Width = 60
        '
        'Column8
        '
        Me.Column8.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.Column8.HeaderText = "RSM"
        Me.Column8.Items.AddRange(New Object() {"NO", "YES"})
        Me.Column8.Name = "Column8"
        Me.Column8.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column8.Width = 60
        '
        'Column9
        '
        Me.Column9.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.Column9.HeaderText = "DSN"
        Me.Column9.Items.AddRange(New Object() {"NO", "YES"})
        Me.Column9.Name = "Column9"
        Me.Column9.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column9.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column9.Width = 60
        '
        'Column10
        '
        Me.Column10.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.Column10.HeaderText = "MGP"
        Me.Column10.Items.AddRange(New Object() {"NO", "YES"})
        Me.Column10.Name = "Column10"
        Me.Column10.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column10.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column10.Width = 60
        '
        'Column11
        '
        Me.Column11.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.Column11.HeaderText = "INVTYPE"
        Me.Column11.Items.AddRange(New Object() {"ALL", "CASH", "CREDIT"})
        Me.Column11.Name = "Column11"
        Me.Column11.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column11.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column11.Width = 65
        '
        'Column24
        '
        Me.Column24.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.Column24.HeaderText = "Instant SMS "
        Me.Column24.Items.AddRange(New Object() {"NO", "YES"})
        Me.Column24.Name = "Column24"
        Me.Column24.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column24.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column24.Width = 120
        '
        'SenderName
        '
        Me.SenderName.HeaderText = "Sender Name"
        Me.SenderName.Name = "SenderName"
        '
        'EntityId
        '
        Me.EntityId.HeaderText = "Entity ID"
        Me.EntityId.Name = "EntityId"
        '
        'TemplateId
        '
        Me.TemplateId.HeaderText = "Template ID"
        Me.TemplateId.Name = "TemplateId"
        '
        'JK_FormSmsSetting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1022, 549)
        Me.ControlBox = False
        Me.Controls.Add(Me.PnlBody)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.TemplateStrip
        Me.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.Name = "JK_FormSmsSetting"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.PnlBody.ResumeLayout(False)
        Me.PanSpecialsms.ResumeLayout(False)
        Me.PanSpecialsms.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        CType(Me.Image4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Image5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Image6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Image7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.pnlHistory.ResumeLayout(False)
        Me.pnlSMSHistoryDetails.ResumeLayout(False)
        Me.pnlSMSHistoryDetails.PerformLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlContainer.ResumeLayout(False)
        Me.pnlContainer.PerformLayout()
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip2.ResumeLayout(False)
        Me.MenuStrip2.PerformLayout()
        Me.PnlSettings.ResumeLayout(False)
        Me.PnlSettings.PerformLayout()
        Me.flp2.ResumeLayout(False)
        CType(Me.DgSelTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.flp.ResumeLayout(False)
        CType(Me.dgSMSTag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlOptionalSetting.ResumeLayout(False)
        Me.PnlOptionalSetting.PerformLayout()
        CType(Me.dgSmsMgtPhNoSetting, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgSMSMsgSetting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlTemplate.ResumeLayout(False)
        Me.PnlTemplate.PerformLayout()
        Me.pnlAddTemplate.ResumeLayout(False)
        Me.pnlAddTemplate.PerformLayout()
        Me.flp1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TemplateStrip.ResumeLayout(False)
        Me.TemplateStrip.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.PanelSmsType.ResumeLayout(False)
        Me.PanelSmsType.PerformLayout()
        Me.pnlCompose.ResumeLayout(False)
        Me.pnlCompose.PerformLayout()
        Me.fl3.ResumeLayout(False)
        CType(Me.DataGridView6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
