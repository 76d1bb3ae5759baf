Partial Class JK_FormEmailSetting
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(JK_FormEmailSetting))
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.PnlBody = New System.Windows.Forms.Panel()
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
        Me.pnlContainer = New System.Windows.Forms.GroupBox()
        Me.chkdgv4 = New System.Windows.Forms.CheckBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.DataGridView4 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewCheckBoxColumn2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MenuStrip2 = New System.Windows.Forms.MenuStrip()
        Me.e1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusendMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.e2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnudeleteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.e3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRefreshMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PnlSettings = New System.Windows.Forms.GroupBox()
        Me.SSTab1 = New System.Windows.Forms.TabControl()
        Me._SSTab1_TabPage3 = New System.Windows.Forms.TabPage()
        Me.Picture5 = New System.Windows.Forms.Panel()
        Me.Check4 = New System.Windows.Forms.CheckBox()
        Me.Frame8 = New System.Windows.Forms.GroupBox()
        Me.defaultfooterRichTextBox = New System.Windows.Forms.RichTextBox()
        Me.defaultmailRichTextBox = New System.Windows.Forms.RichTextBox()
        Me.defaultsubjectRichTextBox = New System.Windows.Forms.RichTextBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Frame10 = New System.Windows.Forms.GroupBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.lblPDFFileName = New System.Windows.Forms.LinkLabel()
        Me.cbNoReply = New System.Windows.Forms.CheckBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Check2 = New System.Windows.Forms.CheckBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Text27 = New System.Windows.Forms.TextBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Text28 = New System.Windows.Forms.TextBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Text26 = New System.Windows.Forms.TextBox()
        Me.Frame11 = New System.Windows.Forms.GroupBox()
        Me.Option6 = New System.Windows.Forms.RadioButton()
        Me.Option5 = New System.Windows.Forms.RadioButton()
        Me.Text25 = New System.Windows.Forms.TextBox()
        Me.AxLabel1 = New AxMicrosoft.Vbe.Interop.Forms.AxLabel()
        Me._SSTab1_TabPage4 = New System.Windows.Forms.TabPage()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.che_InstantMail = New System.Windows.Forms.CheckBox()
        Me.flp2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.DgSelTemplate = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.flp = New System.Windows.Forms.FlowLayoutPanel()
        Me.dgSMSTag = New System.Windows.Forms.DataGridView()
        Me.Column15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.recordNameCombo = New System.Windows.Forms.ComboBox()
        Me.footerRichTextBox = New System.Windows.Forms.TextBox()
        Me.matterRichTextBox = New System.Windows.Forms.TextBox()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.subjectRichTextBox = New System.Windows.Forms.TextBox()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.footerCheck = New System.Windows.Forms.CheckBox()
        Me.activeCheck = New System.Windows.Forms.CheckBox()
        Me.footerRichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.matterRichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.subjectRichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.mailoptionComboBox = New System.Windows.Forms.ComboBox()
        Me.invoicetypeComboBox = New System.Windows.Forms.ComboBox()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.radnone = New System.Windows.Forms.RadioButton()
        Me.radcsv = New System.Windows.Forms.RadioButton()
        Me.radimspdf = New System.Windows.Forms.RadioButton()
        Me._SSTab1_TabPage5 = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.activeCheck3 = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Radxls = New System.Windows.Forms.RadioButton()
        Me.Radpdf = New System.Windows.Forms.RadioButton()
        Me.che_InstantMail3 = New System.Windows.Forms.CheckBox()
        Me.flp3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.DgSelTemplate3 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.flp4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.dgSMSTag3 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.footerRichTextBox3 = New System.Windows.Forms.TextBox()
        Me.matterRichTextBox3 = New System.Windows.Forms.TextBox()
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel()
        Me.subjectRichTextBox3 = New System.Windows.Forms.TextBox()
        Me.LinkLabel5 = New System.Windows.Forms.LinkLabel()
        Me.footerCheck3 = New System.Windows.Forms.CheckBox()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox2 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox3 = New System.Windows.Forms.RichTextBox()
        Me.invoicetypeComboBox3 = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.btnSetSave = New System.Windows.Forms.Button()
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
        Me.LabMenuTxt = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlCompose = New System.Windows.Forms.GroupBox()
        Me.Command7 = New System.Windows.Forms.Button()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.Command8 = New System.Windows.Forms.Button()
        Me.Text12 = New System.Windows.Forms.TextBox()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me.Text19 = New System.Windows.Forms.TextBox()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me.Text9 = New System.Windows.Forms.TextBox()
        Me.Text6 = New System.Windows.Forms.TextBox()
        Me.Text20 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CommonDialog1Open = New System.Windows.Forms.OpenFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lnkCreateDefaultInvoiceType = New System.Windows.Forms.LinkLabel()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.PnlBody.SuspendLayout()
        Me.pnlHistory.SuspendLayout()
        Me.pnlSMSHistoryDetails.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlContainer.SuspendLayout()
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip2.SuspendLayout()
        Me.PnlSettings.SuspendLayout()
        Me.SSTab1.SuspendLayout()
        Me._SSTab1_TabPage3.SuspendLayout()
        Me.Picture5.SuspendLayout()
        Me.Frame8.SuspendLayout()
        Me.Frame10.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Frame11.SuspendLayout()
        CType(Me.AxLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._SSTab1_TabPage4.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.flp2.SuspendLayout()
        CType(Me.DgSelTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.flp.SuspendLayout()
        CType(Me.dgSMSTag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me._SSTab1_TabPage5.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.flp3.SuspendLayout()
        CType(Me.DgSelTemplate3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.flp4.SuspendLayout()
        CType(Me.dgSMSTag3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlTemplate.SuspendLayout()
        Me.pnlAddTemplate.SuspendLayout()
        Me.flp1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TemplateStrip.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.pnlCompose.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = My.Resources.Resources.smsHeadbg
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1022, 47)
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
        Me.Panel3.Size = New System.Drawing.Size(941, 47)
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
        Me.Button1.Location = New System.Drawing.Point(879, 12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(23, 24)
        Me.Button1.TabIndex = 35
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
        Me.Label1.Location = New System.Drawing.Point(3, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(182, 37)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Mail Utility"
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
        Me.Panel2.Size = New System.Drawing.Size(115, 47)
        Me.Panel2.TabIndex = 0
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.Panel4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Panel4.Controls.Add(Me.MenuStrip1)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel4.Location = New System.Drawing.Point(0, 47)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(147, 502)
        Me.Panel4.TabIndex = 2
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.s1, Me.s2, Me.mnuActivation, Me.s3, Me.mbtnSettings, Me.s4, Me.mbtnTemplates, Me.s5, Me.mbtnCompose, Me.s6, Me.mbtnContainer, Me.s7, Me.mbtnHistory})
        Me.MenuStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(147, 331)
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
        Me.mnuActivation.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuActivation.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.mnuActivation.Image = My.Resources.Resources.sms_activation
        Me.mnuActivation.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.mnuActivation.Margin = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.mnuActivation.Name = "mnuActivation"
        Me.mnuActivation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.mnuActivation.Size = New System.Drawing.Size(136, 29)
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
        Me.mbtnSettings.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mbtnSettings.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.mbtnSettings.Image = My.Resources.Resources.sms_Settings
        Me.mbtnSettings.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.mbtnSettings.Margin = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.mbtnSettings.Name = "mbtnSettings"
        Me.mbtnSettings.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.mbtnSettings.Size = New System.Drawing.Size(136, 29)
        Me.mbtnSettings.Text = "S&ettings"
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
        Me.mbtnTemplates.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mbtnTemplates.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.mbtnTemplates.Image = My.Resources.Resources.sms_template
        Me.mbtnTemplates.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.mbtnTemplates.Margin = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.mbtnTemplates.Name = "mbtnTemplates"
        Me.mbtnTemplates.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.mbtnTemplates.Size = New System.Drawing.Size(136, 29)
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
        Me.mbtnCompose.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mbtnCompose.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.mbtnCompose.Image = My.Resources.Resources.sms_compose
        Me.mbtnCompose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.mbtnCompose.Margin = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.mbtnCompose.Name = "mbtnCompose"
        Me.mbtnCompose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.mbtnCompose.Size = New System.Drawing.Size(136, 29)
        Me.mbtnCompose.Text = "Compose"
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
        Me.mbtnContainer.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mbtnContainer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.mbtnContainer.Image = My.Resources.Resources.sms_container
        Me.mbtnContainer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.mbtnContainer.Margin = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.mbtnContainer.Name = "mbtnContainer"
        Me.mbtnContainer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.mbtnContainer.Size = New System.Drawing.Size(136, 29)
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
        Me.mbtnHistory.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mbtnHistory.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.mbtnHistory.Image = My.Resources.Resources.sms_history
        Me.mbtnHistory.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.mbtnHistory.Margin = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.mbtnHistory.Name = "mbtnHistory"
        Me.mbtnHistory.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.mbtnHistory.Size = New System.Drawing.Size(136, 29)
        Me.mbtnHistory.Text = "History"
        '
        'PnlBody
        '
        Me.PnlBody.BackColor = System.Drawing.Color.Transparent
        Me.PnlBody.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PnlBody.Controls.Add(Me.pnlHistory)
        Me.PnlBody.Controls.Add(Me.pnlContainer)
        Me.PnlBody.Controls.Add(Me.PnlSettings)
        Me.PnlBody.Controls.Add(Me.PnlTemplate)
        Me.PnlBody.Controls.Add(Me.Panel6)
        Me.PnlBody.Controls.Add(Me.pnlCompose)
        Me.PnlBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PnlBody.Location = New System.Drawing.Point(147, 47)
        Me.PnlBody.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.PnlBody.Name = "PnlBody"
        Me.PnlBody.Size = New System.Drawing.Size(875, 502)
        Me.PnlBody.TabIndex = 3
        '
        'pnlHistory
        '
        Me.pnlHistory.Controls.Add(Me.pnlSMSHistoryDetails)
        Me.pnlHistory.Controls.Add(Me.DataGridView2)
        Me.pnlHistory.Location = New System.Drawing.Point(429, 486)
        Me.pnlHistory.Name = "pnlHistory"
        Me.pnlHistory.Size = New System.Drawing.Size(100, 95)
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
        Me.pnlSMSHistoryDetails.Size = New System.Drawing.Size(94, 39)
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
        Me.cbOrderBy.Items.AddRange(New Object() {"", "Date Wise Descending", "Date Wise Ascending", "Received Email Wise", "Status Wise", "Operator Wise"})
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
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView2.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView2.DefaultCellStyle = DataGridViewCellStyle2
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
        'pnlContainer
        '
        Me.pnlContainer.Controls.Add(Me.chkdgv4)
        Me.pnlContainer.Controls.Add(Me.Label17)
        Me.pnlContainer.Controls.Add(Me.DataGridView4)
        Me.pnlContainer.Controls.Add(Me.MenuStrip2)
        Me.pnlContainer.Location = New System.Drawing.Point(382, 489)
        Me.pnlContainer.Name = "pnlContainer"
        Me.pnlContainer.Size = New System.Drawing.Size(48, 79)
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
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView4.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView4.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn2, Me.Column20, Me.DataGridViewTextBoxColumn11, Me.DataGridViewTextBoxColumn12, Me.DataGridViewTextBoxColumn13, Me.Column1, Me.Column2, Me.Column3, Me.DataGridViewTextBoxColumn14, Me.Column23, Me.Column21})
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView4.DefaultCellStyle = DataGridViewCellStyle4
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
        Me.DataGridViewTextBoxColumn12.DataPropertyName = "Mailmatter"
        Me.DataGridViewTextBoxColumn12.HeaderText = "Message "
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.Width = 400
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.DataPropertyName = "Pemail"
        Me.DataGridViewTextBoxColumn13.HeaderText = "To Mail"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.Width = 150
        '
        'Column1
        '
        Me.Column1.DataPropertyName = "Mailsubject"
        Me.Column1.HeaderText = "Mail Subject"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 200
        '
        'Column2
        '
        Me.Column2.DataPropertyName = "Mailfooter"
        Me.Column2.HeaderText = "Mail Footer"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 200
        '
        'Column3
        '
        Me.Column3.DataPropertyName = "Attaddress"
        Me.Column3.HeaderText = "Attachment"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 200
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.DataPropertyName = "msgType"
        Me.DataGridViewTextBoxColumn14.HeaderText = "Msg Type"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        '
        'Column23
        '
        Me.Column23.DataPropertyName = "cDate"
        Me.Column23.HeaderText = "C Date"
        Me.Column23.Name = "Column23"
        '
        'Column21
        '
        Me.Column21.DataPropertyName = "sno"
        Me.Column21.HeaderText = "Sno"
        Me.Column21.Name = "Column21"
        '
        'MenuStrip2
        '
        Me.MenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.e1, Me.mnusendMenuItem, Me.e2, Me.mnudeleteMenuItem, Me.e3, Me.mnuRefreshMenuItem})
        Me.MenuStrip2.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.MenuStrip2.Location = New System.Drawing.Point(3, 18)
        Me.MenuStrip2.Name = "MenuStrip2"
        Me.MenuStrip2.Size = New System.Drawing.Size(42, 33)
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
        Me.PnlSettings.Controls.Add(Me.SSTab1)
        Me.PnlSettings.Controls.Add(Me.btnSetSave)
        Me.PnlSettings.Location = New System.Drawing.Point(24, 49)
        Me.PnlSettings.Name = "PnlSettings"
        Me.PnlSettings.Size = New System.Drawing.Size(839, 461)
        Me.PnlSettings.TabIndex = 4
        Me.PnlSettings.TabStop = False
        Me.PnlSettings.Visible = False
        '
        'SSTab1
        '
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage3)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage4)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage5)
        Me.SSTab1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab1.ItemSize = New System.Drawing.Size(42, 22)
        Me.SSTab1.Location = New System.Drawing.Point(1, 8)
        Me.SSTab1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 1
        Me.SSTab1.Size = New System.Drawing.Size(781, 375)
        Me.SSTab1.TabIndex = 97
        '
        '_SSTab1_TabPage3
        '
        Me._SSTab1_TabPage3.BackColor = System.Drawing.Color.White
        Me._SSTab1_TabPage3.Controls.Add(Me.Picture5)
        Me._SSTab1_TabPage3.Location = New System.Drawing.Point(4, 26)
        Me._SSTab1_TabPage3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._SSTab1_TabPage3.Name = "_SSTab1_TabPage3"
        Me._SSTab1_TabPage3.Size = New System.Drawing.Size(773, 345)
        Me._SSTab1_TabPage3.TabIndex = 3
        Me._SSTab1_TabPage3.Text = "Mail Setting"
        '
        'Picture5
        '
        Me.Picture5.BackColor = System.Drawing.Color.Transparent
        Me.Picture5.Controls.Add(Me.Check4)
        Me.Picture5.Controls.Add(Me.Frame8)
        Me.Picture5.Controls.Add(Me.Frame10)
        Me.Picture5.Controls.Add(Me.AxLabel1)
        Me.Picture5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture5.Location = New System.Drawing.Point(-3, -1)
        Me.Picture5.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Picture5.Name = "Picture5"
        Me.Picture5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture5.Size = New System.Drawing.Size(781, 481)
        Me.Picture5.TabIndex = 54
        '
        'Check4
        '
        Me.Check4.BackColor = System.Drawing.Color.Transparent
        Me.Check4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Check4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Check4.Location = New System.Drawing.Point(140, 319)
        Me.Check4.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Check4.Name = "Check4"
        Me.Check4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check4.Size = New System.Drawing.Size(100, 19)
        Me.Check4.TabIndex = 23
        Me.Check4.Text = "Send Footer"
        Me.ToolTip1.SetToolTip(Me.Check4, "Select if want to send footer in mail.")
        Me.Check4.UseVisualStyleBackColor = False
        '
        'Frame8
        '
        Me.Frame8.BackColor = System.Drawing.Color.Transparent
        Me.Frame8.Controls.Add(Me.defaultfooterRichTextBox)
        Me.Frame8.Controls.Add(Me.defaultmailRichTextBox)
        Me.Frame8.Controls.Add(Me.defaultsubjectRichTextBox)
        Me.Frame8.Controls.Add(Me.Label60)
        Me.Frame8.Controls.Add(Me.Label61)
        Me.Frame8.Controls.Add(Me.Label62)
        Me.Frame8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame8.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Frame8.Location = New System.Drawing.Point(4, 148)
        Me.Frame8.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame8.Size = New System.Drawing.Size(770, 170)
        Me.Frame8.TabIndex = 1
        Me.Frame8.TabStop = False
        Me.Frame8.Text = "Default Mail Text Setting"
        '
        'defaultfooterRichTextBox
        '
        Me.defaultfooterRichTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.defaultfooterRichTextBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.defaultfooterRichTextBox.Location = New System.Drawing.Point(140, 120)
        Me.defaultfooterRichTextBox.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.defaultfooterRichTextBox.Name = "defaultfooterRichTextBox"
        Me.defaultfooterRichTextBox.Size = New System.Drawing.Size(626, 41)
        Me.defaultfooterRichTextBox.TabIndex = 22
        Me.defaultfooterRichTextBox.Text = ""
        Me.ToolTip1.SetToolTip(Me.defaultfooterRichTextBox, "Enter mail footer.")
        '
        'defaultmailRichTextBox
        '
        Me.defaultmailRichTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.defaultmailRichTextBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.defaultmailRichTextBox.Location = New System.Drawing.Point(140, 50)
        Me.defaultmailRichTextBox.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.defaultmailRichTextBox.Name = "defaultmailRichTextBox"
        Me.defaultmailRichTextBox.Size = New System.Drawing.Size(626, 66)
        Me.defaultmailRichTextBox.TabIndex = 21
        Me.defaultmailRichTextBox.Text = ""
        Me.ToolTip1.SetToolTip(Me.defaultmailRichTextBox, "Enter mail body.")
        '
        'defaultsubjectRichTextBox
        '
        Me.defaultsubjectRichTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.defaultsubjectRichTextBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.defaultsubjectRichTextBox.Location = New System.Drawing.Point(140, 18)
        Me.defaultsubjectRichTextBox.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.defaultsubjectRichTextBox.Name = "defaultsubjectRichTextBox"
        Me.defaultsubjectRichTextBox.Size = New System.Drawing.Size(626, 26)
        Me.defaultsubjectRichTextBox.TabIndex = 20
        Me.defaultsubjectRichTextBox.Text = ""
        Me.ToolTip1.SetToolTip(Me.defaultsubjectRichTextBox, "Enter mail subject.")
        '
        'Label60
        '
        Me.Label60.BackColor = System.Drawing.Color.Transparent
        Me.Label60.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label60.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label60.Location = New System.Drawing.Point(5, 120)
        Me.Label60.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label60.Name = "Label60"
        Me.Label60.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label60.Size = New System.Drawing.Size(133, 20)
        Me.Label60.TabIndex = 130
        Me.Label60.Text = "Footer"
        '
        'Label61
        '
        Me.Label61.BackColor = System.Drawing.Color.Transparent
        Me.Label61.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label61.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label61.Location = New System.Drawing.Point(5, 52)
        Me.Label61.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label61.Name = "Label61"
        Me.Label61.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label61.Size = New System.Drawing.Size(133, 19)
        Me.Label61.TabIndex = 129
        Me.Label61.Text = "Mail"
        '
        'Label62
        '
        Me.Label62.BackColor = System.Drawing.Color.Transparent
        Me.Label62.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label62.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label62.Location = New System.Drawing.Point(5, 20)
        Me.Label62.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label62.Name = "Label62"
        Me.Label62.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label62.Size = New System.Drawing.Size(133, 21)
        Me.Label62.TabIndex = 128
        Me.Label62.Text = "Subject"
        '
        'Frame10
        '
        Me.Frame10.BackColor = System.Drawing.Color.Transparent
        Me.Frame10.Controls.Add(Me.TabControl1)
        Me.Frame10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame10.Location = New System.Drawing.Point(0, 0)
        Me.Frame10.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame10.Name = "Frame10"
        Me.Frame10.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame10.Size = New System.Drawing.Size(781, 481)
        Me.Frame10.TabIndex = 0
        Me.Frame10.TabStop = False
        '
        'TabControl1
        '
        Me.TabControl1.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(6, 12)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(764, 130)
        Me.TabControl1.TabIndex = 73
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.lblPDFFileName)
        Me.TabPage1.Controls.Add(Me.cbNoReply)
        Me.TabPage1.Location = New System.Drawing.Point(4, 28)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(756, 98)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Common Mail Setting"
        '
        'lblPDFFileName
        '
        Me.lblPDFFileName.AutoSize = True
        Me.lblPDFFileName.Location = New System.Drawing.Point(24, 64)
        Me.lblPDFFileName.Name = "lblPDFFileName"
        Me.lblPDFFileName.Size = New System.Drawing.Size(280, 16)
        Me.lblPDFFileName.TabIndex = 1
        Me.lblPDFFileName.TabStop = True
        Me.lblPDFFileName.Text = "Authorisation Document [MailAuthorisation.pdf]"
        Me.lblPDFFileName.Visible = False
        '
        'cbNoReply
        '
        Me.cbNoReply.AutoSize = True
        Me.cbNoReply.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbNoReply.Location = New System.Drawing.Point(10, 6)
        Me.cbNoReply.Name = "cbNoReply"
        Me.cbNoReply.Size = New System.Drawing.Size(473, 22)
        Me.cbNoReply.TabIndex = 0
        Me.cbNoReply.Text = "Acceptance To Use Of 'noreply@mailer.example' By The Firm."
        Me.cbNoReply.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.White
        Me.TabPage2.Controls.Add(Me.Label66)
        Me.TabPage2.Controls.Add(Me.Check2)
        Me.TabPage2.Controls.Add(Me.Label67)
        Me.TabPage2.Controls.Add(Me.Text2)
        Me.TabPage2.Controls.Add(Me.Label65)
        Me.TabPage2.Controls.Add(Me.Text27)
        Me.TabPage2.Controls.Add(Me.Label64)
        Me.TabPage2.Controls.Add(Me.Text28)
        Me.TabPage2.Controls.Add(Me.Label63)
        Me.TabPage2.Controls.Add(Me.Text26)
        Me.TabPage2.Controls.Add(Me.Frame11)
        Me.TabPage2.Controls.Add(Me.Text25)
        Me.TabPage2.Location = New System.Drawing.Point(4, 28)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(756, 98)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Custom Mail Setting"
        '
        'Label66
        '
        Me.Label66.BackColor = System.Drawing.Color.Transparent
        Me.Label66.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label66.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label66.Location = New System.Drawing.Point(5, 6)
        Me.Label66.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label66.Name = "Label66"
        Me.Label66.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label66.Size = New System.Drawing.Size(116, 20)
        Me.Label66.TabIndex = 58
        Me.Label66.Text = "Email - Id"
        '
        'Check2
        '
        Me.Check2.BackColor = System.Drawing.Color.Transparent
        Me.Check2.Checked = True
        Me.Check2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Check2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Check2.Location = New System.Drawing.Point(219, 62)
        Me.Check2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Check2.Name = "Check2"
        Me.Check2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check2.Size = New System.Drawing.Size(72, 22)
        Me.Check2.TabIndex = 17
        Me.Check2.Text = " SSL"
        Me.ToolTip1.SetToolTip(Me.Check2, "Enable for mail through secure server.")
        Me.Check2.UseVisualStyleBackColor = False
        '
        'Label67
        '
        Me.Label67.BackColor = System.Drawing.Color.Transparent
        Me.Label67.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label67.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label67.Location = New System.Drawing.Point(426, 35)
        Me.Label67.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label67.Name = "Label67"
        Me.Label67.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label67.Size = New System.Drawing.Size(137, 21)
        Me.Label67.TabIndex = 57
        Me.Label67.Text = "POP Server - Optional"
        '
        'Text2
        '
        Me.Text2.AcceptsReturn = True
        Me.Text2.BackColor = System.Drawing.SystemColors.Window
        Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Text2.Location = New System.Drawing.Point(128, 62)
        Me.Text2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text2.MaxLength = 4
        Me.Text2.Name = "Text2"
        Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text2.Size = New System.Drawing.Size(65, 22)
        Me.Text2.TabIndex = 16
        Me.ToolTip1.SetToolTip(Me.Text2, "Enter smtp mail server port no. ")
        '
        'Label65
        '
        Me.Label65.BackColor = System.Drawing.Color.Transparent
        Me.Label65.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label65.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label65.Location = New System.Drawing.Point(5, 35)
        Me.Label65.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label65.Name = "Label65"
        Me.Label65.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label65.Size = New System.Drawing.Size(116, 20)
        Me.Label65.TabIndex = 59
        Me.Label65.Text = "SMPT Server"
        '
        'Text27
        '
        Me.Text27.AcceptsReturn = True
        Me.Text27.BackColor = System.Drawing.SystemColors.Window
        Me.Text27.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text27.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Text27.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Text27.Location = New System.Drawing.Point(521, 5)
        Me.Text27.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text27.MaxLength = 50
        Me.Text27.Name = "Text27"
        Me.Text27.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.Text27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text27.Size = New System.Drawing.Size(230, 22)
        Me.Text27.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.Text27, "Enter Password of email account.")
        '
        'Label64
        '
        Me.Label64.BackColor = System.Drawing.Color.Transparent
        Me.Label64.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label64.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label64.Location = New System.Drawing.Point(426, 6)
        Me.Label64.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label64.Name = "Label64"
        Me.Label64.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label64.Size = New System.Drawing.Size(80, 21)
        Me.Label64.TabIndex = 60
        Me.Label64.Text = "Password"
        '
        'Text28
        '
        Me.Text28.AcceptsReturn = True
        Me.Text28.BackColor = System.Drawing.SystemColors.Window
        Me.Text28.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text28.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Text28.Location = New System.Drawing.Point(128, 4)
        Me.Text28.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text28.MaxLength = 255
        Me.Text28.Name = "Text28"
        Me.Text28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text28.Size = New System.Drawing.Size(288, 22)
        Me.Text28.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.Text28, "Enter email account from which email has to be sent.")
        '
        'Label63
        '
        Me.Label63.BackColor = System.Drawing.Color.Transparent
        Me.Label63.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label63.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label63.Location = New System.Drawing.Point(4, 64)
        Me.Label63.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label63.Name = "Label63"
        Me.Label63.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label63.Size = New System.Drawing.Size(116, 19)
        Me.Label63.TabIndex = 72
        Me.Label63.Text = "SMTP PORT No."
        '
        'Text26
        '
        Me.Text26.AutoCompleteCustomSource.AddRange(New String() {"smtp.gmail.com", "smtp.live.com", "smtp.mail.yahoo.com"})
        Me.Text26.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.Text26.BackColor = System.Drawing.SystemColors.Window
        Me.Text26.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text26.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Text26.Location = New System.Drawing.Point(128, 34)
        Me.Text26.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text26.MaxLength = 255
        Me.Text26.Name = "Text26"
        Me.Text26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text26.Size = New System.Drawing.Size(288, 22)
        Me.Text26.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.Text26, "Enter outgoing mail server address like" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "smtp.g" & _
        "mail.com for Gmail & Sify " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "s" & _
        "mtp.live.com for Hotmail/Msn/Live" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "smtp.mail.yahoo.com" & _
        " for Yahoo." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press F11 for default mail servers select" & _
        "ion." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Frame11
        '
        Me.Frame11.BackColor = System.Drawing.Color.Transparent
        Me.Frame11.Controls.Add(Me.Option6)
        Me.Frame11.Controls.Add(Me.Option5)
        Me.Frame11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Frame11.Location = New System.Drawing.Point(429, 59)
        Me.Frame11.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame11.Name = "Frame11"
        Me.Frame11.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame11.Size = New System.Drawing.Size(322, 37)
        Me.Frame11.TabIndex = 56
        Me.Frame11.TabStop = False
        Me.Frame11.Text = "Attachment Type"
        Me.ToolTip1.SetToolTip(Me.Frame11, "Select default file type of attachment to send (generated during report).")
        Me.Frame11.Visible = False
        '
        'Option6
        '
        Me.Option6.BackColor = System.Drawing.Color.Transparent
        Me.Option6.Checked = True
        Me.Option6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Option6.Location = New System.Drawing.Point(8, 16)
        Me.Option6.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Option6.Name = "Option6"
        Me.Option6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option6.Size = New System.Drawing.Size(80, 17)
        Me.Option6.TabIndex = 18
        Me.Option6.TabStop = True
        Me.Option6.Text = "XLS"
        Me.Option6.UseVisualStyleBackColor = False
        '
        'Option5
        '
        Me.Option5.BackColor = System.Drawing.Color.Transparent
        Me.Option5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Option5.Location = New System.Drawing.Point(104, 16)
        Me.Option5.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Option5.Name = "Option5"
        Me.Option5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option5.Size = New System.Drawing.Size(65, 17)
        Me.Option5.TabIndex = 19
        Me.Option5.TabStop = True
        Me.Option5.Text = "PDF"
        Me.Option5.UseVisualStyleBackColor = False
        '
        'Text25
        '
        Me.Text25.AcceptsReturn = True
        Me.Text25.BackColor = System.Drawing.SystemColors.Window
        Me.Text25.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Text25.Location = New System.Drawing.Point(570, 32)
        Me.Text25.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text25.MaxLength = 255
        Me.Text25.Name = "Text25"
        Me.Text25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text25.Size = New System.Drawing.Size(181, 22)
        Me.Text25.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.Text25, "Enter Incoming Mail Server Address (Optional).  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(li" & _
        "ke pop.gmail.com for Gmail).")
        '
        'AxLabel1
        '
        Me.AxLabel1.Location = New System.Drawing.Point(20, 245)
        Me.AxLabel1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.AxLabel1.Name = "AxLabel1"
        Me.AxLabel1.OcxState = CType(resources.GetObject("AxLabel1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxLabel1.Size = New System.Drawing.Size(81, 46)
        Me.AxLabel1.TabIndex = 126
        '
        '_SSTab1_TabPage4
        '
        Me._SSTab1_TabPage4.BackColor = System.Drawing.Color.White
        Me._SSTab1_TabPage4.Controls.Add(Me.Frame2)
        Me._SSTab1_TabPage4.Location = New System.Drawing.Point(4, 26)
        Me._SSTab1_TabPage4.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._SSTab1_TabPage4.Name = "_SSTab1_TabPage4"
        Me._SSTab1_TabPage4.Size = New System.Drawing.Size(773, 345)
        Me._SSTab1_TabPage4.TabIndex = 4
        Me._SSTab1_TabPage4.Text = "Invoice Mail Setting "
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.lnkCreateDefaultInvoiceType)
        Me.Frame2.Controls.Add(Me.che_InstantMail)
        Me.Frame2.Controls.Add(Me.flp2)
        Me.Frame2.Controls.Add(Me.flp)
        Me.Frame2.Controls.Add(Me.recordNameCombo)
        Me.Frame2.Controls.Add(Me.footerRichTextBox)
        Me.Frame2.Controls.Add(Me.matterRichTextBox)
        Me.Frame2.Controls.Add(Me.LinkLabel2)
        Me.Frame2.Controls.Add(Me.subjectRichTextBox)
        Me.Frame2.Controls.Add(Me.LinkLabel1)
        Me.Frame2.Controls.Add(Me.footerCheck)
        Me.Frame2.Controls.Add(Me.activeCheck)
        Me.Frame2.Controls.Add(Me.footerRichTextBox1)
        Me.Frame2.Controls.Add(Me.matterRichTextBox1)
        Me.Frame2.Controls.Add(Me.subjectRichTextBox1)
        Me.Frame2.Controls.Add(Me.mailoptionComboBox)
        Me.Frame2.Controls.Add(Me.invoicetypeComboBox)
        Me.Frame2.Controls.Add(Me.Label68)
        Me.Frame2.Controls.Add(Me.Label71)
        Me.Frame2.Controls.Add(Me.Label72)
        Me.Frame2.Controls.Add(Me.Label73)
        Me.Frame2.Controls.Add(Me.Label74)
        Me.Frame2.Controls.Add(Me.Label75)
        Me.Frame2.Controls.Add(Me.GroupBox3)
        Me.Frame2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame2.Location = New System.Drawing.Point(0, 0)
        Me.Frame2.Margin = New System.Windows.Forms.Padding(0)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(773, 345)
        Me.Frame2.TabIndex = 101
        Me.Frame2.TabStop = False
        '
        'che_InstantMail
        '
        Me.che_InstantMail.BackColor = System.Drawing.Color.Transparent
        Me.che_InstantMail.Cursor = System.Windows.Forms.Cursors.Default
        Me.che_InstantMail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.che_InstantMail.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.che_InstantMail.Location = New System.Drawing.Point(316, 319)
        Me.che_InstantMail.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.che_InstantMail.Name = "che_InstantMail"
        Me.che_InstantMail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.che_InstantMail.Size = New System.Drawing.Size(94, 20)
        Me.che_InstantMail.TabIndex = 132
        Me.che_InstantMail.Text = "Instant Mail"
        Me.ToolTip1.SetToolTip(Me.che_InstantMail, "Select if send mail during bill accept or modify.")
        Me.che_InstantMail.UseVisualStyleBackColor = False
        '
        'flp2
        '
        Me.flp2.AllowDrop = True
        Me.flp2.BackColor = System.Drawing.Color.White
        Me.flp2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.flp2.CausesValidation = False
        Me.flp2.Controls.Add(Me.DgSelTemplate)
        Me.flp2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.flp2.Location = New System.Drawing.Point(542, 131)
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
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DgSelTemplate.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.DgSelTemplate.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgSelTemplate.ColumnHeadersVisible = False
        Me.DgSelTemplate.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn17, Me.DataGridViewTextBoxColumn18})
        Me.DgSelTemplate.Cursor = System.Windows.Forms.Cursors.Hand
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DgSelTemplate.DefaultCellStyle = DataGridViewCellStyle6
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
        'flp
        '
        Me.flp.AllowDrop = True
        Me.flp.BackColor = System.Drawing.Color.White
        Me.flp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.flp.CausesValidation = False
        Me.flp.Controls.Add(Me.dgSMSTag)
        Me.flp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.flp.Location = New System.Drawing.Point(597, 131)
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
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgSMSTag.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgSMSTag.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgSMSTag.ColumnHeadersVisible = False
        Me.dgSMSTag.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column15, Me.Column16, Me.Column17, Me.Column18})
        Me.dgSMSTag.Cursor = System.Windows.Forms.Cursors.Hand
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgSMSTag.DefaultCellStyle = DataGridViewCellStyle8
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
        'recordNameCombo
        '
        Me.recordNameCombo.BackColor = System.Drawing.SystemColors.Window
        Me.recordNameCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.recordNameCombo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.recordNameCombo.Location = New System.Drawing.Point(549, 42)
        Me.recordNameCombo.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.recordNameCombo.Name = "recordNameCombo"
        Me.recordNameCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.recordNameCombo.Size = New System.Drawing.Size(219, 24)
        Me.recordNameCombo.TabIndex = 104
        Me.ToolTip1.SetToolTip(Me.recordNameCombo, "Select print record name.")
        '
        'footerRichTextBox
        '
        Me.footerRichTextBox.AcceptsReturn = True
        Me.footerRichTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.footerRichTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.footerRichTextBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.footerRichTextBox.Location = New System.Drawing.Point(134, 245)
        Me.footerRichTextBox.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.footerRichTextBox.MaxLength = 0
        Me.footerRichTextBox.Multiline = True
        Me.footerRichTextBox.Name = "footerRichTextBox"
        Me.footerRichTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.footerRichTextBox.Size = New System.Drawing.Size(634, 67)
        Me.footerRichTextBox.TabIndex = 107
        Me.ToolTip1.SetToolTip(Me.footerRichTextBox, "Enter mail footer.")
        '
        'matterRichTextBox
        '
        Me.matterRichTextBox.AcceptsReturn = True
        Me.matterRichTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.matterRichTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.matterRichTextBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.matterRichTextBox.Location = New System.Drawing.Point(134, 131)
        Me.matterRichTextBox.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.matterRichTextBox.MaxLength = 0
        Me.matterRichTextBox.Multiline = True
        Me.matterRichTextBox.Name = "matterRichTextBox"
        Me.matterRichTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.matterRichTextBox.Size = New System.Drawing.Size(634, 107)
        Me.matterRichTextBox.TabIndex = 106
        Me.ToolTip1.SetToolTip(Me.matterRichTextBox, "Enter mail body.")
        '
        'LinkLabel2
        '
        Me.LinkLabel2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel2.Image = My.Resources.Resources.sms_plus
        Me.LinkLabel2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LinkLabel2.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LinkLabel2.Location = New System.Drawing.Point(546, 112)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(125, 18)
        Me.LinkLabel2.TabIndex = 13
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Insert Template"
        Me.ToolTip1.SetToolTip(Me.LinkLabel2, "Click to show and hide selection." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press le" & _
        "ft button of mouse and keep hold and" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "drag-drop over the sub" & _
        "ject, mail or footer editor.")
        '
        'subjectRichTextBox
        '
        Me.subjectRichTextBox.AcceptsReturn = True
        Me.subjectRichTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.subjectRichTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.subjectRichTextBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.subjectRichTextBox.Location = New System.Drawing.Point(134, 72)
        Me.subjectRichTextBox.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.subjectRichTextBox.MaxLength = 0
        Me.subjectRichTextBox.Multiline = True
        Me.subjectRichTextBox.Name = "subjectRichTextBox"
        Me.subjectRichTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.subjectRichTextBox.Size = New System.Drawing.Size(634, 32)
        Me.subjectRichTextBox.TabIndex = 105
        Me.ToolTip1.SetToolTip(Me.subjectRichTextBox, "Enter mail subject.")
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.Image = My.Resources.Resources.sms_plus
        Me.LinkLabel1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LinkLabel1.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LinkLabel1.Location = New System.Drawing.Point(679, 112)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(89, 18)
        Me.LinkLabel1.TabIndex = 14
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Insert Tag"
        Me.ToolTip1.SetToolTip(Me.LinkLabel1, "Click to show and hide selection." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press le" & _
        "ft button of mouse and keep hold and" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "drag-drop over the sub" & _
        "ject, mail or footer editor.")
        '
        'footerCheck
        '
        Me.footerCheck.BackColor = System.Drawing.Color.Transparent
        Me.footerCheck.Cursor = System.Windows.Forms.Cursors.Default
        Me.footerCheck.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.footerCheck.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.footerCheck.Location = New System.Drawing.Point(136, 319)
        Me.footerCheck.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.footerCheck.Name = "footerCheck"
        Me.footerCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.footerCheck.Size = New System.Drawing.Size(100, 18)
        Me.footerCheck.TabIndex = 111
        Me.footerCheck.Text = "Send Footer"
        Me.ToolTip1.SetToolTip(Me.footerCheck, "Select if want to send footer in mail.")
        Me.footerCheck.UseVisualStyleBackColor = False
        '
        'activeCheck
        '
        Me.activeCheck.BackColor = System.Drawing.Color.Transparent
        Me.activeCheck.Cursor = System.Windows.Forms.Cursors.Default
        Me.activeCheck.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.activeCheck.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.activeCheck.Location = New System.Drawing.Point(244, 319)
        Me.activeCheck.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.activeCheck.Name = "activeCheck"
        Me.activeCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.activeCheck.Size = New System.Drawing.Size(64, 20)
        Me.activeCheck.TabIndex = 113
        Me.activeCheck.Text = "Active"
        Me.ToolTip1.SetToolTip(Me.activeCheck, "Select if this will be active setting")
        Me.activeCheck.UseVisualStyleBackColor = False
        '
        'footerRichTextBox1
        '
        Me.footerRichTextBox1.Location = New System.Drawing.Point(750, 327)
        Me.footerRichTextBox1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.footerRichTextBox1.Name = "footerRichTextBox1"
        Me.footerRichTextBox1.Size = New System.Drawing.Size(21, 25)
        Me.footerRichTextBox1.TabIndex = 110
        Me.footerRichTextBox1.Text = ""
        Me.footerRichTextBox1.Visible = False
        '
        'matterRichTextBox1
        '
        Me.matterRichTextBox1.Location = New System.Drawing.Point(728, 330)
        Me.matterRichTextBox1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.matterRichTextBox1.Name = "matterRichTextBox1"
        Me.matterRichTextBox1.Size = New System.Drawing.Size(18, 28)
        Me.matterRichTextBox1.TabIndex = 109
        Me.matterRichTextBox1.Text = ""
        Me.matterRichTextBox1.Visible = False
        '
        'subjectRichTextBox1
        '
        Me.subjectRichTextBox1.Location = New System.Drawing.Point(672, 330)
        Me.subjectRichTextBox1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.subjectRichTextBox1.Name = "subjectRichTextBox1"
        Me.subjectRichTextBox1.Size = New System.Drawing.Size(15, 22)
        Me.subjectRichTextBox1.TabIndex = 108
        Me.subjectRichTextBox1.Text = ""
        Me.subjectRichTextBox1.Visible = False
        '
        'mailoptionComboBox
        '
        Me.mailoptionComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.mailoptionComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.mailoptionComboBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.mailoptionComboBox.Items.AddRange(New Object() {"", "BOTH", "ENTRY", "MODIFY", "NEVER"})
        Me.mailoptionComboBox.Location = New System.Drawing.Point(135, 43)
        Me.mailoptionComboBox.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.mailoptionComboBox.Name = "mailoptionComboBox"
        Me.mailoptionComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.mailoptionComboBox.Size = New System.Drawing.Size(288, 24)
        Me.mailoptionComboBox.TabIndex = 103
        Me.ToolTip1.SetToolTip(Me.mailoptionComboBox, "Select mail sending option.")
        '
        'invoicetypeComboBox
        '
        Me.invoicetypeComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.invoicetypeComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.invoicetypeComboBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.invoicetypeComboBox.Location = New System.Drawing.Point(134, 14)
        Me.invoicetypeComboBox.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.invoicetypeComboBox.Name = "invoicetypeComboBox"
        Me.invoicetypeComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.invoicetypeComboBox.Size = New System.Drawing.Size(288, 24)
        Me.invoicetypeComboBox.TabIndex = 102
        Me.ToolTip1.SetToolTip(Me.invoicetypeComboBox, "Select invoice type.")
        '
        'Label68
        '
        Me.Label68.BackColor = System.Drawing.Color.Transparent
        Me.Label68.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label68.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label68.Location = New System.Drawing.Point(430, 46)
        Me.Label68.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label68.Name = "Label68"
        Me.Label68.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label68.Size = New System.Drawing.Size(122, 17)
        Me.Label68.TabIndex = 131
        Me.Label68.Text = "Print Record Name"
        '
        'Label71
        '
        Me.Label71.BackColor = System.Drawing.Color.Transparent
        Me.Label71.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label71.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label71.Location = New System.Drawing.Point(8, 249)
        Me.Label71.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label71.Name = "Label71"
        Me.Label71.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label71.Size = New System.Drawing.Size(113, 17)
        Me.Label71.TabIndex = 119
        Me.Label71.Text = "Footer"
        '
        'Label72
        '
        Me.Label72.BackColor = System.Drawing.Color.Transparent
        Me.Label72.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label72.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label72.Location = New System.Drawing.Point(8, 127)
        Me.Label72.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label72.Name = "Label72"
        Me.Label72.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label72.Size = New System.Drawing.Size(113, 17)
        Me.Label72.TabIndex = 118
        Me.Label72.Text = "Mail"
        '
        'Label73
        '
        Me.Label73.BackColor = System.Drawing.Color.Transparent
        Me.Label73.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label73.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label73.Location = New System.Drawing.Point(8, 75)
        Me.Label73.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label73.Name = "Label73"
        Me.Label73.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label73.Size = New System.Drawing.Size(121, 17)
        Me.Label73.TabIndex = 117
        Me.Label73.Text = "Subject"
        '
        'Label74
        '
        Me.Label74.BackColor = System.Drawing.Color.Transparent
        Me.Label74.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label74.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label74.Location = New System.Drawing.Point(8, 48)
        Me.Label74.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label74.Name = "Label74"
        Me.Label74.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label74.Size = New System.Drawing.Size(128, 17)
        Me.Label74.TabIndex = 116
        Me.Label74.Text = "Mail Sending Option"
        '
        'Label75
        '
        Me.Label75.BackColor = System.Drawing.Color.Transparent
        Me.Label75.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label75.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label75.Location = New System.Drawing.Point(8, 15)
        Me.Label75.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label75.Name = "Label75"
        Me.Label75.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label75.Size = New System.Drawing.Size(113, 17)
        Me.Label75.TabIndex = 115
        Me.Label75.Text = "Invoice Type"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.radnone)
        Me.GroupBox3.Controls.Add(Me.radcsv)
        Me.GroupBox3.Controls.Add(Me.radimspdf)
        Me.GroupBox3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GroupBox3.Location = New System.Drawing.Point(421, 310)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GroupBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox3.Size = New System.Drawing.Size(166, 33)
        Me.GroupBox3.TabIndex = 134
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Attachment Type"
        Me.ToolTip1.SetToolTip(Me.GroupBox3, "Select default file type of attachment to send (generated during report).")
        '
        'radnone
        '
        Me.radnone.BackColor = System.Drawing.Color.Transparent
        Me.radnone.Checked = True
        Me.radnone.Cursor = System.Windows.Forms.Cursors.Default
        Me.radnone.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.radnone.Location = New System.Drawing.Point(6, 12)
        Me.radnone.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.radnone.Name = "radnone"
        Me.radnone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.radnone.Size = New System.Drawing.Size(50, 17)
        Me.radnone.TabIndex = 17
        Me.radnone.TabStop = True
        Me.radnone.Text = "None"
        Me.radnone.UseVisualStyleBackColor = False
        '
        'radcsv
        '
        Me.radcsv.BackColor = System.Drawing.Color.Transparent
        Me.radcsv.Cursor = System.Windows.Forms.Cursors.Default
        Me.radcsv.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.radcsv.Location = New System.Drawing.Point(62, 12)
        Me.radcsv.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.radcsv.Name = "radcsv"
        Me.radcsv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.radcsv.Size = New System.Drawing.Size(47, 17)
        Me.radcsv.TabIndex = 18
        Me.radcsv.Text = "CSV"
        Me.radcsv.UseVisualStyleBackColor = False
        '
        'radimspdf
        '
        Me.radimspdf.BackColor = System.Drawing.Color.Transparent
        Me.radimspdf.Cursor = System.Windows.Forms.Cursors.Default
        Me.radimspdf.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.radimspdf.Location = New System.Drawing.Point(116, 12)
        Me.radimspdf.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.radimspdf.Name = "radimspdf"
        Me.radimspdf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.radimspdf.Size = New System.Drawing.Size(47, 17)
        Me.radimspdf.TabIndex = 19
        Me.radimspdf.Text = "PDF"
        Me.radimspdf.UseVisualStyleBackColor = False
        '
        '_SSTab1_TabPage5
        '
        Me._SSTab1_TabPage5.BackColor = System.Drawing.Color.White
        Me._SSTab1_TabPage5.Controls.Add(Me.GroupBox1)
        Me._SSTab1_TabPage5.Location = New System.Drawing.Point(4, 26)
        Me._SSTab1_TabPage5.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._SSTab1_TabPage5.Name = "_SSTab1_TabPage5"
        Me._SSTab1_TabPage5.Size = New System.Drawing.Size(773, 345)
        Me._SSTab1_TabPage5.TabIndex = 5
        Me._SSTab1_TabPage5.Text = "Report Mail Setting"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox1.Controls.Add(Me.activeCheck3)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.che_InstantMail3)
        Me.GroupBox1.Controls.Add(Me.flp3)
        Me.GroupBox1.Controls.Add(Me.flp4)
        Me.GroupBox1.Controls.Add(Me.footerRichTextBox3)
        Me.GroupBox1.Controls.Add(Me.matterRichTextBox3)
        Me.GroupBox1.Controls.Add(Me.LinkLabel4)
        Me.GroupBox1.Controls.Add(Me.subjectRichTextBox3)
        Me.GroupBox1.Controls.Add(Me.LinkLabel5)
        Me.GroupBox1.Controls.Add(Me.footerCheck3)
        Me.GroupBox1.Controls.Add(Me.RichTextBox1)
        Me.GroupBox1.Controls.Add(Me.RichTextBox2)
        Me.GroupBox1.Controls.Add(Me.RichTextBox3)
        Me.GroupBox1.Controls.Add(Me.invoicetypeComboBox3)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.Label23)
        Me.GroupBox1.Controls.Add(Me.Label25)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox1.Size = New System.Drawing.Size(773, 345)
        Me.GroupBox1.TabIndex = 102
        Me.GroupBox1.TabStop = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button4.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(124, Byte), Integer), CType(CType(4, Byte), Integer))
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.ForeColor = System.Drawing.Color.White
        Me.Button4.Location = New System.Drawing.Point(589, 13)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(177, 25)
        Me.Button4.TabIndex = 135
        Me.Button4.TabStop = False
        Me.Button4.Text = "&Delete Report Type"
        Me.ToolTip1.SetToolTip(Me.Button4, "Press Alt+D or click to delete selected report type.")
        Me.Button4.UseVisualStyleBackColor = False
        '
        'activeCheck3
        '
        Me.activeCheck3.BackColor = System.Drawing.Color.Transparent
        Me.activeCheck3.Cursor = System.Windows.Forms.Cursors.Default
        Me.activeCheck3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.activeCheck3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.activeCheck3.Location = New System.Drawing.Point(359, 306)
        Me.activeCheck3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.activeCheck3.Name = "activeCheck3"
        Me.activeCheck3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.activeCheck3.Size = New System.Drawing.Size(109, 20)
        Me.activeCheck3.TabIndex = 134
        Me.activeCheck3.Text = "Make Default"
        Me.ToolTip1.SetToolTip(Me.activeCheck3, "Select if this will be active setting")
        Me.activeCheck3.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.Radxls)
        Me.GroupBox2.Controls.Add(Me.Radpdf)
        Me.GroupBox2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GroupBox2.Location = New System.Drawing.Point(489, 288)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.GroupBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox2.Size = New System.Drawing.Size(195, 50)
        Me.GroupBox2.TabIndex = 133
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Attachment Type"
        Me.ToolTip1.SetToolTip(Me.GroupBox2, "Select default file type of attachment to send (generated during report).")
        '
        'Radxls
        '
        Me.Radxls.BackColor = System.Drawing.Color.Transparent
        Me.Radxls.Checked = True
        Me.Radxls.Cursor = System.Windows.Forms.Cursors.Default
        Me.Radxls.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Radxls.Location = New System.Drawing.Point(16, 24)
        Me.Radxls.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Radxls.Name = "Radxls"
        Me.Radxls.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Radxls.Size = New System.Drawing.Size(80, 17)
        Me.Radxls.TabIndex = 18
        Me.Radxls.TabStop = True
        Me.Radxls.Text = "XLS"
        Me.Radxls.UseVisualStyleBackColor = False
        '
        'Radpdf
        '
        Me.Radpdf.BackColor = System.Drawing.Color.Transparent
        Me.Radpdf.Cursor = System.Windows.Forms.Cursors.Default
        Me.Radpdf.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Radpdf.Location = New System.Drawing.Point(112, 24)
        Me.Radpdf.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Radpdf.Name = "Radpdf"
        Me.Radpdf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Radpdf.Size = New System.Drawing.Size(65, 17)
        Me.Radpdf.TabIndex = 19
        Me.Radpdf.TabStop = True
        Me.Radpdf.Text = "PDF"
        Me.Radpdf.UseVisualStyleBackColor = False
        '
        'che_InstantMail3
        '
        Me.che_InstantMail3.BackColor = System.Drawing.Color.Transparent
        Me.che_InstantMail3.Cursor = System.Windows.Forms.Cursors.Default
        Me.che_InstantMail3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.che_InstantMail3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.che_InstantMail3.Location = New System.Drawing.Point(247, 306)
        Me.che_InstantMail3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.che_InstantMail3.Name = "che_InstantMail3"
        Me.che_InstantMail3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.che_InstantMail3.Size = New System.Drawing.Size(94, 20)
        Me.che_InstantMail3.TabIndex = 132
        Me.che_InstantMail3.Text = "Instant Mail"
        Me.ToolTip1.SetToolTip(Me.che_InstantMail3, "Select if send mail during bill accept or modify.")
        Me.che_InstantMail3.UseVisualStyleBackColor = False
        '
        'flp3
        '
        Me.flp3.AllowDrop = True
        Me.flp3.BackColor = System.Drawing.Color.White
        Me.flp3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.flp3.CausesValidation = False
        Me.flp3.Controls.Add(Me.DgSelTemplate3)
        Me.flp3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.flp3.Location = New System.Drawing.Point(542, 106)
        Me.flp3.Name = "flp3"
        Me.flp3.Size = New System.Drawing.Size(226, 170)
        Me.flp3.TabIndex = 96
        Me.flp3.Visible = False
        Me.flp3.WrapContents = False
        '
        'DgSelTemplate3
        '
        Me.DgSelTemplate3.AllowDrop = True
        Me.DgSelTemplate3.AllowUserToAddRows = False
        Me.DgSelTemplate3.AllowUserToDeleteRows = False
        Me.DgSelTemplate3.AllowUserToResizeRows = False
        Me.DgSelTemplate3.BackgroundColor = System.Drawing.Color.White
        Me.DgSelTemplate3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DgSelTemplate3.CausesValidation = False
        Me.DgSelTemplate3.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.DgSelTemplate3.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DgSelTemplate3.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.DgSelTemplate3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgSelTemplate3.ColumnHeadersVisible = False
        Me.DgSelTemplate3.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6})
        Me.DgSelTemplate3.Cursor = System.Windows.Forms.Cursors.Hand
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DgSelTemplate3.DefaultCellStyle = DataGridViewCellStyle10
        Me.DgSelTemplate3.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DgSelTemplate3.GridColor = System.Drawing.SystemColors.ControlLight
        Me.DgSelTemplate3.Location = New System.Drawing.Point(3, 3)
        Me.DgSelTemplate3.MultiSelect = False
        Me.DgSelTemplate3.Name = "DgSelTemplate3"
        Me.DgSelTemplate3.RowHeadersVisible = False
        Me.DgSelTemplate3.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DgSelTemplate3.Size = New System.Drawing.Size(235, 165)
        Me.DgSelTemplate3.TabIndex = 0
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "Name"
        Me.DataGridViewTextBoxColumn5.HeaderText = "Template"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.Width = 200
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "Content"
        Me.DataGridViewTextBoxColumn6.HeaderText = "Description"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.Width = 400
        '
        'flp4
        '
        Me.flp4.AllowDrop = True
        Me.flp4.BackColor = System.Drawing.Color.White
        Me.flp4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.flp4.CausesValidation = False
        Me.flp4.Controls.Add(Me.dgSMSTag3)
        Me.flp4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.flp4.Location = New System.Drawing.Point(597, 106)
        Me.flp4.Name = "flp4"
        Me.flp4.Size = New System.Drawing.Size(171, 170)
        Me.flp4.TabIndex = 37
        Me.flp4.Visible = False
        Me.flp4.WrapContents = False
        '
        'dgSMSTag3
        '
        Me.dgSMSTag3.AllowDrop = True
        Me.dgSMSTag3.AllowUserToAddRows = False
        Me.dgSMSTag3.AllowUserToDeleteRows = False
        Me.dgSMSTag3.AllowUserToResizeRows = False
        Me.dgSMSTag3.BackgroundColor = System.Drawing.Color.White
        Me.dgSMSTag3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgSMSTag3.CausesValidation = False
        Me.dgSMSTag3.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.dgSMSTag3.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgSMSTag3.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.dgSMSTag3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgSMSTag3.ColumnHeadersVisible = False
        Me.dgSMSTag3.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn15, Me.DataGridViewTextBoxColumn16})
        Me.dgSMSTag3.Cursor = System.Windows.Forms.Cursors.Hand
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgSMSTag3.DefaultCellStyle = DataGridViewCellStyle12
        Me.dgSMSTag3.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgSMSTag3.GridColor = System.Drawing.SystemColors.ControlLight
        Me.dgSMSTag3.Location = New System.Drawing.Point(3, 3)
        Me.dgSMSTag3.MultiSelect = False
        Me.dgSMSTag3.Name = "dgSMSTag3"
        Me.dgSMSTag3.RowHeadersVisible = False
        Me.dgSMSTag3.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgSMSTag3.Size = New System.Drawing.Size(167, 165)
        Me.dgSMSTag3.TabIndex = 0
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "Shortcode"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.Width = 166
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.HeaderText = "Description"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.Width = 280
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.HeaderText = "Type"
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.Visible = False
        Me.DataGridViewTextBoxColumn15.Width = 5
        '
        'DataGridViewTextBoxColumn16
        '
        Me.DataGridViewTextBoxColumn16.HeaderText = "InvoiceType"
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        Me.DataGridViewTextBoxColumn16.Visible = False
        Me.DataGridViewTextBoxColumn16.Width = 5
        '
        'footerRichTextBox3
        '
        Me.footerRichTextBox3.AcceptsReturn = True
        Me.footerRichTextBox3.BackColor = System.Drawing.SystemColors.Window
        Me.footerRichTextBox3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.footerRichTextBox3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.footerRichTextBox3.Location = New System.Drawing.Point(134, 220)
        Me.footerRichTextBox3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.footerRichTextBox3.MaxLength = 0
        Me.footerRichTextBox3.Multiline = True
        Me.footerRichTextBox3.Name = "footerRichTextBox3"
        Me.footerRichTextBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.footerRichTextBox3.Size = New System.Drawing.Size(634, 67)
        Me.footerRichTextBox3.TabIndex = 107
        Me.ToolTip1.SetToolTip(Me.footerRichTextBox3, "Enter mail footer.")
        '
        'matterRichTextBox3
        '
        Me.matterRichTextBox3.AcceptsReturn = True
        Me.matterRichTextBox3.BackColor = System.Drawing.SystemColors.Window
        Me.matterRichTextBox3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.matterRichTextBox3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.matterRichTextBox3.Location = New System.Drawing.Point(134, 106)
        Me.matterRichTextBox3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.matterRichTextBox3.MaxLength = 0
        Me.matterRichTextBox3.Multiline = True
        Me.matterRichTextBox3.Name = "matterRichTextBox3"
        Me.matterRichTextBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.matterRichTextBox3.Size = New System.Drawing.Size(634, 107)
        Me.matterRichTextBox3.TabIndex = 106
        Me.ToolTip1.SetToolTip(Me.matterRichTextBox3, "Enter mail body.")
        '
        'LinkLabel4
        '
        Me.LinkLabel4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel4.Image = My.Resources.Resources.sms_plus
        Me.LinkLabel4.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LinkLabel4.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LinkLabel4.Location = New System.Drawing.Point(546, 87)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.Size = New System.Drawing.Size(125, 18)
        Me.LinkLabel4.TabIndex = 13
        Me.LinkLabel4.TabStop = True
        Me.LinkLabel4.Text = "Insert Template"
        Me.ToolTip1.SetToolTip(Me.LinkLabel4, "Click to show and hide selection." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press le" & _
        "ft button of mouse and keep hold and" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "drag-drop over the sub" & _
        "ject, mail or footer editor.")
        '
        'subjectRichTextBox3
        '
        Me.subjectRichTextBox3.AcceptsReturn = True
        Me.subjectRichTextBox3.BackColor = System.Drawing.SystemColors.Window
        Me.subjectRichTextBox3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.subjectRichTextBox3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.subjectRichTextBox3.Location = New System.Drawing.Point(134, 47)
        Me.subjectRichTextBox3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.subjectRichTextBox3.MaxLength = 0
        Me.subjectRichTextBox3.Multiline = True
        Me.subjectRichTextBox3.Name = "subjectRichTextBox3"
        Me.subjectRichTextBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.subjectRichTextBox3.Size = New System.Drawing.Size(634, 32)
        Me.subjectRichTextBox3.TabIndex = 105
        Me.ToolTip1.SetToolTip(Me.subjectRichTextBox3, "Enter mail subject.")
        '
        'LinkLabel5
        '
        Me.LinkLabel5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel5.Image = My.Resources.Resources.sms_plus
        Me.LinkLabel5.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LinkLabel5.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.LinkLabel5.Location = New System.Drawing.Point(679, 87)
        Me.LinkLabel5.Name = "LinkLabel5"
        Me.LinkLabel5.Size = New System.Drawing.Size(89, 18)
        Me.LinkLabel5.TabIndex = 14
        Me.LinkLabel5.TabStop = True
        Me.LinkLabel5.Text = "Insert Tag"
        Me.ToolTip1.SetToolTip(Me.LinkLabel5, "Click to show and hide selection." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press le" & _
        "ft button of mouse and keep hold and" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "drag-drop over the sub" & _
        "ject, mail or footer editor.")
        '
        'footerCheck3
        '
        Me.footerCheck3.BackColor = System.Drawing.Color.Transparent
        Me.footerCheck3.Cursor = System.Windows.Forms.Cursors.Default
        Me.footerCheck3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.footerCheck3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.footerCheck3.Location = New System.Drawing.Point(134, 306)
        Me.footerCheck3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.footerCheck3.Name = "footerCheck3"
        Me.footerCheck3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.footerCheck3.Size = New System.Drawing.Size(100, 18)
        Me.footerCheck3.TabIndex = 111
        Me.footerCheck3.Text = "Send Footer"
        Me.ToolTip1.SetToolTip(Me.footerCheck3, "Select if want to send footer in mail.")
        Me.footerCheck3.UseVisualStyleBackColor = False
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Location = New System.Drawing.Point(750, 327)
        Me.RichTextBox1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(21, 25)
        Me.RichTextBox1.TabIndex = 110
        Me.RichTextBox1.Text = ""
        Me.RichTextBox1.Visible = False
        '
        'RichTextBox2
        '
        Me.RichTextBox2.Location = New System.Drawing.Point(728, 330)
        Me.RichTextBox2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.RichTextBox2.Name = "RichTextBox2"
        Me.RichTextBox2.Size = New System.Drawing.Size(18, 28)
        Me.RichTextBox2.TabIndex = 109
        Me.RichTextBox2.Text = ""
        Me.RichTextBox2.Visible = False
        '
        'RichTextBox3
        '
        Me.RichTextBox3.Location = New System.Drawing.Point(672, 330)
        Me.RichTextBox3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.RichTextBox3.Name = "RichTextBox3"
        Me.RichTextBox3.Size = New System.Drawing.Size(15, 22)
        Me.RichTextBox3.TabIndex = 108
        Me.RichTextBox3.Text = ""
        Me.RichTextBox3.Visible = False
        '
        'invoicetypeComboBox3
        '
        Me.invoicetypeComboBox3.BackColor = System.Drawing.SystemColors.Window
        Me.invoicetypeComboBox3.Cursor = System.Windows.Forms.Cursors.Default
        Me.invoicetypeComboBox3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.invoicetypeComboBox3.Location = New System.Drawing.Point(134, 14)
        Me.invoicetypeComboBox3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.invoicetypeComboBox3.Name = "invoicetypeComboBox3"
        Me.invoicetypeComboBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.invoicetypeComboBox3.Size = New System.Drawing.Size(288, 24)
        Me.invoicetypeComboBox3.TabIndex = 102
        Me.ToolTip1.SetToolTip(Me.invoicetypeComboBox3, "Select Report type.")
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(8, 224)
        Me.Label16.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(113, 17)
        Me.Label16.TabIndex = 119
        Me.Label16.Text = "Footer"
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label18.Location = New System.Drawing.Point(8, 102)
        Me.Label18.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(113, 17)
        Me.Label18.TabIndex = 118
        Me.Label18.Text = "Mail"
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label23.Location = New System.Drawing.Point(8, 50)
        Me.Label23.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(121, 17)
        Me.Label23.TabIndex = 117
        Me.Label23.Text = "Subject"
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label25.Location = New System.Drawing.Point(8, 15)
        Me.Label25.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(113, 17)
        Me.Label25.TabIndex = 115
        Me.Label25.Text = "Report Type"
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
        Me.ToolTip1.SetToolTip(Me.btnSetSave, "Press Alt+S or click to save data.")
        Me.btnSetSave.UseVisualStyleBackColor = False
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
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.ColumnHeadersVisible = False
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4})
        Me.DataGridView1.Cursor = System.Windows.Forms.Cursors.Hand
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle14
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
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView3.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.DataGridView3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView3.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn1, Me.Column19, Me.DataGridViewTextBoxColumn9, Me.DataGridViewTextBoxColumn10, Me.DataGridViewComboBoxColumn2})
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView3.DefaultCellStyle = DataGridViewCellStyle16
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
        Me.Panel6.Controls.Add(Me.LabMenuTxt)
        Me.Panel6.Controls.Add(Me.Label2)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(875, 47)
        Me.Panel6.TabIndex = 2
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
        'pnlCompose
        '
        Me.pnlCompose.Controls.Add(Me.Command7)
        Me.pnlCompose.Controls.Add(Me.Text1)
        Me.pnlCompose.Controls.Add(Me.Check1)
        Me.pnlCompose.Controls.Add(Me.Command8)
        Me.pnlCompose.Controls.Add(Me.Text12)
        Me.pnlCompose.Controls.Add(Me.Text4)
        Me.pnlCompose.Controls.Add(Me.Text3)
        Me.pnlCompose.Controls.Add(Me.Text19)
        Me.pnlCompose.Controls.Add(Me.Text5)
        Me.pnlCompose.Controls.Add(Me.Text10)
        Me.pnlCompose.Controls.Add(Me.Text9)
        Me.pnlCompose.Controls.Add(Me.Text6)
        Me.pnlCompose.Controls.Add(Me.Text20)
        Me.pnlCompose.Controls.Add(Me.Label3)
        Me.pnlCompose.Controls.Add(Me.Label4)
        Me.pnlCompose.Controls.Add(Me.Label15)
        Me.pnlCompose.Controls.Add(Me.Label13)
        Me.pnlCompose.Controls.Add(Me.Label5)
        Me.pnlCompose.Controls.Add(Me.Label6)
        Me.pnlCompose.Controls.Add(Me.Label12)
        Me.pnlCompose.Controls.Add(Me.Label7)
        Me.pnlCompose.Location = New System.Drawing.Point(32, 473)
        Me.pnlCompose.Name = "pnlCompose"
        Me.pnlCompose.Size = New System.Drawing.Size(185, 27)
        Me.pnlCompose.TabIndex = 3
        Me.pnlCompose.TabStop = False
        Me.pnlCompose.Visible = False
        '
        'Command7
        '
        Me.Command7.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Command7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command7.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(124, Byte), Integer), CType(CType(4, Byte), Integer))
        Me.Command7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Command7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command7.ForeColor = System.Drawing.Color.White
        Me.Command7.Location = New System.Drawing.Point(612, 319)
        Me.Command7.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Command7.Name = "Command7"
        Me.Command7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command7.Size = New System.Drawing.Size(95, 33)
        Me.Command7.TabIndex = 77
        Me.Command7.Text = "&Send"
        Me.Command7.UseVisualStyleBackColor = False
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.Enabled = False
        Me.Text1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Text1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Text1.Location = New System.Drawing.Point(119, 330)
        Me.Text1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text1.MaxLength = 4
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(57, 22)
        Me.Text1.TabIndex = 82
        '
        'Check1
        '
        Me.Check1.BackColor = System.Drawing.Color.Transparent
        Me.Check1.Checked = True
        Me.Check1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.Enabled = False
        Me.Check1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Check1.Location = New System.Drawing.Point(223, 267)
        Me.Check1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(97, 20)
        Me.Check1.TabIndex = 80
        Me.Check1.Text = " SSL"
        Me.Check1.UseVisualStyleBackColor = False
        '
        'Command8
        '
        Me.Command8.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Command8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command8.Enabled = False
        Me.Command8.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(124, Byte), Integer), CType(CType(4, Byte), Integer))
        Me.Command8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Command8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command8.ForeColor = System.Drawing.Color.White
        Me.Command8.Location = New System.Drawing.Point(399, 87)
        Me.Command8.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Command8.Name = "Command8"
        Me.Command8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command8.Size = New System.Drawing.Size(66, 26)
        Me.Command8.TabIndex = 75
        Me.Command8.Text = "&Browse"
        Me.Command8.UseVisualStyleBackColor = False
        '
        'Text12
        '
        Me.Text12.AcceptsReturn = True
        Me.Text12.BackColor = System.Drawing.SystemColors.Window
        Me.Text12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text12.Enabled = False
        Me.Text12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Text12.Location = New System.Drawing.Point(119, 298)
        Me.Text12.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text12.MaxLength = 255
        Me.Text12.Name = "Text12"
        Me.Text12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text12.Size = New System.Drawing.Size(201, 22)
        Me.Text12.TabIndex = 81
        '
        'Text4
        '
        Me.Text4.AcceptsReturn = True
        Me.Text4.BackColor = System.Drawing.SystemColors.Window
        Me.Text4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text4.Enabled = False
        Me.Text4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Text4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Text4.Location = New System.Drawing.Point(119, 266)
        Me.Text4.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text4.MaxLength = 50
        Me.Text4.Name = "Text4"
        Me.Text4.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.Text4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text4.Size = New System.Drawing.Size(100, 22)
        Me.Text4.TabIndex = 79
        '
        'Text3
        '
        Me.Text3.AcceptsReturn = True
        Me.Text3.BackColor = System.Drawing.SystemColors.Window
        Me.Text3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text3.Enabled = False
        Me.Text3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Text3.Location = New System.Drawing.Point(119, 234)
        Me.Text3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text3.MaxLength = 255
        Me.Text3.Name = "Text3"
        Me.Text3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text3.Size = New System.Drawing.Size(201, 22)
        Me.Text3.TabIndex = 78
        '
        'Text19
        '
        Me.Text19.AcceptsReturn = True
        Me.Text19.BackColor = System.Drawing.SystemColors.Window
        Me.Text19.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text19.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text19.Location = New System.Drawing.Point(719, 61)
        Me.Text19.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text19.MaxLength = 0
        Me.Text19.Name = "Text19"
        Me.Text19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text19.Size = New System.Drawing.Size(21, 22)
        Me.Text19.TabIndex = 84
        Me.Text19.Visible = False
        '
        'Text5
        '
        Me.Text5.AcceptsReturn = True
        Me.Text5.BackColor = System.Drawing.SystemColors.Window
        Me.Text5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text5.Location = New System.Drawing.Point(719, 29)
        Me.Text5.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text5.MaxLength = 0
        Me.Text5.Name = "Text5"
        Me.Text5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text5.Size = New System.Drawing.Size(24, 22)
        Me.Text5.TabIndex = 83
        Me.Text5.Visible = False
        '
        'Text10
        '
        Me.Text10.AcceptsReturn = True
        Me.Text10.BackColor = System.Drawing.SystemColors.Window
        Me.Text10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Text10.Location = New System.Drawing.Point(119, 125)
        Me.Text10.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text10.MaxLength = 0
        Me.Text10.Multiline = True
        Me.Text10.Name = "Text10"
        Me.Text10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text10.Size = New System.Drawing.Size(588, 104)
        Me.Text10.TabIndex = 76
        '
        'Text9
        '
        Me.Text9.AcceptsReturn = True
        Me.Text9.BackColor = System.Drawing.SystemColors.Window
        Me.Text9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Text9.Location = New System.Drawing.Point(119, 90)
        Me.Text9.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text9.MaxLength = 255
        Me.Text9.Name = "Text9"
        Me.Text9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text9.Size = New System.Drawing.Size(273, 22)
        Me.Text9.TabIndex = 74
        '
        'Text6
        '
        Me.Text6.AcceptsReturn = True
        Me.Text6.BackColor = System.Drawing.Color.White
        Me.Text6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Text6.Location = New System.Drawing.Point(119, 26)
        Me.Text6.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text6.MaxLength = 0
        Me.Text6.Name = "Text6"
        Me.Text6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text6.Size = New System.Drawing.Size(588, 22)
        Me.Text6.TabIndex = 72
        '
        'Text20
        '
        Me.Text20.AcceptsReturn = True
        Me.Text20.BackColor = System.Drawing.Color.White
        Me.Text20.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Text20.Location = New System.Drawing.Point(119, 57)
        Me.Text20.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text20.MaxLength = 0
        Me.Text20.Name = "Text20"
        Me.Text20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text20.Size = New System.Drawing.Size(588, 22)
        Me.Text20.TabIndex = 73
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(39, 331)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(73, 18)
        Me.Label3.TabIndex = 92
        Me.Label3.Text = "Port"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(39, 300)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(73, 18)
        Me.Label4.TabIndex = 91
        Me.Label4.Text = "SMTP"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(39, 268)
        Me.Label15.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(73, 18)
        Me.Label15.TabIndex = 90
        Me.Label15.Text = "Password"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(39, 235)
        Me.Label13.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(73, 18)
        Me.Label13.TabIndex = 89
        Me.Label13.Text = "Sender Id"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(39, 29)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(73, 18)
        Me.Label5.TabIndex = 88
        Me.Label5.Text = "Email Id"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(39, 126)
        Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(73, 18)
        Me.Label6.TabIndex = 87
        Me.Label6.Text = "Message"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(39, 60)
        Me.Label12.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(73, 18)
        Me.Label12.TabIndex = 86
        Me.Label12.Text = "Subject"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(38, 93)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(73, 18)
        Me.Label7.TabIndex = 85
        Me.Label7.Text = "Attachment"
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "Mail Setting"
        '
        'lnkCreateDefaultInvoiceType
        '
        Me.lnkCreateDefaultInvoiceType.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkCreateDefaultInvoiceType.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lnkCreateDefaultInvoiceType.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.lnkCreateDefaultInvoiceType.Location = New System.Drawing.Point(424, 14)
        Me.lnkCreateDefaultInvoiceType.Name = "lnkCreateDefaultInvoiceType"
        Me.lnkCreateDefaultInvoiceType.Size = New System.Drawing.Size(212, 18)
        Me.lnkCreateDefaultInvoiceType.TabIndex = 135
        Me.lnkCreateDefaultInvoiceType.TabStop = True
        Me.lnkCreateDefaultInvoiceType.Text = "Create Default Invoice Type"
        Me.ToolTip1.SetToolTip(Me.lnkCreateDefaultInvoiceType, "Click to show and hide selection." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press le" & _
        "ft button of mouse and keep hold and" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "drag-drop over the sub" & _
        "ject, mail or footer editor.")
        '
        'JK_FormEmailSetting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1022, 549)
        Me.Controls.Add(Me.PnlBody)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.TemplateStrip
        Me.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.MaximizeBox = False
        Me.Name = "JK_FormEmailSetting"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.PnlBody.ResumeLayout(False)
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
        Me.SSTab1.ResumeLayout(False)
        Me._SSTab1_TabPage3.ResumeLayout(False)
        Me.Picture5.ResumeLayout(False)
        Me.Frame8.ResumeLayout(False)
        Me.Frame10.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.Frame11.ResumeLayout(False)
        CType(Me.AxLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me._SSTab1_TabPage4.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.flp2.ResumeLayout(False)
        CType(Me.DgSelTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.flp.ResumeLayout(False)
        CType(Me.dgSMSTag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me._SSTab1_TabPage5.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.flp3.ResumeLayout(False)
        CType(Me.DgSelTemplate3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.flp4.ResumeLayout(False)
        CType(Me.dgSMSTag3, System.ComponentModel.ISupportInitialize).EndInit()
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
        Me.pnlCompose.ResumeLayout(False)
        Me.pnlCompose.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
