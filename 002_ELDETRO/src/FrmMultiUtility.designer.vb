Partial Class FrmMultiUtility
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMultiUtility))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblClose = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblForceBackUpPath = New System.Windows.Forms.Label()
        Me.BtnFB = New System.Windows.Forms.Button()
        Me.lblAutoBackUpPath = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnclose = New System.Windows.Forms.Button()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.lblTooltip = New System.Windows.Forms.Label()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.lblLoggedInUser = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel24 = New System.Windows.Forms.Panel()
        Me.PictureBox23 = New System.Windows.Forms.PictureBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Panel23 = New System.Windows.Forms.Panel()
        Me.PictureBox21 = New System.Windows.Forms.PictureBox()
        Me.lblPartyRemoval = New System.Windows.Forms.Label()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.BtnSystDetail = New System.Windows.Forms.Button()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.PictureBox18 = New System.Windows.Forms.PictureBox()
        Me.lbldgclose = New System.Windows.Forms.Label()
        Me.lbldgSysDetail = New System.Windows.Forms.Label()
        Me.dgSytemDetails = New System.Windows.Forms.DataGridView()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.PictureBox19 = New System.Windows.Forms.PictureBox()
        Me.lblStockVerif = New System.Windows.Forms.Label()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.imgCFYear = New System.Windows.Forms.PictureBox()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.lblChngGroup = New System.Windows.Forms.Label()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.lblChangeNo = New System.Windows.Forms.Label()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.PictureBox20 = New System.Windows.Forms.PictureBox()
        Me.lblRefreshDashBoardData = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.PictureBox15 = New System.Windows.Forms.PictureBox()
        Me.lblSlectStmnt = New System.Windows.Forms.Label()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.lblmoreutlity = New System.Windows.Forms.Label()
        Me.imgMoreDM = New System.Windows.Forms.PictureBox()
        Me.PictureBox12 = New System.Windows.Forms.PictureBox()
        Me.lbldatamtns = New System.Windows.Forms.Label()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.lblinvNo = New System.Windows.Forms.Label()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.lblrearrange = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.PictureBox17 = New System.Windows.Forms.PictureBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.PictureBox16 = New System.Windows.Forms.PictureBox()
        Me.lblSystDetail = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.PictureBox14 = New System.Windows.Forms.PictureBox()
        Me.lblcpyAlldAta = New System.Windows.Forms.Label()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.PictureBox13 = New System.Windows.Forms.PictureBox()
        Me.lblclrallData = New System.Windows.Forms.Label()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.imgMoreDR = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Lblrepairdb = New System.Windows.Forms.Label()
        Me.pnlWait = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PictureBox11 = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PictureBox10 = New System.Windows.Forms.PictureBox()
        Me.cmsmultiutilty = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CleanTemporaryTablesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveNullValuesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveSpecialCharectersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MakeSeriesAndInvNoSeparateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearGarbaseTextFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.JanuaryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteProductBatchesWithZeroStockAndNonTransactionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsStockVerif = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveDuplicateBatchesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PMSRetailStocksAndStripTabVerificationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmrClear = New System.Windows.Forms.Timer(Me.components)
        Me.cmsmultiutilityrepair = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsClosing = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmi_UpdateDifferencesIntoCurrentFinancialYear = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdateOpeningsSalesmanBillSeriesGrossFromLastYearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlAutoAdjust = New System.Windows.Forms.Panel()
        Me.PictureBox22 = New System.Windows.Forms.PictureBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel11.SuspendLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel24.SuspendLayout()
        CType(Me.PictureBox23, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel23.SuspendLayout()
        CType(Me.PictureBox21, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel9.SuspendLayout()
        Me.Panel10.SuspendLayout()
        CType(Me.PictureBox18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgSytemDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel21.SuspendLayout()
        CType(Me.PictureBox19, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel20.SuspendLayout()
        CType(Me.imgCFYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel19.SuspendLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel18.SuspendLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel22.SuspendLayout()
        CType(Me.PictureBox20, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel7.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.PictureBox15, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel17.SuspendLayout()
        CType(Me.imgMoreDM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel16.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel13.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel8.SuspendLayout()
        CType(Me.PictureBox17, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        CType(Me.PictureBox16, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        CType(Me.PictureBox14, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel15.SuspendLayout()
        CType(Me.PictureBox13, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel14.SuspendLayout()
        CType(Me.imgMoreDR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlWait.SuspendLayout()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsmultiutilty.SuspendLayout()
        Me.cmsStockVerif.SuspendLayout()
        Me.cmsmultiutilityrepair.SuspendLayout()
        Me.cmsClosing.SuspendLayout()
        Me.pnlAutoAdjust.SuspendLayout()
        CType(Me.PictureBox22, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblClose)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Panel1.Location = New System.Drawing.Point(-4, -4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(662, 43)
        Me.Panel1.TabIndex = 0
        '
        'lblClose
        '
        Me.lblClose.AutoSize = True
        Me.lblClose.BackColor = System.Drawing.Color.Transparent
        Me.lblClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblClose.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClose.ForeColor = System.Drawing.Color.Black
        Me.lblClose.Location = New System.Drawing.Point(575, 10)
        Me.lblClose.Name = "lblClose"
        Me.lblClose.Size = New System.Drawing.Size(23, 22)
        Me.lblClose.TabIndex = 1
        Me.lblClose.Text = "X"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label1.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(53, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(413, 29)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Refresh And Maintain My Database"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Image = Global.ELDETRO.My.Resources.Resources._config
        Me.PictureBox1.Location = New System.Drawing.Point(8, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(44, 30)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Gray
        Me.Label5.ForeColor = System.Drawing.Color.Gray
        Me.Label5.Location = New System.Drawing.Point(-47, 132)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(884, 1)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Label5"
        '
        'lblForceBackUpPath
        '
        Me.lblForceBackUpPath.BackColor = System.Drawing.Color.Transparent
        Me.lblForceBackUpPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblForceBackUpPath.ForeColor = System.Drawing.Color.Gray
        Me.lblForceBackUpPath.Location = New System.Drawing.Point(140, 30)
        Me.lblForceBackUpPath.Name = "lblForceBackUpPath"
        Me.lblForceBackUpPath.Size = New System.Drawing.Size(458, 31)
        Me.lblForceBackUpPath.TabIndex = 13
        Me.lblForceBackUpPath.Text = "."
        Me.lblForceBackUpPath.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtnFB
        '
        Me.BtnFB.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnFB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnFB.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtnFB.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnFB.ForeColor = System.Drawing.Color.Black
        Me.BtnFB.Location = New System.Drawing.Point(9, 98)
        Me.BtnFB.Name = "BtnFB"
        Me.BtnFB.Size = New System.Drawing.Size(127, 29)
        Me.BtnFB.TabIndex = 12
        Me.BtnFB.TabStop = False
        Me.BtnFB.Text = "&Take Backup"
        Me.BtnFB.UseVisualStyleBackColor = False
        '
        'lblAutoBackUpPath
        '
        Me.lblAutoBackUpPath.AutoSize = True
        Me.lblAutoBackUpPath.BackColor = System.Drawing.Color.Transparent
        Me.lblAutoBackUpPath.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAutoBackUpPath.ForeColor = System.Drawing.Color.Black
        Me.lblAutoBackUpPath.Location = New System.Drawing.Point(141, 11)
        Me.lblAutoBackUpPath.Name = "lblAutoBackUpPath"
        Me.lblAutoBackUpPath.Size = New System.Drawing.Size(323, 15)
        Me.lblAutoBackUpPath.TabIndex = 10
        Me.lblAutoBackUpPath.Text = "D:\pmsw\operation\rmd\b_pms1_010619_032115.accdb"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(6, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(103, 18)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Auto Backup"
        '
        'lblMessage
        '
        Me.lblMessage.AutoSize = True
        Me.lblMessage.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.ForeColor = System.Drawing.Color.Blue
        Me.lblMessage.Location = New System.Drawing.Point(7, 8)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(42, 16)
        Me.lblMessage.TabIndex = 17
        Me.lblMessage.Text = "Alert:"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.lblMessage)
        Me.Panel3.Location = New System.Drawing.Point(4, 474)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(497, 34)
        Me.Panel3.TabIndex = 2
        '
        'btnclose
        '
        Me.btnclose.BackColor = System.Drawing.Color.White
        Me.btnclose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnclose.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.btnclose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnclose.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnclose.ForeColor = System.Drawing.Color.Black
        Me.btnclose.Image = Global.ELDETRO.My.Resources.Resources.remove_icon_small
        Me.btnclose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnclose.Location = New System.Drawing.Point(507, 477)
        Me.btnclose.Name = "btnclose"
        Me.btnclose.Size = New System.Drawing.Size(95, 26)
        Me.btnclose.TabIndex = 16
        Me.btnclose.Text = "&Close"
        Me.btnclose.UseVisualStyleBackColor = False
        '
        'Panel12
        '
        Me.Panel12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel12.Controls.Add(Me.lblTooltip)
        Me.Panel12.Controls.Add(Me.btnclose)
        Me.Panel12.Controls.Add(Me.BtnFB)
        Me.Panel12.Controls.Add(Me.Panel11)
        Me.Panel12.Controls.Add(Me.PictureBox9)
        Me.Panel12.Controls.Add(Me.lblLoggedInUser)
        Me.Panel12.Controls.Add(Me.Label8)
        Me.Panel12.Controls.Add(Me.Label6)
        Me.Panel12.Controls.Add(Me.Panel3)
        Me.Panel12.Controls.Add(Me.Panel1)
        Me.Panel12.Controls.Add(Me.Label5)
        Me.Panel12.Controls.Add(Me.Panel2)
        Me.Panel12.Location = New System.Drawing.Point(0, 0)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(613, 549)
        Me.Panel12.TabIndex = 3
        '
        'lblTooltip
        '
        Me.lblTooltip.BackColor = System.Drawing.Color.Transparent
        Me.lblTooltip.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblTooltip.ForeColor = System.Drawing.Color.Black
        Me.lblTooltip.Location = New System.Drawing.Point(6, 513)
        Me.lblTooltip.Name = "lblTooltip"
        Me.lblTooltip.Size = New System.Drawing.Size(588, 27)
        Me.lblTooltip.TabIndex = 17
        Me.lblTooltip.Text = "Alert:"
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.Label2)
        Me.Panel11.Controls.Add(Me.lblAutoBackUpPath)
        Me.Panel11.Controls.Add(Me.lblForceBackUpPath)
        Me.Panel11.Location = New System.Drawing.Point(3, 64)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(603, 65)
        Me.Panel11.TabIndex = 14
        '
        'PictureBox9
        '
        Me.PictureBox9.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox9.Image = Global.ELDETRO.My.Resources.Resources.group
        Me.PictureBox9.Location = New System.Drawing.Point(457, 40)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(21, 19)
        Me.PictureBox9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox9.TabIndex = 1
        Me.PictureBox9.TabStop = False
        '
        'lblLoggedInUser
        '
        Me.lblLoggedInUser.BackColor = System.Drawing.Color.Transparent
        Me.lblLoggedInUser.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoggedInUser.ForeColor = System.Drawing.Color.Gray
        Me.lblLoggedInUser.Location = New System.Drawing.Point(428, 43)
        Me.lblLoggedInUser.Name = "lblLoggedInUser"
        Me.lblLoggedInUser.Size = New System.Drawing.Size(161, 16)
        Me.lblLoggedInUser.TabIndex = 13
        Me.lblLoggedInUser.Text = "User Name"
        Me.lblLoggedInUser.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Gray
        Me.Label8.ForeColor = System.Drawing.Color.Gray
        Me.Label8.Location = New System.Drawing.Point(-116, 60)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(884, 1)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "Label5"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Gray
        Me.Label6.ForeColor = System.Drawing.Color.Gray
        Me.Label6.Location = New System.Drawing.Point(-47, 470)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(833, 1)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Label5"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel2.Controls.Add(Me.pnlAutoAdjust)
        Me.Panel2.Controls.Add(Me.Panel24)
        Me.Panel2.Controls.Add(Me.Panel23)
        Me.Panel2.Controls.Add(Me.Panel9)
        Me.Panel2.Controls.Add(Me.Panel21)
        Me.Panel2.Controls.Add(Me.Panel20)
        Me.Panel2.Controls.Add(Me.Panel19)
        Me.Panel2.Controls.Add(Me.Panel18)
        Me.Panel2.Controls.Add(Me.Panel22)
        Me.Panel2.Controls.Add(Me.Panel7)
        Me.Panel2.Controls.Add(Me.Panel4)
        Me.Panel2.Controls.Add(Me.Panel17)
        Me.Panel2.Controls.Add(Me.Panel16)
        Me.Panel2.Controls.Add(Me.Panel13)
        Me.Panel2.Controls.Add(Me.Panel8)
        Me.Panel2.Controls.Add(Me.Panel6)
        Me.Panel2.Controls.Add(Me.Panel5)
        Me.Panel2.Controls.Add(Me.Panel15)
        Me.Panel2.Controls.Add(Me.Panel14)
        Me.Panel2.Controls.Add(Me.pnlWait)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.PictureBox10)
        Me.Panel2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Panel2.ForeColor = System.Drawing.Color.Black
        Me.Panel2.Location = New System.Drawing.Point(3, 138)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(603, 329)
        Me.Panel2.TabIndex = 1
        '
        'Panel24
        '
        Me.Panel24.BackColor = System.Drawing.Color.White
        Me.Panel24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel24.Controls.Add(Me.PictureBox23)
        Me.Panel24.Controls.Add(Me.Label9)
        Me.Panel24.Location = New System.Drawing.Point(9, 66)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(253, 29)
        Me.Panel24.TabIndex = 81
        '
        'PictureBox23
        '
        Me.PictureBox23.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox23.Image = Global.ELDETRO.My.Resources.Resources._002_01
        Me.PictureBox23.Location = New System.Drawing.Point(1, 1)
        Me.PictureBox23.Name = "PictureBox23"
        Me.PictureBox23.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox23.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox23.TabIndex = 1
        Me.PictureBox23.TabStop = False
        '
        'Label9
        '
        Me.Label9.AccessibleDescription = "Click to Repair and Compact Database."
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(31, 5)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(190, 16)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Tax Account DataBase Repair"
        '
        'Panel23
        '
        Me.Panel23.BackColor = System.Drawing.Color.White
        Me.Panel23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel23.Controls.Add(Me.PictureBox21)
        Me.Panel23.Controls.Add(Me.lblPartyRemoval)
        Me.Panel23.Location = New System.Drawing.Point(277, 262)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(253, 29)
        Me.Panel23.TabIndex = 80
        '
        'PictureBox21
        '
        Me.PictureBox21.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox21.Image = Global.ELDETRO.My.Resources.Resources.group
        Me.PictureBox21.Location = New System.Drawing.Point(1, 0)
        Me.PictureBox21.Name = "PictureBox21"
        Me.PictureBox21.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox21.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox21.TabIndex = 1
        Me.PictureBox21.TabStop = False
        '
        'lblPartyRemoval
        '
        Me.lblPartyRemoval.AccessibleDescription = "It Is Used To Change The Invoice No Of SALE And PURCHASE."
        Me.lblPartyRemoval.AutoSize = True
        Me.lblPartyRemoval.BackColor = System.Drawing.Color.Transparent
        Me.lblPartyRemoval.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPartyRemoval.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPartyRemoval.ForeColor = System.Drawing.Color.Black
        Me.lblPartyRemoval.Location = New System.Drawing.Point(31, 5)
        Me.lblPartyRemoval.Name = "lblPartyRemoval"
        Me.lblPartyRemoval.Size = New System.Drawing.Size(197, 16)
        Me.lblPartyRemoval.TabIndex = 0
        Me.lblPartyRemoval.Text = "Party/Supplier Removal All Rec"
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.White
        Me.Panel9.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Controls.Add(Me.BtnSystDetail)
        Me.Panel9.Controls.Add(Me.Panel10)
        Me.Panel9.Controls.Add(Me.dgSytemDetails)
        Me.Panel9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel9.ForeColor = System.Drawing.Color.Black
        Me.Panel9.Location = New System.Drawing.Point(536, 20)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(343, 256)
        Me.Panel9.TabIndex = 78
        Me.Panel9.Visible = False
        '
        'BtnSystDetail
        '
        Me.BtnSystDetail.BackColor = System.Drawing.Color.White
        Me.BtnSystDetail.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnSystDetail.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.BtnSystDetail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnSystDetail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnSystDetail.ForeColor = System.Drawing.Color.Black
        Me.BtnSystDetail.Image = Global.ELDETRO.My.Resources.Resources.remove_icon_small
        Me.BtnSystDetail.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSystDetail.Location = New System.Drawing.Point(255, 227)
        Me.BtnSystDetail.Name = "BtnSystDetail"
        Me.BtnSystDetail.Size = New System.Drawing.Size(84, 24)
        Me.BtnSystDetail.TabIndex = 82
        Me.BtnSystDetail.Text = "&Close"
        Me.BtnSystDetail.UseVisualStyleBackColor = False
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel10.Controls.Add(Me.PictureBox18)
        Me.Panel10.Controls.Add(Me.lbldgclose)
        Me.Panel10.Controls.Add(Me.lbldgSysDetail)
        Me.Panel10.Location = New System.Drawing.Point(-37, -5)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(413, 27)
        Me.Panel10.TabIndex = 81
        '
        'PictureBox18
        '
        Me.PictureBox18.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox18.Image = Global.ELDETRO.My.Resources.Resources.date_icon
        Me.PictureBox18.Location = New System.Drawing.Point(39, 7)
        Me.PictureBox18.Name = "PictureBox18"
        Me.PictureBox18.Size = New System.Drawing.Size(14, 16)
        Me.PictureBox18.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox18.TabIndex = 81
        Me.PictureBox18.TabStop = False
        '
        'lbldgclose
        '
        Me.lbldgclose.AutoSize = True
        Me.lbldgclose.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbldgclose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbldgclose.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldgclose.ForeColor = System.Drawing.Color.Black
        Me.lbldgclose.Location = New System.Drawing.Point(355, 6)
        Me.lbldgclose.Name = "lbldgclose"
        Me.lbldgclose.Size = New System.Drawing.Size(17, 16)
        Me.lbldgclose.TabIndex = 80
        Me.lbldgclose.Text = "X"
        '
        'lbldgSysDetail
        '
        Me.lbldgSysDetail.AutoSize = True
        Me.lbldgSysDetail.BackColor = System.Drawing.Color.Transparent
        Me.lbldgSysDetail.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbldgSysDetail.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldgSysDetail.ForeColor = System.Drawing.Color.Black
        Me.lbldgSysDetail.Location = New System.Drawing.Point(59, 6)
        Me.lbldgSysDetail.Name = "lbldgSysDetail"
        Me.lbldgSysDetail.Size = New System.Drawing.Size(116, 18)
        Me.lbldgSysDetail.TabIndex = 74
        Me.lbldgSysDetail.Text = "System Details "
        '
        'dgSytemDetails
        '
        Me.dgSytemDetails.AllowUserToAddRows = False
        Me.dgSytemDetails.BackgroundColor = System.Drawing.Color.White
        Me.dgSytemDetails.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgSytemDetails.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.dgSytemDetails.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgSytemDetails.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgSytemDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgSytemDetails.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgSytemDetails.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgSytemDetails.GridColor = System.Drawing.Color.Silver
        Me.dgSytemDetails.Location = New System.Drawing.Point(4, 26)
        Me.dgSytemDetails.Name = "dgSytemDetails"
        Me.dgSytemDetails.RowHeadersVisible = False
        Me.dgSytemDetails.Size = New System.Drawing.Size(331, 203)
        Me.dgSytemDetails.TabIndex = 79
        '
        'Panel21
        '
        Me.Panel21.BackColor = System.Drawing.Color.White
        Me.Panel21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel21.Controls.Add(Me.PictureBox19)
        Me.Panel21.Controls.Add(Me.lblStockVerif)
        Me.Panel21.Location = New System.Drawing.Point(277, 134)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(253, 29)
        Me.Panel21.TabIndex = 79
        '
        'PictureBox19
        '
        Me.PictureBox19.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox19.Image = Global.ELDETRO.My.Resources.Resources.IconChart
        Me.PictureBox19.Location = New System.Drawing.Point(1, 0)
        Me.PictureBox19.Name = "PictureBox19"
        Me.PictureBox19.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox19.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox19.TabIndex = 3
        Me.PictureBox19.TabStop = False
        '
        'lblStockVerif
        '
        Me.lblStockVerif.AccessibleDescription = "It Is Use For Verify Stock,Single Or Godwon Wise."
        Me.lblStockVerif.AutoSize = True
        Me.lblStockVerif.BackColor = System.Drawing.Color.Transparent
        Me.lblStockVerif.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblStockVerif.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStockVerif.ForeColor = System.Drawing.Color.Black
        Me.lblStockVerif.Location = New System.Drawing.Point(33, 6)
        Me.lblStockVerif.Name = "lblStockVerif"
        Me.lblStockVerif.Size = New System.Drawing.Size(111, 16)
        Me.lblStockVerif.TabIndex = 0
        Me.lblStockVerif.Text = "Stock Verification"
        '
        'Panel20
        '
        Me.Panel20.BackColor = System.Drawing.Color.White
        Me.Panel20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel20.Controls.Add(Me.imgCFYear)
        Me.Panel20.Controls.Add(Me.PictureBox8)
        Me.Panel20.Controls.Add(Me.Label11)
        Me.Panel20.Location = New System.Drawing.Point(277, 166)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(253, 29)
        Me.Panel20.TabIndex = 77
        '
        'imgCFYear
        '
        Me.imgCFYear.BackColor = System.Drawing.Color.Transparent
        Me.imgCFYear.Image = Global.ELDETRO.My.Resources.Resources.EMIPART
        Me.imgCFYear.Location = New System.Drawing.Point(224, 1)
        Me.imgCFYear.Name = "imgCFYear"
        Me.imgCFYear.Size = New System.Drawing.Size(24, 24)
        Me.imgCFYear.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgCFYear.TabIndex = 2
        Me.imgCFYear.TabStop = False
        '
        'PictureBox8
        '
        Me.PictureBox8.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox8.Image = Global.ELDETRO.My.Resources.Resources.chart_pie
        Me.PictureBox8.Location = New System.Drawing.Point(-1, -1)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(28, 25)
        Me.PictureBox8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox8.TabIndex = 1
        Me.PictureBox8.TabStop = False
        '
        'Label11
        '
        Me.Label11.AccessibleDescription = "It Will Help To Close Current Financial Year To New One. It Is Fully Automated C" &
    "losing System."
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(31, 6)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(132, 16)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Close Financial Year" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Panel19
        '
        Me.Panel19.BackColor = System.Drawing.Color.White
        Me.Panel19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel19.Controls.Add(Me.PictureBox7)
        Me.Panel19.Controls.Add(Me.lblChngGroup)
        Me.Panel19.Location = New System.Drawing.Point(277, 198)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(253, 29)
        Me.Panel19.TabIndex = 76
        '
        'PictureBox7
        '
        Me.PictureBox7.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox7.Image = Global.ELDETRO.My.Resources.Resources.group
        Me.PictureBox7.Location = New System.Drawing.Point(1, 0)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox7.TabIndex = 1
        Me.PictureBox7.TabStop = False
        '
        'lblChngGroup
        '
        Me.lblChngGroup.AccessibleDescription = "It Is Used To Change Company Wise Group Name Of Any Products."
        Me.lblChngGroup.AutoSize = True
        Me.lblChngGroup.BackColor = System.Drawing.Color.Transparent
        Me.lblChngGroup.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblChngGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChngGroup.ForeColor = System.Drawing.Color.Black
        Me.lblChngGroup.Location = New System.Drawing.Point(31, 5)
        Me.lblChngGroup.Name = "lblChngGroup"
        Me.lblChngGroup.Size = New System.Drawing.Size(95, 16)
        Me.lblChngGroup.TabIndex = 0
        Me.lblChngGroup.Text = "Change Group" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Panel18
        '
        Me.Panel18.BackColor = System.Drawing.Color.White
        Me.Panel18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel18.Controls.Add(Me.PictureBox6)
        Me.Panel18.Controls.Add(Me.lblChangeNo)
        Me.Panel18.Location = New System.Drawing.Point(277, 230)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(253, 29)
        Me.Panel18.TabIndex = 75
        '
        'PictureBox6
        '
        Me.PictureBox6.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox6.Image = Global.ELDETRO.My.Resources.Resources.edit
        Me.PictureBox6.Location = New System.Drawing.Point(1, 0)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox6.TabIndex = 1
        Me.PictureBox6.TabStop = False
        '
        'lblChangeNo
        '
        Me.lblChangeNo.AccessibleDescription = "It Is Used To Change The Invoice No Of SALE And PURCHASE."
        Me.lblChangeNo.AutoSize = True
        Me.lblChangeNo.BackColor = System.Drawing.Color.Transparent
        Me.lblChangeNo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblChangeNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChangeNo.ForeColor = System.Drawing.Color.Black
        Me.lblChangeNo.Location = New System.Drawing.Point(31, 5)
        Me.lblChangeNo.Name = "lblChangeNo"
        Me.lblChangeNo.Size = New System.Drawing.Size(125, 16)
        Me.lblChangeNo.TabIndex = 0
        Me.lblChangeNo.Text = "Change Invoice No."
        '
        'Panel22
        '
        Me.Panel22.BackColor = System.Drawing.Color.White
        Me.Panel22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel22.Controls.Add(Me.PictureBox20)
        Me.Panel22.Controls.Add(Me.lblRefreshDashBoardData)
        Me.Panel22.Location = New System.Drawing.Point(8, 295)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(253, 29)
        Me.Panel22.TabIndex = 74
        '
        'PictureBox20
        '
        Me.PictureBox20.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox20.Image = Global.ELDETRO.My.Resources.Resources.sms_history
        Me.PictureBox20.Location = New System.Drawing.Point(2, 3)
        Me.PictureBox20.Name = "PictureBox20"
        Me.PictureBox20.Size = New System.Drawing.Size(20, 21)
        Me.PictureBox20.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox20.TabIndex = 2
        Me.PictureBox20.TabStop = False
        '
        'lblRefreshDashBoardData
        '
        Me.lblRefreshDashBoardData.AccessibleDescription = "Refresh DashBoard, Graph And All Usefull Information."
        Me.lblRefreshDashBoardData.AutoSize = True
        Me.lblRefreshDashBoardData.BackColor = System.Drawing.Color.Transparent
        Me.lblRefreshDashBoardData.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblRefreshDashBoardData.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRefreshDashBoardData.ForeColor = System.Drawing.Color.Black
        Me.lblRefreshDashBoardData.Location = New System.Drawing.Point(31, 6)
        Me.lblRefreshDashBoardData.Name = "lblRefreshDashBoardData"
        Me.lblRefreshDashBoardData.Size = New System.Drawing.Size(159, 16)
        Me.lblRefreshDashBoardData.TabIndex = 0
        Me.lblRefreshDashBoardData.Text = "Refresh DashBoard Data"
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.White
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.PictureBox4)
        Me.Panel7.Controls.Add(Me.Label7)
        Me.Panel7.Location = New System.Drawing.Point(9, 263)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(253, 29)
        Me.Panel7.TabIndex = 74
        '
        'PictureBox4
        '
        Me.PictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox4.Image = Global.ELDETRO.My.Resources.Resources.rupees
        Me.PictureBox4.Location = New System.Drawing.Point(2, 3)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(20, 21)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox4.TabIndex = 2
        Me.PictureBox4.TabStop = False
        '
        'Label7
        '
        Me.Label7.AccessibleDescription = "It Is Used To Change Rate Of Products."
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(31, 6)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(131, 16)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Change Master Rate" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.White
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.PictureBox15)
        Me.Panel4.Controls.Add(Me.lblSlectStmnt)
        Me.Panel4.Location = New System.Drawing.Point(277, 101)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(253, 29)
        Me.Panel4.TabIndex = 73
        '
        'PictureBox15
        '
        Me.PictureBox15.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox15.Image = Global.ELDETRO.My.Resources.Resources.sqlImg
        Me.PictureBox15.Location = New System.Drawing.Point(1, 0)
        Me.PictureBox15.Name = "PictureBox15"
        Me.PictureBox15.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox15.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox15.TabIndex = 3
        Me.PictureBox15.TabStop = False
        '
        'lblSlectStmnt
        '
        Me.lblSlectStmnt.AccessibleDescription = "Click To Open Some Default SQL Query To Be Executed."
        Me.lblSlectStmnt.AutoSize = True
        Me.lblSlectStmnt.BackColor = System.Drawing.Color.Transparent
        Me.lblSlectStmnt.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSlectStmnt.Enabled = False
        Me.lblSlectStmnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSlectStmnt.ForeColor = System.Drawing.Color.Black
        Me.lblSlectStmnt.Location = New System.Drawing.Point(33, 6)
        Me.lblSlectStmnt.Name = "lblSlectStmnt"
        Me.lblSlectStmnt.Size = New System.Drawing.Size(89, 16)
        Me.lblSlectStmnt.TabIndex = 0
        Me.lblSlectStmnt.Text = "SQL Executer"
        '
        'Panel17
        '
        Me.Panel17.BackColor = System.Drawing.Color.White
        Me.Panel17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel17.Controls.Add(Me.lblmoreutlity)
        Me.Panel17.Controls.Add(Me.imgMoreDM)
        Me.Panel17.Controls.Add(Me.PictureBox12)
        Me.Panel17.Controls.Add(Me.lbldatamtns)
        Me.Panel17.Location = New System.Drawing.Point(8, 101)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(253, 29)
        Me.Panel17.TabIndex = 72
        '
        'lblmoreutlity
        '
        Me.lblmoreutlity.AutoSize = True
        Me.lblmoreutlity.BackColor = System.Drawing.Color.Transparent
        Me.lblmoreutlity.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblmoreutlity.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmoreutlity.ForeColor = System.Drawing.Color.Navy
        Me.lblmoreutlity.Location = New System.Drawing.Point(170, 6)
        Me.lblmoreutlity.Name = "lblmoreutlity"
        Me.lblmoreutlity.Size = New System.Drawing.Size(48, 16)
        Me.lblmoreutlity.TabIndex = 3
        Me.lblmoreutlity.Text = "more..."
        Me.lblmoreutlity.Visible = False
        '
        'imgMoreDM
        '
        Me.imgMoreDM.BackColor = System.Drawing.Color.Transparent
        Me.imgMoreDM.Image = Global.ELDETRO.My.Resources.Resources.EMIPART
        Me.imgMoreDM.Location = New System.Drawing.Point(224, 1)
        Me.imgMoreDM.Name = "imgMoreDM"
        Me.imgMoreDM.Size = New System.Drawing.Size(24, 24)
        Me.imgMoreDM.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgMoreDM.TabIndex = 1
        Me.imgMoreDM.TabStop = False
        '
        'PictureBox12
        '
        Me.PictureBox12.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox12.Image = Global.ELDETRO.My.Resources.Resources.icon18_wrench_allbkg
        Me.PictureBox12.Location = New System.Drawing.Point(1, 0)
        Me.PictureBox12.Name = "PictureBox12"
        Me.PictureBox12.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox12.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox12.TabIndex = 1
        Me.PictureBox12.TabStop = False
        '
        'lbldatamtns
        '
        Me.lbldatamtns.AccessibleDescription = "It Will perform various Oprations (Clear Temp Table,Remove special charcter etc)"
        Me.lbldatamtns.AutoSize = True
        Me.lbldatamtns.BackColor = System.Drawing.Color.Transparent
        Me.lbldatamtns.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbldatamtns.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldatamtns.ForeColor = System.Drawing.Color.Black
        Me.lbldatamtns.Location = New System.Drawing.Point(33, 5)
        Me.lbldatamtns.Name = "lbldatamtns"
        Me.lbldatamtns.Size = New System.Drawing.Size(117, 16)
        Me.lbldatamtns.TabIndex = 0
        Me.lbldatamtns.Text = "Data Maintenance"
        '
        'Panel16
        '
        Me.Panel16.BackColor = System.Drawing.Color.White
        Me.Panel16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel16.Controls.Add(Me.PictureBox5)
        Me.Panel16.Controls.Add(Me.lblinvNo)
        Me.Panel16.Location = New System.Drawing.Point(277, 68)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(253, 29)
        Me.Panel16.TabIndex = 71
        '
        'PictureBox5
        '
        Me.PictureBox5.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox5.Image = Global.ELDETRO.My.Resources.Resources.img2
        Me.PictureBox5.Location = New System.Drawing.Point(1, 4)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox5.TabIndex = 1
        Me.PictureBox5.TabStop = False
        '
        'lblinvNo
        '
        Me.lblinvNo.AccessibleDescription = "It Is Used Rearrange For All Types Of Invoices For Smooth And Fast Working."
        Me.lblinvNo.AutoSize = True
        Me.lblinvNo.BackColor = System.Drawing.Color.Transparent
        Me.lblinvNo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblinvNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblinvNo.ForeColor = System.Drawing.Color.Black
        Me.lblinvNo.Location = New System.Drawing.Point(33, 5)
        Me.lblinvNo.Name = "lblinvNo"
        Me.lblinvNo.Size = New System.Drawing.Size(206, 16)
        Me.lblinvNo.TabIndex = 0
        Me.lblinvNo.Text = "Clean And Reset Invoice Number"
        '
        'Panel13
        '
        Me.Panel13.BackColor = System.Drawing.Color.White
        Me.Panel13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel13.Controls.Add(Me.lblrearrange)
        Me.Panel13.Controls.Add(Me.PictureBox3)
        Me.Panel13.Location = New System.Drawing.Point(277, 34)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(253, 29)
        Me.Panel13.TabIndex = 70
        '
        'lblrearrange
        '
        Me.lblrearrange.AccessibleDescription = "It Will Refresh/Re-Arrange The Database And Will Make Free Of Garbage Values."
        Me.lblrearrange.AutoSize = True
        Me.lblrearrange.BackColor = System.Drawing.Color.Transparent
        Me.lblrearrange.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblrearrange.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblrearrange.ForeColor = System.Drawing.Color.Black
        Me.lblrearrange.Location = New System.Drawing.Point(33, 5)
        Me.lblrearrange.Name = "lblrearrange"
        Me.lblrearrange.Size = New System.Drawing.Size(119, 16)
        Me.lblrearrange.TabIndex = 3
        Me.lblrearrange.Text = "Refresh DataBase"
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Image = Global.ELDETRO.My.Resources.Resources._localdb
        Me.PictureBox3.Location = New System.Drawing.Point(-3, 1)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(32, 24)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox3.TabIndex = 1
        Me.PictureBox3.TabStop = False
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.White
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.PictureBox17)
        Me.Panel8.Controls.Add(Me.Label29)
        Me.Panel8.Location = New System.Drawing.Point(9, 231)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(253, 29)
        Me.Panel8.TabIndex = 34
        '
        'PictureBox17
        '
        Me.PictureBox17.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox17.Image = Global.ELDETRO.My.Resources.Resources.txtFile
        Me.PictureBox17.Location = New System.Drawing.Point(1, 5)
        Me.PictureBox17.Name = "PictureBox17"
        Me.PictureBox17.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox17.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox17.TabIndex = 1
        Me.PictureBox17.TabStop = False
        '
        'Label29
        '
        Me.Label29.AccessibleDescription = "It Is Used To Change The Tax Plan Of Product According To Company."
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Black
        Me.Label29.Location = New System.Drawing.Point(31, 5)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(111, 16)
        Me.Label29.TabIndex = 0
        Me.Label29.Text = "Change Tax Plan" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.White
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.PictureBox16)
        Me.Panel6.Controls.Add(Me.lblSystDetail)
        Me.Panel6.Location = New System.Drawing.Point(8, 199)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(253, 29)
        Me.Panel6.TabIndex = 33
        '
        'PictureBox16
        '
        Me.PictureBox16.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox16.Image = Global.ELDETRO.My.Resources.Resources.date_icon
        Me.PictureBox16.Location = New System.Drawing.Point(1, 5)
        Me.PictureBox16.Name = "PictureBox16"
        Me.PictureBox16.Size = New System.Drawing.Size(14, 16)
        Me.PictureBox16.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox16.TabIndex = 1
        Me.PictureBox16.TabStop = False
        '
        'lblSystDetail
        '
        Me.lblSystDetail.AccessibleDescription = "It Will Show The System Details Like OS  Version, OS Plateform etc."
        Me.lblSystDetail.AutoSize = True
        Me.lblSystDetail.BackColor = System.Drawing.Color.Transparent
        Me.lblSystDetail.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSystDetail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSystDetail.ForeColor = System.Drawing.Color.Black
        Me.lblSystDetail.Location = New System.Drawing.Point(31, 5)
        Me.lblSystDetail.Name = "lblSystDetail"
        Me.lblSystDetail.Size = New System.Drawing.Size(98, 16)
        Me.lblSystDetail.TabIndex = 0
        Me.lblSystDetail.Text = "System Details" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.White
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.PictureBox14)
        Me.Panel5.Controls.Add(Me.lblcpyAlldAta)
        Me.Panel5.Location = New System.Drawing.Point(8, 167)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(253, 29)
        Me.Panel5.TabIndex = 32
        '
        'PictureBox14
        '
        Me.PictureBox14.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox14.Image = Global.ELDETRO.My.Resources.Resources.save
        Me.PictureBox14.Location = New System.Drawing.Point(1, 0)
        Me.PictureBox14.Name = "PictureBox14"
        Me.PictureBox14.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox14.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox14.TabIndex = 1
        Me.PictureBox14.TabStop = False
        '
        'lblcpyAlldAta
        '
        Me.lblcpyAlldAta.AccessibleDescription = "Use To Perform To Copied All Database That Means All Entery We Can Take As A Back" &
    "up."
        Me.lblcpyAlldAta.AutoSize = True
        Me.lblcpyAlldAta.BackColor = System.Drawing.Color.Transparent
        Me.lblcpyAlldAta.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblcpyAlldAta.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcpyAlldAta.ForeColor = System.Drawing.Color.Black
        Me.lblcpyAlldAta.Location = New System.Drawing.Point(31, 5)
        Me.lblcpyAlldAta.Name = "lblcpyAlldAta"
        Me.lblcpyAlldAta.Size = New System.Drawing.Size(90, 16)
        Me.lblcpyAlldAta.TabIndex = 0
        Me.lblcpyAlldAta.Text = "Copy All Data"
        '
        'Panel15
        '
        Me.Panel15.BackColor = System.Drawing.Color.White
        Me.Panel15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel15.Controls.Add(Me.PictureBox13)
        Me.Panel15.Controls.Add(Me.lblclrallData)
        Me.Panel15.Location = New System.Drawing.Point(8, 134)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(253, 29)
        Me.Panel15.TabIndex = 31
        '
        'PictureBox13
        '
        Me.PictureBox13.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox13.Image = Global.ELDETRO.My.Resources.Resources.delAll
        Me.PictureBox13.Location = New System.Drawing.Point(1, -1)
        Me.PictureBox13.Name = "PictureBox13"
        Me.PictureBox13.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox13.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox13.TabIndex = 1
        Me.PictureBox13.TabStop = False
        '
        'lblclrallData
        '
        Me.lblclrallData.AccessibleDescription = "It Is Used Delete Records from DataBase, Except Default."
        Me.lblclrallData.AutoSize = True
        Me.lblclrallData.BackColor = System.Drawing.Color.Transparent
        Me.lblclrallData.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblclrallData.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblclrallData.ForeColor = System.Drawing.Color.Black
        Me.lblclrallData.Location = New System.Drawing.Point(31, 5)
        Me.lblclrallData.Name = "lblclrallData"
        Me.lblclrallData.Size = New System.Drawing.Size(72, 16)
        Me.lblclrallData.TabIndex = 0
        Me.lblclrallData.Text = "Clear Data"
        '
        'Panel14
        '
        Me.Panel14.BackColor = System.Drawing.Color.White
        Me.Panel14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel14.Controls.Add(Me.imgMoreDR)
        Me.Panel14.Controls.Add(Me.PictureBox2)
        Me.Panel14.Controls.Add(Me.Lblrepairdb)
        Me.Panel14.Location = New System.Drawing.Point(8, 34)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(253, 29)
        Me.Panel14.TabIndex = 30
        '
        'imgMoreDR
        '
        Me.imgMoreDR.BackColor = System.Drawing.Color.Transparent
        Me.imgMoreDR.Image = Global.ELDETRO.My.Resources.Resources.EMIPART
        Me.imgMoreDR.Location = New System.Drawing.Point(224, 1)
        Me.imgMoreDR.Name = "imgMoreDR"
        Me.imgMoreDR.Size = New System.Drawing.Size(24, 24)
        Me.imgMoreDR.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgMoreDR.TabIndex = 2
        Me.imgMoreDR.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Image = Global.ELDETRO.My.Resources.Resources._002_01
        Me.PictureBox2.Location = New System.Drawing.Point(1, 1)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 1
        Me.PictureBox2.TabStop = False
        '
        'Lblrepairdb
        '
        Me.Lblrepairdb.AccessibleDescription = "Click to Repair and Compact Database."
        Me.Lblrepairdb.AutoSize = True
        Me.Lblrepairdb.BackColor = System.Drawing.Color.Transparent
        Me.Lblrepairdb.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Lblrepairdb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lblrepairdb.ForeColor = System.Drawing.Color.Black
        Me.Lblrepairdb.Location = New System.Drawing.Point(31, 5)
        Me.Lblrepairdb.Name = "Lblrepairdb"
        Me.Lblrepairdb.Size = New System.Drawing.Size(113, 16)
        Me.Lblrepairdb.TabIndex = 0
        Me.Lblrepairdb.Text = "DataBase Repair"
        '
        'pnlWait
        '
        Me.pnlWait.BackColor = System.Drawing.Color.Yellow
        Me.pnlWait.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlWait.Controls.Add(Me.Label4)
        Me.pnlWait.Controls.Add(Me.PictureBox11)
        Me.pnlWait.Location = New System.Drawing.Point(511, 249)
        Me.pnlWait.Name = "pnlWait"
        Me.pnlWait.Size = New System.Drawing.Size(267, 37)
        Me.pnlWait.TabIndex = 23
        Me.pnlWait.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(79, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(108, 19)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Please Wait..."
        '
        'PictureBox11
        '
        Me.PictureBox11.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox11.Image = Global.ELDETRO.My.Resources.Resources.load
        Me.PictureBox11.Location = New System.Drawing.Point(13, 5)
        Me.PictureBox11.Name = "PictureBox11"
        Me.PictureBox11.Size = New System.Drawing.Size(28, 25)
        Me.PictureBox11.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox11.TabIndex = 1
        Me.PictureBox11.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(35, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(103, 18)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "More Utilities"
        '
        'PictureBox10
        '
        Me.PictureBox10.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox10.Image = Global.ELDETRO.My.Resources.Resources.EMIPART
        Me.PictureBox10.Location = New System.Drawing.Point(4, 3)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(28, 25)
        Me.PictureBox10.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox10.TabIndex = 1
        Me.PictureBox10.TabStop = False
        '
        'cmsmultiutilty
        '
        Me.cmsmultiutilty.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CleanTemporaryTablesToolStripMenuItem, Me.RemoveNullValuesToolStripMenuItem, Me.RemoveSpecialCharectersToolStripMenuItem, Me.MakeSeriesAndInvNoSeparateToolStripMenuItem, Me.ClearGarbaseTextFilesToolStripMenuItem, Me.ToolStripMenuItem4, Me.DeleteProductBatchesWithZeroStockAndNonTransactionToolStripMenuItem})
        Me.cmsmultiutilty.Name = "ContextMenuStrip1"
        Me.cmsmultiutilty.Size = New System.Drawing.Size(398, 158)
        '
        'CleanTemporaryTablesToolStripMenuItem
        '
        Me.CleanTemporaryTablesToolStripMenuItem.AccessibleDescription = "It is use to clear the garbage value from tables"
        Me.CleanTemporaryTablesToolStripMenuItem.Image = Global.ELDETRO.My.Resources.Resources.delete
        Me.CleanTemporaryTablesToolStripMenuItem.Name = "CleanTemporaryTablesToolStripMenuItem"
        Me.CleanTemporaryTablesToolStripMenuItem.Size = New System.Drawing.Size(397, 22)
        Me.CleanTemporaryTablesToolStripMenuItem.Text = "Clean Temporary Tables"
        '
        'RemoveNullValuesToolStripMenuItem
        '
        Me.RemoveNullValuesToolStripMenuItem.AccessibleDescription = "it is use to remove the null values from the tables"
        Me.RemoveNullValuesToolStripMenuItem.Image = Global.ELDETRO.My.Resources.Resources.remove
        Me.RemoveNullValuesToolStripMenuItem.Name = "RemoveNullValuesToolStripMenuItem"
        Me.RemoveNullValuesToolStripMenuItem.Size = New System.Drawing.Size(397, 22)
        Me.RemoveNullValuesToolStripMenuItem.Text = "Remove Null Values"
        '
        'RemoveSpecialCharectersToolStripMenuItem
        '
        Me.RemoveSpecialCharectersToolStripMenuItem.AccessibleDescription = "It is use to remove special charcter e.g(* , ."""";)"
        Me.RemoveSpecialCharectersToolStripMenuItem.Image = Global.ELDETRO.My.Resources.Resources.DelRed
        Me.RemoveSpecialCharectersToolStripMenuItem.Name = "RemoveSpecialCharectersToolStripMenuItem"
        Me.RemoveSpecialCharectersToolStripMenuItem.Size = New System.Drawing.Size(397, 22)
        Me.RemoveSpecialCharectersToolStripMenuItem.Text = "Remove Special Characters"
        '
        'MakeSeriesAndInvNoSeparateToolStripMenuItem
        '
        Me.MakeSeriesAndInvNoSeparateToolStripMenuItem.AccessibleDescription = "It is use for Seperate invoice  no generations."
        Me.MakeSeriesAndInvNoSeparateToolStripMenuItem.Image = Global.ELDETRO.My.Resources.Resources.img2
        Me.MakeSeriesAndInvNoSeparateToolStripMenuItem.Name = "MakeSeriesAndInvNoSeparateToolStripMenuItem"
        Me.MakeSeriesAndInvNoSeparateToolStripMenuItem.Size = New System.Drawing.Size(397, 22)
        Me.MakeSeriesAndInvNoSeparateToolStripMenuItem.Text = "Make Series And Inv No Separate"
        '
        'ClearGarbaseTextFilesToolStripMenuItem
        '
        Me.ClearGarbaseTextFilesToolStripMenuItem.Image = Global.ELDETRO.My.Resources.Resources.remove_icon_small
        Me.ClearGarbaseTextFilesToolStripMenuItem.Name = "ClearGarbaseTextFilesToolStripMenuItem"
        Me.ClearGarbaseTextFilesToolStripMenuItem.Size = New System.Drawing.Size(397, 22)
        Me.ClearGarbaseTextFilesToolStripMenuItem.Text = "Clear Garbage Text Files"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AllToolStripMenuItem, Me.ToolStripSeparator1, Me.JanuaryToolStripMenuItem})
        Me.ToolStripMenuItem4.Image = Global.ELDETRO.My.Resources.Resources.edit
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(397, 22)
        Me.ToolStripMenuItem4.Text = "Tax Account Prepairation"
        '
        'AllToolStripMenuItem
        '
        Me.AllToolStripMenuItem.Name = "AllToolStripMenuItem"
        Me.AllToolStripMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.AllToolStripMenuItem.Text = "All"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(123, 6)
        '
        'JanuaryToolStripMenuItem
        '
        Me.JanuaryToolStripMenuItem.Name = "JanuaryToolStripMenuItem"
        Me.JanuaryToolStripMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.JanuaryToolStripMenuItem.Text = "Date Wise"
        '
        'DeleteProductBatchesWithZeroStockAndNonTransactionToolStripMenuItem
        '
        Me.DeleteProductBatchesWithZeroStockAndNonTransactionToolStripMenuItem.Image = Global.ELDETRO.My.Resources.Resources.delete
        Me.DeleteProductBatchesWithZeroStockAndNonTransactionToolStripMenuItem.Name = "DeleteProductBatchesWithZeroStockAndNonTransactionToolStripMenuItem"
        Me.DeleteProductBatchesWithZeroStockAndNonTransactionToolStripMenuItem.Size = New System.Drawing.Size(397, 22)
        Me.DeleteProductBatchesWithZeroStockAndNonTransactionToolStripMenuItem.Text = "Delete Product Batches With Zero Stock and Non-Transaction"
        '
        'cmsStockVerif
        '
        Me.cmsStockVerif.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.RemoveDuplicateBatchesToolStripMenuItem, Me.PMSRetailStocksAndStripTabVerificationToolStripMenuItem})
        Me.cmsStockVerif.Name = "cmsStockVerif"
        Me.cmsStockVerif.Size = New System.Drawing.Size(318, 114)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Image = Global.ELDETRO.My.Resources.Resources._1466426924_empty_delete_remove_shopping_cart
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(317, 22)
        Me.ToolStripMenuItem1.Text = "Verification of Stock"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Image = Global.ELDETRO.My.Resources.Resources.switch
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(317, 22)
        Me.ToolStripMenuItem2.Text = "Single Stock Verification"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Image = Global.ELDETRO.My.Resources.Resources.sum
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(317, 22)
        Me.ToolStripMenuItem3.Text = "Godown Stock Verification"
        '
        'RemoveDuplicateBatchesToolStripMenuItem
        '
        Me.RemoveDuplicateBatchesToolStripMenuItem.Image = Global.ELDETRO.My.Resources.Resources.delete
        Me.RemoveDuplicateBatchesToolStripMenuItem.Name = "RemoveDuplicateBatchesToolStripMenuItem"
        Me.RemoveDuplicateBatchesToolStripMenuItem.Size = New System.Drawing.Size(317, 22)
        Me.RemoveDuplicateBatchesToolStripMenuItem.Text = "Remove Duplicate Batches"
        '
        'PMSRetailStocksAndStripTabVerificationToolStripMenuItem
        '
        Me.PMSRetailStocksAndStripTabVerificationToolStripMenuItem.Image = Global.ELDETRO.My.Resources.Resources.sms_minus
        Me.PMSRetailStocksAndStripTabVerificationToolStripMenuItem.Name = "PMSRetailStocksAndStripTabVerificationToolStripMenuItem"
        Me.PMSRetailStocksAndStripTabVerificationToolStripMenuItem.Size = New System.Drawing.Size(317, 22)
        Me.PMSRetailStocksAndStripTabVerificationToolStripMenuItem.Text = "Multi Unit -> Stocks And Strip-Tab Verification"
        '
        'tmrClear
        '
        Me.tmrClear.Interval = 10000
        '
        'cmsmultiutilityrepair
        '
        Me.cmsmultiutilityrepair.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem5})
        Me.cmsmultiutilityrepair.Name = "ContextMenuStrip1"
        Me.cmsmultiutilityrepair.Size = New System.Drawing.Size(176, 26)
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Image = Global.ELDETRO.My.Resources.Resources._remotedb
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(175, 22)
        Me.ToolStripMenuItem5.Text = "Tax Account Repair"
        '
        'cmsClosing
        '
        Me.cmsClosing.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmi_UpdateDifferencesIntoCurrentFinancialYear, Me.UpdateOpeningsSalesmanBillSeriesGrossFromLastYearToolStripMenuItem})
        Me.cmsClosing.Name = "cmsClosing"
        Me.cmsClosing.Size = New System.Drawing.Size(388, 48)
        '
        'tsmi_UpdateDifferencesIntoCurrentFinancialYear
        '
        Me.tsmi_UpdateDifferencesIntoCurrentFinancialYear.Image = Global.ELDETRO.My.Resources.Resources.icon_img_down
        Me.tsmi_UpdateDifferencesIntoCurrentFinancialYear.Name = "tsmi_UpdateDifferencesIntoCurrentFinancialYear"
        Me.tsmi_UpdateDifferencesIntoCurrentFinancialYear.Size = New System.Drawing.Size(387, 22)
        Me.tsmi_UpdateDifferencesIntoCurrentFinancialYear.Text = "Update Current Financial Year Data From Last Year"
        '
        'UpdateOpeningsSalesmanBillSeriesGrossFromLastYearToolStripMenuItem
        '
        Me.UpdateOpeningsSalesmanBillSeriesGrossFromLastYearToolStripMenuItem.Name = "UpdateOpeningsSalesmanBillSeriesGrossFromLastYearToolStripMenuItem"
        Me.UpdateOpeningsSalesmanBillSeriesGrossFromLastYearToolStripMenuItem.Size = New System.Drawing.Size(387, 22)
        Me.UpdateOpeningsSalesmanBillSeriesGrossFromLastYearToolStripMenuItem.Text = "Update Opening's Salesman/BillSeries/Gross From Last Year"
        '
        'pnlAutoAdjust
        '
        Me.pnlAutoAdjust.BackColor = System.Drawing.Color.White
        Me.pnlAutoAdjust.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAutoAdjust.Controls.Add(Me.PictureBox22)
        Me.pnlAutoAdjust.Controls.Add(Me.Label10)
        Me.pnlAutoAdjust.Location = New System.Drawing.Point(277, 293)
        Me.pnlAutoAdjust.Name = "pnlAutoAdjust"
        Me.pnlAutoAdjust.Size = New System.Drawing.Size(253, 29)
        Me.pnlAutoAdjust.TabIndex = 82
        '
        'PictureBox22
        '
        Me.PictureBox22.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox22.Image = Global.ELDETRO.My.Resources.Resources.IconChart
        Me.PictureBox22.Location = New System.Drawing.Point(1, 0)
        Me.PictureBox22.Name = "PictureBox22"
        Me.PictureBox22.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox22.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox22.TabIndex = 3
        Me.PictureBox22.TabStop = False
        '
        'Label10
        '
        Me.Label10.AccessibleDescription = "It Is Use For Verify Stock,Single Or Godwon Wise."
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(33, 6)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(75, 16)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Auto Adjust"
        '
        'FrmMultiUtility
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Linen
        Me.ClientSize = New System.Drawing.Size(613, 549)
        Me.Controls.Add(Me.Panel12)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = "FrmMultiUtility"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Refresh And Maintain My DataBase"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel24.ResumeLayout(False)
        Me.Panel24.PerformLayout()
        CType(Me.PictureBox23, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel23.ResumeLayout(False)
        Me.Panel23.PerformLayout()
        CType(Me.PictureBox21, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel9.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        CType(Me.PictureBox18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgSytemDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel21.ResumeLayout(False)
        Me.Panel21.PerformLayout()
        CType(Me.PictureBox19, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel20.ResumeLayout(False)
        Me.Panel20.PerformLayout()
        CType(Me.imgCFYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel19.ResumeLayout(False)
        Me.Panel19.PerformLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel18.ResumeLayout(False)
        Me.Panel18.PerformLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel22.ResumeLayout(False)
        Me.Panel22.PerformLayout()
        CType(Me.PictureBox20, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.PictureBox15, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel17.ResumeLayout(False)
        Me.Panel17.PerformLayout()
        CType(Me.imgMoreDM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel16.ResumeLayout(False)
        Me.Panel16.PerformLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        CType(Me.PictureBox17, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        CType(Me.PictureBox16, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.PictureBox14, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel15.ResumeLayout(False)
        Me.Panel15.PerformLayout()
        CType(Me.PictureBox13, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        CType(Me.imgMoreDR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlWait.ResumeLayout(False)
        Me.pnlWait.PerformLayout()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsmultiutilty.ResumeLayout(False)
        Me.cmsStockVerif.ResumeLayout(False)
        Me.cmsmultiutilityrepair.ResumeLayout(False)
        Me.cmsClosing.ResumeLayout(False)
        Me.pnlAutoAdjust.ResumeLayout(False)
        Me.pnlAutoAdjust.PerformLayout()
        CType(Me.PictureBox22, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
