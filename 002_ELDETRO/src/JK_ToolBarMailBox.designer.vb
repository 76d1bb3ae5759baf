<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JK_ToolBarMailBox
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblTotalFiles = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtto = New System.Windows.Forms.TextBox()
        Me.txtbcc = New System.Windows.Forms.TextBox()
        Me.txtcc = New System.Windows.Forms.TextBox()
        Me.btnsend = New System.Windows.Forms.Button()
        Me.txtcemsetting = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.btnsave = New System.Windows.Forms.Button()
        Me.btnclose = New System.Windows.Forms.Button()
        Me.txtcpmailid = New System.Windows.Forms.TextBox()
        Me.txtcpname = New System.Windows.Forms.TextBox()
        Me.txtcpmobile = New System.Windows.Forms.TextBox()
        Me.txtcpcity = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.btnto = New System.Windows.Forms.Button()
        Me.btncc = New System.Windows.Forms.Button()
        Me.btnbcc = New System.Windows.Forms.Button()
        Me.PanBody = New System.Windows.Forms.Panel()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tspInterNet = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtPcodeBCC = New System.Windows.Forms.TextBox()
        Me.txtPcodeCC = New System.Windows.Forms.TextBox()
        Me.txtPcode = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtcemsettingNo = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.txtfooter = New System.Windows.Forms.TextBox()
        Me.chefooter = New System.Windows.Forms.CheckBox()
        Me.txtcemail = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtsubject = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.PnlContactList = New System.Windows.Forms.Panel()
        Me.txtsno = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.JK_FormSkin1 = New ELDETRO.JK_FormSkin()
        Me.PanBody.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlContactList.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTotalFiles
        '
        Me.lblTotalFiles.AutoSize = True
        Me.lblTotalFiles.BackColor = System.Drawing.Color.White
        Me.lblTotalFiles.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalFiles.Location = New System.Drawing.Point(14, 410)
        Me.lblTotalFiles.Name = "lblTotalFiles"
        Me.lblTotalFiles.Size = New System.Drawing.Size(0, 13)
        Me.lblTotalFiles.TabIndex = 12
        '
        'ToolTip1
        '
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "Compose"
        '
        'txtto
        '
        Me.txtto.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtto.Location = New System.Drawing.Point(52, 25)
        Me.txtto.Multiline = True
        Me.txtto.Name = "txtto"
        Me.txtto.Size = New System.Drawing.Size(422, 66)
        Me.txtto.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtto, "Press F2  Or Double Click To Open List Of Mail ID.")
        '
        'txtbcc
        '
        Me.txtbcc.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtbcc.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtbcc.Location = New System.Drawing.Point(52, 128)
        Me.txtbcc.Name = "txtbcc"
        Me.txtbcc.Size = New System.Drawing.Size(422, 25)
        Me.txtbcc.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.txtbcc, "Press F2  Or Double Click To Open List Of Mail ID.")
        '
        'txtcc
        '
        Me.txtcc.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcc.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtcc.Location = New System.Drawing.Point(52, 97)
        Me.txtcc.Name = "txtcc"
        Me.txtcc.Size = New System.Drawing.Size(422, 25)
        Me.txtcc.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtcc, "Press F2  Or Double Click To Open List Of Mail ID.")
        '
        'btnsend
        '
        Me.btnsend.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnsend.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(124, Byte), Integer), CType(CType(4, Byte), Integer))
        Me.btnsend.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnsend.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnsend.ForeColor = System.Drawing.Color.White
        Me.btnsend.Location = New System.Drawing.Point(379, 254)
        Me.btnsend.Name = "btnsend"
        Me.btnsend.Size = New System.Drawing.Size(95, 27)
        Me.btnsend.TabIndex = 176
        Me.btnsend.Text = "&Send"
        Me.ToolTip1.SetToolTip(Me.btnsend, "Click To Send Mail.")
        Me.btnsend.UseVisualStyleBackColor = False
        '
        'txtcemsetting
        '
        Me.txtcemsetting.BackColor = System.Drawing.SystemColors.Info
        Me.txtcemsetting.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcemsetting.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtcemsetting.Location = New System.Drawing.Point(107, 18)
        Me.txtcemsetting.Name = "txtcemsetting"
        Me.txtcemsetting.Size = New System.Drawing.Size(367, 25)
        Me.txtcemsetting.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.txtcemsetting, "Press Enter Or Double Click To Select Mail Setting.")
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label11.Font = New System.Drawing.Font("Wingdings 2", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label11.Location = New System.Drawing.Point(475, 26)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(19, 21)
        Me.Label11.TabIndex = 16
        Me.Label11.Text = "Ê"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.Label11, "Add Mail In Contact List.")
        '
        'btnsave
        '
        Me.btnsave.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnsave.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(124, Byte), Integer), CType(CType(4, Byte), Integer))
        Me.btnsave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnsave.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnsave.ForeColor = System.Drawing.Color.White
        Me.btnsave.Location = New System.Drawing.Point(297, 219)
        Me.btnsave.Name = "btnsave"
        Me.btnsave.Size = New System.Drawing.Size(95, 27)
        Me.btnsave.TabIndex = 4
        Me.btnsave.Text = "&Accept"
        Me.ToolTip1.SetToolTip(Me.btnsave, "Save Contact Person.")
        Me.btnsave.UseVisualStyleBackColor = False
        '
        'btnclose
        '
        Me.btnclose.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnclose.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(124, Byte), Integer), CType(CType(4, Byte), Integer))
        Me.btnclose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnclose.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnclose.ForeColor = System.Drawing.Color.White
        Me.btnclose.Location = New System.Drawing.Point(402, 219)
        Me.btnclose.Name = "btnclose"
        Me.btnclose.Size = New System.Drawing.Size(54, 27)
        Me.btnclose.TabIndex = 5
        Me.btnclose.Text = "&Close"
        Me.ToolTip1.SetToolTip(Me.btnclose, "Close This Window.")
        Me.btnclose.UseVisualStyleBackColor = False
        '
        'txtcpmailid
        '
        Me.txtcpmailid.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcpmailid.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtcpmailid.Location = New System.Drawing.Point(100, 68)
        Me.txtcpmailid.MaxLength = 50
        Me.txtcpmailid.Name = "txtcpmailid"
        Me.txtcpmailid.Size = New System.Drawing.Size(356, 25)
        Me.txtcpmailid.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtcpmailid, "Press F2 To Show List Of Contact Person." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press Insert Key To Add New" &
        " Contact Person.")
        '
        'txtcpname
        '
        Me.txtcpname.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtcpname.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcpname.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtcpname.Location = New System.Drawing.Point(100, 106)
        Me.txtcpname.MaxLength = 60
        Me.txtcpname.Name = "txtcpname"
        Me.txtcpname.Size = New System.Drawing.Size(356, 25)
        Me.txtcpname.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtcpname, "Enter Name.")
        '
        'txtcpmobile
        '
        Me.txtcpmobile.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcpmobile.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtcpmobile.Location = New System.Drawing.Point(100, 144)
        Me.txtcpmobile.MaxLength = 15
        Me.txtcpmobile.Name = "txtcpmobile"
        Me.txtcpmobile.Size = New System.Drawing.Size(356, 25)
        Me.txtcpmobile.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtcpmobile, "Enter Mobile no.")
        '
        'txtcpcity
        '
        Me.txtcpcity.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtcpcity.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcpcity.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtcpcity.Location = New System.Drawing.Point(100, 182)
        Me.txtcpcity.MaxLength = 20
        Me.txtcpcity.Name = "txtcpcity"
        Me.txtcpcity.Size = New System.Drawing.Size(356, 25)
        Me.txtcpcity.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtcpcity, "Enter City.")
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(35, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.Label16.Font = New System.Drawing.Font("Bookman Old Style", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Transparent
        Me.Label16.Location = New System.Drawing.Point(497, 6)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(26, 24)
        Me.Label16.TabIndex = 15
        Me.Label16.Text = "X"
        Me.ToolTip1.SetToolTip(Me.Label16, "Click To Close The Window.")
        '
        'btnto
        '
        Me.btnto.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnto.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(124, Byte), Integer), CType(CType(4, Byte), Integer))
        Me.btnto.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnto.Font = New System.Drawing.Font("Wingdings 3", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnto.ForeColor = System.Drawing.Color.White
        Me.btnto.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnto.Location = New System.Drawing.Point(475, 49)
        Me.btnto.Name = "btnto"
        Me.btnto.Size = New System.Drawing.Size(19, 42)
        Me.btnto.TabIndex = 177
        Me.btnto.TabStop = False
        Me.btnto.Text = "q"
        Me.ToolTip1.SetToolTip(Me.btnto, "Click To Open List Of Mail ID.")
        Me.btnto.UseVisualStyleBackColor = False
        '
        'btncc
        '
        Me.btncc.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btncc.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(124, Byte), Integer), CType(CType(4, Byte), Integer))
        Me.btncc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btncc.Font = New System.Drawing.Font("Wingdings 3", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btncc.ForeColor = System.Drawing.Color.Transparent
        Me.btncc.Location = New System.Drawing.Point(475, 97)
        Me.btncc.Name = "btncc"
        Me.btncc.Size = New System.Drawing.Size(19, 25)
        Me.btncc.TabIndex = 178
        Me.btncc.TabStop = False
        Me.btncc.Text = "q"
        Me.ToolTip1.SetToolTip(Me.btncc, "Click To Open List Of Mail ID.")
        Me.btncc.UseVisualStyleBackColor = False
        '
        'btnbcc
        '
        Me.btnbcc.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnbcc.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(124, Byte), Integer), CType(CType(4, Byte), Integer))
        Me.btnbcc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnbcc.Font = New System.Drawing.Font("Wingdings 3", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnbcc.ForeColor = System.Drawing.Color.White
        Me.btnbcc.Location = New System.Drawing.Point(475, 128)
        Me.btnbcc.Name = "btnbcc"
        Me.btnbcc.Size = New System.Drawing.Size(19, 25)
        Me.btnbcc.TabIndex = 179
        Me.btnbcc.TabStop = False
        Me.btnbcc.Text = "q"
        Me.ToolTip1.SetToolTip(Me.btnbcc, "Click To Open List Of Mail ID.")
        Me.btnbcc.UseVisualStyleBackColor = False
        '
        'PanBody
        '
        Me.PanBody.BackColor = System.Drawing.Color.White
        Me.PanBody.Controls.Add(Me.StatusStrip)
        Me.PanBody.Controls.Add(Me.GroupBox1)
        Me.PanBody.Controls.Add(Me.GroupBox2)
        Me.PanBody.Location = New System.Drawing.Point(8, 35)
        Me.PanBody.Name = "PanBody"
        Me.PanBody.Size = New System.Drawing.Size(518, 460)
        Me.PanBody.TabIndex = 13
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel, Me.ToolStripStatusLabel1, Me.tspInterNet, Me.ToolStripStatusLabel5, Me.tProgressBar1})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 438)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.ShowItemToolTips = True
        Me.StatusStrip.Size = New System.Drawing.Size(518, 22)
        Me.StatusStrip.TabIndex = 15
        Me.StatusStrip.Text = "StatusStrip"
        '
        'ToolStripStatusLabel
        '
        Me.ToolStripStatusLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripStatusLabel.Image = My.Resources.Resources.favicon1
        Me.ToolStripStatusLabel.Name = "ToolStripStatusLabel"
        Me.ToolStripStatusLabel.Size = New System.Drawing.Size(231, 17)
        Me.ToolStripStatusLabel.Text = "Bluefield Systems Co"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(10, 17)
        Me.ToolStripStatusLabel1.Text = "|"
        '
        'tspInterNet
        '
        Me.tspInterNet.ForeColor = System.Drawing.Color.Red
        Me.tspInterNet.Image = My.Resources.Resources.inetno
        Me.tspInterNet.Name = "tspInterNet"
        Me.tspInterNet.Size = New System.Drawing.Size(138, 17)
        Me.tspInterNet.Text = "Internet disconnected"
        Me.tspInterNet.ToolTipText = "Internet is required for PMS Cloud System."
        '
        'ToolStripStatusLabel5
        '
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Size = New System.Drawing.Size(10, 17)
        Me.ToolStripStatusLabel5.Text = "|"
        '
        'tProgressBar1
        '
        Me.tProgressBar1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tProgressBar1.Name = "tProgressBar1"
        Me.tProgressBar1.Size = New System.Drawing.Size(100, 16)
        Me.tProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnbcc)
        Me.GroupBox1.Controls.Add(Me.btncc)
        Me.GroupBox1.Controls.Add(Me.btnto)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.txtPcodeBCC)
        Me.GroupBox1.Controls.Add(Me.txtPcodeCC)
        Me.GroupBox1.Controls.Add(Me.txtPcode)
        Me.GroupBox1.Controls.Add(Me.txtto)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtbcc)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtcc)
        Me.GroupBox1.Location = New System.Drawing.Point(3, -5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(511, 161)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        '
        'txtPcodeBCC
        '
        Me.txtPcodeBCC.Location = New System.Drawing.Point(448, 127)
        Me.txtPcodeBCC.Name = "txtPcodeBCC"
        Me.txtPcodeBCC.Size = New System.Drawing.Size(22, 20)
        Me.txtPcodeBCC.TabIndex = 8
        Me.txtPcodeBCC.TabStop = False
        Me.txtPcodeBCC.Visible = False
        '
        'txtPcodeCC
        '
        Me.txtPcodeCC.Location = New System.Drawing.Point(447, 97)
        Me.txtPcodeCC.Name = "txtPcodeCC"
        Me.txtPcodeCC.Size = New System.Drawing.Size(22, 20)
        Me.txtPcodeCC.TabIndex = 7
        Me.txtPcodeCC.TabStop = False
        Me.txtPcodeCC.Visible = False
        '
        'txtPcode
        '
        Me.txtPcode.Location = New System.Drawing.Point(447, 66)
        Me.txtPcode.Name = "txtPcode"
        Me.txtPcode.Size = New System.Drawing.Size(22, 20)
        Me.txtPcode.TabIndex = 6
        Me.txtPcode.TabStop = False
        Me.txtPcode.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(12, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(22, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "To"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(12, 97)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(22, 18)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Cc"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(12, 127)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(28, 18)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Bcc"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.txtcemsettingNo)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.PictureBox1)
        Me.GroupBox2.Controls.Add(Me.txtfooter)
        Me.GroupBox2.Controls.Add(Me.chefooter)
        Me.GroupBox2.Controls.Add(Me.btnsend)
        Me.GroupBox2.Controls.Add(Me.txtcemail)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txtcemsetting)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.txtsubject)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 151)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(511, 287)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(12, 269)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(149, 13)
        Me.Label10.TabIndex = 185
        Me.Label10.Text = "Please Wait File Uploading....."
        Me.Label10.Visible = False
        '
        'txtcemsettingNo
        '
        Me.txtcemsettingNo.Location = New System.Drawing.Point(480, 19)
        Me.txtcemsettingNo.Name = "txtcemsettingNo"
        Me.txtcemsettingNo.Size = New System.Drawing.Size(19, 20)
        Me.txtcemsettingNo.TabIndex = 184
        Me.txtcemsettingNo.TabStop = False
        Me.txtcemsettingNo.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label9.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label9.Image = My.Resources.Resources.excelExport
        Me.Label9.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label9.Location = New System.Drawing.Point(161, 96)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(86, 18)
        Me.Label9.TabIndex = 183
        Me.Label9.Text = "      Book1.Xls"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.add
        Me.PictureBox1.Location = New System.Drawing.Point(142, 98)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox1.TabIndex = 182
        Me.PictureBox1.TabStop = False
        '
        'txtfooter
        '
        Me.txtfooter.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtfooter.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtfooter.Location = New System.Drawing.Point(52, 203)
        Me.txtfooter.Multiline = True
        Me.txtfooter.Name = "txtfooter"
        Me.txtfooter.Size = New System.Drawing.Size(422, 36)
        Me.txtfooter.TabIndex = 12
        '
        'chefooter
        '
        Me.chefooter.AutoSize = True
        Me.chefooter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chefooter.Font = New System.Drawing.Font("Calibri", 11.25!)
        Me.chefooter.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chefooter.Location = New System.Drawing.Point(52, 242)
        Me.chefooter.Name = "chefooter"
        Me.chefooter.Size = New System.Drawing.Size(99, 22)
        Me.chefooter.TabIndex = 13
        Me.chefooter.Text = "Send Footer"
        Me.chefooter.UseVisualStyleBackColor = True
        '
        'txtcemail
        '
        Me.txtcemail.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcemail.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtcemail.Location = New System.Drawing.Point(52, 118)
        Me.txtcemail.Multiline = True
        Me.txtcemail.Name = "txtcemail"
        Me.txtcemail.Size = New System.Drawing.Size(422, 66)
        Me.txtcemail.TabIndex = 11
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(12, 97)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 18)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Mail Content"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(12, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(92, 18)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Select Setting"
        '
        'txtsubject
        '
        Me.txtsubject.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsubject.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtsubject.Location = New System.Drawing.Point(70, 54)
        Me.txtsubject.Multiline = True
        Me.txtsubject.Name = "txtsubject"
        Me.txtsubject.Size = New System.Drawing.Size(404, 32)
        Me.txtsubject.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(12, 57)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 18)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Subject"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(12, 186)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 18)
        Me.Label8.TabIndex = 186
        Me.Label8.Text = "Footer"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label7.Font = New System.Drawing.Font("Wingdings", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.GhostWhite
        Me.Label7.Image = My.Resources.Resources.mailPng
        Me.Label7.Location = New System.Drawing.Point(7, 6)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(34, 24)
        Me.Label7.TabIndex = 0
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PnlContactList
        '
        Me.PnlContactList.Controls.Add(Me.txtsno)
        Me.PnlContactList.Controls.Add(Me.Label17)
        Me.PnlContactList.Controls.Add(Me.Label15)
        Me.PnlContactList.Controls.Add(Me.txtcpcity)
        Me.PnlContactList.Controls.Add(Me.Label14)
        Me.PnlContactList.Controls.Add(Me.txtcpmobile)
        Me.PnlContactList.Controls.Add(Me.Label13)
        Me.PnlContactList.Controls.Add(Me.txtcpname)
        Me.PnlContactList.Controls.Add(Me.Label12)
        Me.PnlContactList.Controls.Add(Me.txtcpmailid)
        Me.PnlContactList.Controls.Add(Me.btnclose)
        Me.PnlContactList.Controls.Add(Me.btnsave)
        Me.PnlContactList.Enabled = False
        Me.PnlContactList.Location = New System.Drawing.Point(486, 41)
        Me.PnlContactList.Name = "PnlContactList"
        Me.PnlContactList.Size = New System.Drawing.Size(31, 12)
        Me.PnlContactList.TabIndex = 16
        Me.PnlContactList.Visible = False
        '
        'txtsno
        '
        Me.txtsno.Location = New System.Drawing.Point(100, 33)
        Me.txtsno.Name = "txtsno"
        Me.txtsno.Size = New System.Drawing.Size(53, 20)
        Me.txtsno.TabIndex = 187
        Me.txtsno.TabStop = False
        Me.txtsno.Visible = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label17.Location = New System.Drawing.Point(4, 4)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(192, 16)
        Me.Label17.TabIndex = 186
        Me.Label17.Text = "Add Contact Person Information"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(13, 185)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(32, 18)
        Me.Label15.TabIndex = 185
        Me.Label15.Text = "City"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(13, 147)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(73, 18)
        Me.Label14.TabIndex = 183
        Me.Label14.Text = "Mobile No"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(13, 109)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(45, 18)
        Me.Label13.TabIndex = 181
        Me.Label13.Text = "Name"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(13, 71)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(57, 18)
        Me.Label12.TabIndex = 179
        Me.Label12.Text = "Email Id"
        '
        'JK_FormSkin1
        '
        Me.JK_FormSkin1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.JK_FormSkin1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.JK_FormSkin1.Location = New System.Drawing.Point(0, 0)
        Me.JK_FormSkin1.Name = "JK_FormSkin1"
        Me.JK_FormSkin1.Size = New System.Drawing.Size(533, 505)
        Me.JK_FormSkin1.TabIndex = 0
        '
        'JK_ToolBarMailBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(533, 505)
        Me.Controls.Add(Me.PnlContactList)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.PanBody)
        Me.Controls.Add(Me.lblTotalFiles)
        Me.Controls.Add(Me.JK_FormSkin1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "JK_ToolBarMailBox"
        Me.Text = " Compose Mail"
        Me.TransparencyKey = System.Drawing.Color.Transparent
        Me.PanBody.ResumeLayout(False)
        Me.PanBody.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlContactList.ResumeLayout(False)
        Me.PnlContactList.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private components As System.ComponentModel.IContainer
End Class
