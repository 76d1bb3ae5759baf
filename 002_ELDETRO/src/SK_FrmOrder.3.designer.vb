Partial Class SK_FrmOrder
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SK_FrmOrder))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MaskEdBox5 = New System.Windows.Forms.MaskedTextBox()
        Me.MaskEdBox6 = New System.Windows.Forms.MaskedTextBox()
        Me._lblPrdNameaa_3 = New System.Windows.Forms.Label()
        Me._lblPrdName_2 = New System.Windows.Forms.Label()
        Me.Text16 = New System.Windows.Forms.TextBox()
        Me.MaskEdBox1 = New System.Windows.Forms.MaskedTextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtOtherAdj = New System.Windows.Forms.TextBox()
        Me.txtGross = New System.Windows.Forms.TextBox()
        Me.txtPrdDis = New System.Windows.Forms.TextBox()
        Me.txtProdTAx = New System.Windows.Forms.TextBox()
        Me.txtGrossAmt = New System.Windows.Forms.TextBox()
        Me.Text18 = New System.Windows.Forms.TextBox()
        Me.MaskEdBox7 = New System.Windows.Forms.MaskedTextBox()
        Me.Check11 = New System.Windows.Forms.CheckBox()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Command6 = New System.Windows.Forms.Button()
        Me.Command7 = New System.Windows.Forms.Button()
        Me.Command8 = New System.Windows.Forms.Button()
        Me.Option5 = New System.Windows.Forms.RadioButton()
        Me.Option4 = New System.Windows.Forms.RadioButton()
        Me.Option6 = New System.Windows.Forms.RadioButton()
        Me.Option7 = New System.Windows.Forms.RadioButton()
        Me.Option8 = New System.Windows.Forms.RadioButton()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.Text7 = New System.Windows.Forms.TextBox()
        Me.txtLrNo = New System.Windows.Forms.TextBox()
        Me.txtThrough = New System.Windows.Forms.TextBox()
        Me.txtHeader = New System.Windows.Forms.TextBox()
        Me.txtFooter = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.MaskEdBox4 = New System.Windows.Forms.MaskedTextBox()
        Me.MaskEdBox3 = New System.Windows.Forms.MaskedTextBox()
        Me.MaskEdBox2 = New System.Windows.Forms.MaskedTextBox()
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.List1 = New System.Windows.Forms.ListBox()
        Me.Command9 = New System.Windows.Forms.Button()
        Me.Check6 = New System.Windows.Forms.CheckBox()
        Me.Text14 = New System.Windows.Forms.TextBox()
        Me.Check8 = New System.Windows.Forms.CheckBox()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.maskEdLoadFrom = New System.Windows.Forms.MaskedTextBox()
        Me.maskEdLoadTo = New System.Windows.Forms.MaskedTextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.rbLoadSheetBySalesMan = New System.Windows.Forms.RadioButton()
        Me.rbLoadSheetAll = New System.Windows.Forms.RadioButton()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Command14 = New System.Windows.Forms.Button()
        Me.txtSalesPer = New System.Windows.Forms.TextBox()
        Me.txtSPNo = New System.Windows.Forms.TextBox()
        Me.Check3 = New System.Windows.Forms.CheckBox()
        Me.Check4 = New System.Windows.Forms.CheckBox()
        Me.Check5 = New System.Windows.Forms.CheckBox()
        Me.rbPurNetRate = New System.Windows.Forms.RadioButton()
        Me.ListOrderLevel = New System.Windows.Forms.ListBox()
        Me.TextOrderLevel = New System.Windows.Forms.TextBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Text15 = New System.Windows.Forms.TextBox()
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.txtQty = New System.Windows.Forms.TextBox()
        Me.chkPrdFilter = New System.Windows.Forms.CheckBox()
        Me.asFrameF2 = New System.Windows.Forms.Panel()
        Me.asGridQtyF2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.lblLogo = New System.Windows.Forms.Label()
        Me.Shape2 = New System.Windows.Forms.Label()
        Me.framePrvOrd = New System.Windows.Forms.Panel()
        Me.Command10 = New System.Windows.Forms.Button()
        Me.MSHPrevOrd = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.chkAutoCompare = New System.Windows.Forms.CheckBox()
        Me.Frame7 = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.MSHFlexGrid3 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.Text9 = New System.Windows.Forms.TextBox()
        Me.Text6 = New System.Windows.Forms.TextBox()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Check2 = New System.Windows.Forms.CheckBox()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Text12 = New System.Windows.Forms.TextBox()
        Me.Check7 = New System.Windows.Forms.CheckBox()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Frame16 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Check10 = New System.Windows.Forms.CheckBox()
        Me.Frame6 = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Check9 = New System.Windows.Forms.CheckBox()
        Me.Frame12 = New System.Windows.Forms.GroupBox()
        Me.Image2 = New System.Windows.Forms.PictureBox()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me.Picture2 = New System.Windows.Forms.Panel()
        Me.Text21 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.txtTmp = New System.Windows.Forms.TextBox()
        Me.Text8 = New System.Windows.Forms.TextBox()
        Me.lblinvno = New System.Windows.Forms.Label()
        Me.lblPrdName = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lblPrdNameaa = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Label44 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Frame9 = New System.Windows.Forms.Panel()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.TextOrderLevelNo = New System.Windows.Forms.TextBox()
        Me.lblOrderLevel = New System.Windows.Forms.Label()
        Me.Text11 = New System.Windows.Forms.TextBox()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me.Picture1 = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.chkBySale = New System.Windows.Forms.CheckBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.dtpLoadFrom = New System.Windows.Forms.DateTimePicker()
        Me.dtpLoadTo = New System.Windows.Forms.DateTimePicker()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.dc1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dc2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dc3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dc4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dc5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dc6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dc7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dc8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.c1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.c2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.c3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.c4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.c5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.c6 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.c7 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.DataGridView3 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.asFrameF2.SuspendLayout()
        CType(Me.asGridQtyF2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.framePrvOrd.SuspendLayout()
        CType(Me.MSHPrevOrd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame7.SuspendLayout()
        CType(Me.MSHFlexGrid3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame16.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.Frame12.SuspendLayout()
        CType(Me.Image2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Picture2.SuspendLayout()
        Me.Frame5.SuspendLayout()
        CType(Me.lblPrdName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPrdNameaa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Frame9.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Picture1.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.Panel8.SuspendLayout()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 10000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ReshowDelay = 100
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "Purchase Order"
        '
        'MaskEdBox5
        '
        Me.MaskEdBox5.AllowPromptAsInput = False
        Me.MaskEdBox5.Font = New System.Drawing.Font("Courier New", 9.75!)
        Me.MaskEdBox5.Location = New System.Drawing.Point(272, 8)
        Me.MaskEdBox5.Mask = "##/##/####"
        Me.MaskEdBox5.Name = "MaskEdBox5"
        Me.MaskEdBox5.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskEdBox5.Size = New System.Drawing.Size(89, 22)
        Me.MaskEdBox5.TabIndex = 94
        Me.ToolTip1.SetToolTip(Me.MaskEdBox5, "Order Date [DD/MM/YYYY Format]")
        '
        'MaskEdBox6
        '
        Me.MaskEdBox6.AllowPromptAsInput = False
        Me.MaskEdBox6.Font = New System.Drawing.Font("Courier New", 9.75!)
        Me.MaskEdBox6.Location = New System.Drawing.Point(392, 8)
        Me.MaskEdBox6.Mask = "##/##/####"
        Me.MaskEdBox6.Name = "MaskEdBox6"
        Me.MaskEdBox6.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskEdBox6.Size = New System.Drawing.Size(89, 22)
        Me.MaskEdBox6.TabIndex = 95
        Me.ToolTip1.SetToolTip(Me.MaskEdBox6, "Order Date [DD/MM/YYYY Format]")
        '
        '_lblPrdNameaa_3
        '
        Me._lblPrdNameaa_3.AutoSize = True
        Me._lblPrdNameaa_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPrdNameaa_3.Font = New System.Drawing.Font("Wingdings", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me._lblPrdNameaa_3.ForeColor = System.Drawing.Color.Yellow
        Me.lblPrdNameaa.SetIndex(Me._lblPrdNameaa_3, CType(3, Short))
        Me._lblPrdNameaa_3.Location = New System.Drawing.Point(576, 6)
        Me._lblPrdNameaa_3.Name = "_lblPrdNameaa_3"
        Me._lblPrdNameaa_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPrdNameaa_3.Size = New System.Drawing.Size(23, 17)
        Me._lblPrdNameaa_3.TabIndex = 98
        Me._lblPrdNameaa_3.Text = "<"
        Me.ToolTip1.SetToolTip(Me._lblPrdNameaa_3, "Click here to Export to Excel.")
        Me._lblPrdNameaa_3.Visible = False
        '
        '_lblPrdName_2
        '
        Me._lblPrdName_2.AutoSize = True
        Me._lblPrdName_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblPrdName_2.Font = New System.Drawing.Font("Wingdings", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me._lblPrdName_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblPrdName.SetIndex(Me._lblPrdName_2, CType(2, Short))
        Me._lblPrdName_2.Location = New System.Drawing.Point(597, 6)
        Me._lblPrdName_2.Name = "_lblPrdName_2"
        Me._lblPrdName_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblPrdName_2.Size = New System.Drawing.Size(24, 23)
        Me._lblPrdName_2.TabIndex = 97
        Me._lblPrdName_2.Text = "û"
        Me.ToolTip1.SetToolTip(Me._lblPrdName_2, "Click here to close/hide this dialog.")
        '
        'Text16
        '
        Me.Text16.AcceptsReturn = True
        Me.Text16.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text16.Location = New System.Drawing.Point(316, 34)
        Me.Text16.Name = "Text16"
        Me.Text16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text16.Size = New System.Drawing.Size(17, 22)
        Me.Text16.TabIndex = 72
        Me.ToolTip1.SetToolTip(Me.Text16, "Used to Store Supplier code i.e. Text2.Tag value")
        Me.Text16.Visible = False
        '
        'MaskEdBox1
        '
        Me.MaskEdBox1.AllowPromptAsInput = False
        Me.MaskEdBox1.Font = New System.Drawing.Font("Courier New", 9.75!)
        Me.MaskEdBox1.Location = New System.Drawing.Point(192, 11)
        Me.MaskEdBox1.Mask = "##/##/####"
        Me.MaskEdBox1.Name = "MaskEdBox1"
        Me.MaskEdBox1.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskEdBox1.Size = New System.Drawing.Size(79, 22)
        Me.MaskEdBox1.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.MaskEdBox1, "Please Enter The Order Date")
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Bisque
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Location = New System.Drawing.Point(439, 19)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(49, 19)
        Me.Label20.TabIndex = 115
        Me.ToolTip1.SetToolTip(Me.Label20, "Closing Qty Of The Effective Date")
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Bisque
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Location = New System.Drawing.Point(7, 19)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(41, 19)
        Me.Label21.TabIndex = 114
        Me.ToolTip1.SetToolTip(Me.Label21, "Min. Qty. From Product Master")
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Bisque
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Location = New System.Drawing.Point(55, 19)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(49, 19)
        Me.Label22.TabIndex = 113
        Me.ToolTip1.SetToolTip(Me.Label22, "Max. Qty. From Product Master")
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.Bisque
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.Location = New System.Drawing.Point(235, 19)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(41, 19)
        Me.Label27.TabIndex = 111
        Me.ToolTip1.SetToolTip(Me.Label27, "Only Sales i.e. Qty Not Free & Rpl.")
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Bisque
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.Location = New System.Drawing.Point(329, 19)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(57, 19)
        Me.Label28.TabIndex = 110
        Me.ToolTip1.SetToolTip(Me.Label28, "Only Purchase i.e. Qty Not (Free & Rpl.)")
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Bisque
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.Location = New System.Drawing.Point(172, 19)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label29.Size = New System.Drawing.Size(57, 19)
        Me.Label29.TabIndex = 109
        Me.ToolTip1.SetToolTip(Me.Label29, "Opening Stock i.e. Effective Date - Sales Day")
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.Bisque
        Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label30.Location = New System.Drawing.Point(282, 19)
        Me.Label30.Name = "Label30"
        Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label30.Size = New System.Drawing.Size(41, 19)
        Me.Label30.TabIndex = 108
        Me.ToolTip1.SetToolTip(Me.Label30, "Other Than Sales Qty All The Stock Out Qty. ")
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.Bisque
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.Location = New System.Drawing.Point(392, 19)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label31.Size = New System.Drawing.Size(41, 19)
        Me.Label31.TabIndex = 107
        Me.ToolTip1.SetToolTip(Me.Label31, "Other Than Purchase Qty All The Stock In Qty.")
        '
        'txtOtherAdj
        '
        Me.txtOtherAdj.AcceptsReturn = True
        Me.txtOtherAdj.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOtherAdj.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOtherAdj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOtherAdj.Location = New System.Drawing.Point(761, 242)
        Me.txtOtherAdj.Multiline = True
        Me.txtOtherAdj.Name = "txtOtherAdj"
        Me.txtOtherAdj.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOtherAdj.Size = New System.Drawing.Size(147, 20)
        Me.txtOtherAdj.TabIndex = 87
        Me.txtOtherAdj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtOtherAdj, "OtherAdjustment Amount")
        '
        'txtGross
        '
        Me.txtGross.AcceptsReturn = True
        Me.txtGross.BackColor = System.Drawing.Color.White
        Me.txtGross.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtGross.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtGross.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGross.Location = New System.Drawing.Point(761, 265)
        Me.txtGross.Multiline = True
        Me.txtGross.Name = "txtGross"
        Me.txtGross.ReadOnly = True
        Me.txtGross.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtGross.Size = New System.Drawing.Size(147, 20)
        Me.txtGross.TabIndex = 85
        Me.txtGross.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtGross, "Total Gross Amount")
        '
        'txtPrdDis
        '
        Me.txtPrdDis.AcceptsReturn = True
        Me.txtPrdDis.BackColor = System.Drawing.Color.White
        Me.txtPrdDis.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPrdDis.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPrdDis.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrdDis.Location = New System.Drawing.Point(761, 194)
        Me.txtPrdDis.Multiline = True
        Me.txtPrdDis.Name = "txtPrdDis"
        Me.txtPrdDis.ReadOnly = True
        Me.txtPrdDis.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPrdDis.Size = New System.Drawing.Size(147, 20)
        Me.txtPrdDis.TabIndex = 83
        Me.txtPrdDis.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtPrdDis, "Total Product Discount Amount")
        '
        'txtProdTAx
        '
        Me.txtProdTAx.AcceptsReturn = True
        Me.txtProdTAx.BackColor = System.Drawing.Color.White
        Me.txtProdTAx.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtProdTAx.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtProdTAx.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProdTAx.Location = New System.Drawing.Point(761, 218)
        Me.txtProdTAx.Multiline = True
        Me.txtProdTAx.Name = "txtProdTAx"
        Me.txtProdTAx.ReadOnly = True
        Me.txtProdTAx.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtProdTAx.Size = New System.Drawing.Size(147, 20)
        Me.txtProdTAx.TabIndex = 81
        Me.txtProdTAx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtProdTAx, "Total Prod Tax Amount")
        '
        'txtGrossAmt
        '
        Me.txtGrossAmt.AcceptsReturn = True
        Me.txtGrossAmt.BackColor = System.Drawing.Color.White
        Me.txtGrossAmt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtGrossAmt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtGrossAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGrossAmt.Location = New System.Drawing.Point(761, 170)
        Me.txtGrossAmt.Multiline = True
        Me.txtGrossAmt.Name = "txtGrossAmt"
        Me.txtGrossAmt.ReadOnly = True
        Me.txtGrossAmt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtGrossAmt.Size = New System.Drawing.Size(147, 20)
        Me.txtGrossAmt.TabIndex = 74
        Me.txtGrossAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtGrossAmt, "Total Net Amount")
        '
        'Text18
        '
        Me.Text18.AcceptsReturn = True
        Me.Text18.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Text18.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text18.Location = New System.Drawing.Point(8, 144)
        Me.Text18.Name = "Text18"
        Me.Text18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text18.Size = New System.Drawing.Size(105, 15)
        Me.Text18.TabIndex = 43
        Me.Text18.TabStop = False
        Me.Text18.Text = "Text6"
        Me.ToolTip1.SetToolTip(Me.Text18, "'F3' For Customize Items, 'F4' For New Creation")
        Me.Text18.Visible = False
        '
        'MaskEdBox7
        '
        Me.MaskEdBox7.AllowPromptAsInput = False
        Me.MaskEdBox7.Font = New System.Drawing.Font("Courier New", 9.75!)
        Me.MaskEdBox7.Location = New System.Drawing.Point(154, 15)
        Me.MaskEdBox7.Mask = "##/##/####"
        Me.MaskEdBox7.Name = "MaskEdBox7"
        Me.MaskEdBox7.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskEdBox7.Size = New System.Drawing.Size(88, 22)
        Me.MaskEdBox7.TabIndex = 119
        Me.ToolTip1.SetToolTip(Me.MaskEdBox7, "Enter Order Date in [DD/MM/YYYY] Format")
        '
        'Check11
        '
        Me.Check11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check11.Location = New System.Drawing.Point(6, 34)
        Me.Check11.Name = "Check11"
        Me.Check11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check11.Size = New System.Drawing.Size(200, 33)
        Me.Check11.TabIndex = 2
        Me.Check11.Text = "Add Order for Blank Supplier"
        Me.ToolTip1.SetToolTip(Me.Check11, "Press Space Bar Key to Select this" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "to Add Order for Blank Supplier")
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.Color.Lime
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command1.Location = New System.Drawing.Point(229, 13)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(83, 25)
        Me.Command1.TabIndex = 27
        Me.Command1.Text = "&Delete"
        Me.ToolTip1.SetToolTip(Me.Command1, "Press Alt+D to Delete")
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.Color.Lime
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command2.Location = New System.Drawing.Point(4, 13)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(82, 25)
        Me.Command2.TabIndex = 25
        Me.Command2.Text = "&Accept"
        Me.ToolTip1.SetToolTip(Me.Command2, "Press Alt+A/M to Accept/Modify")
        Me.Command2.UseVisualStyleBackColor = False
        '
        'Command3
        '
        Me.Command3.BackColor = System.Drawing.Color.Lime
        Me.Command3.CausesValidation = False
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command3.Location = New System.Drawing.Point(315, 13)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(86, 25)
        Me.Command3.TabIndex = 28
        Me.Command3.Text = "&Close"
        Me.ToolTip1.SetToolTip(Me.Command3, "Press Alt+R or Alt+C to Close")
        Me.Command3.UseVisualStyleBackColor = False
        '
        'Command4
        '
        Me.Command4.BackColor = System.Drawing.Color.Lime
        Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command4.Location = New System.Drawing.Point(89, 13)
        Me.Command4.Name = "Command4"
        Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command4.Size = New System.Drawing.Size(137, 25)
        Me.Command4.TabIndex = 26
        Me.Command4.Text = "Multi-Col &Preview"
        Me.ToolTip1.SetToolTip(Me.Command4, "Press Alt+P to Multi-Col Preview")
        Me.Command4.UseVisualStyleBackColor = False
        '
        'Command6
        '
        Me.Command6.BackColor = System.Drawing.Color.Lime
        Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command6.Location = New System.Drawing.Point(7, 11)
        Me.Command6.Name = "Command6"
        Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command6.Size = New System.Drawing.Size(121, 24)
        Me.Command6.TabIndex = 63
        Me.Command6.Text = "Browse Prod&uct  "
        Me.ToolTip1.SetToolTip(Me.Command6, "Click here to Add New Products")
        Me.Command6.UseVisualStyleBackColor = False
        '
        'Command7
        '
        Me.Command7.BackColor = System.Drawing.Color.Lime
        Me.Command7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command7.Font = New System.Drawing.Font("Webdings", 9.0!)
        Me.Command7.Location = New System.Drawing.Point(250, 64)
        Me.Command7.Name = "Command7"
        Me.Command7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command7.Size = New System.Drawing.Size(21, 22)
        Me.Command7.TabIndex = 66
        Me.Command7.TabStop = False
        Me.Command7.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command7, "Click here to Add New Supplier")
        Me.Command7.UseVisualStyleBackColor = False
        '
        'Command8
        '
        Me.Command8.BackColor = System.Drawing.Color.Lime
        Me.Command8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command8.Location = New System.Drawing.Point(12, 11)
        Me.Command8.Name = "Command8"
        Me.Command8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command8.Size = New System.Drawing.Size(153, 23)
        Me.Command8.TabIndex = 75
        Me.Command8.Text = "Compare &Supplier"
        Me.ToolTip1.SetToolTip(Me.Command8, "Press Alt+S to compare supplier" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Note:- InterNet connection is required.")
        Me.Command8.UseVisualStyleBackColor = False
        Me.Command8.Visible = False
        '
        'Option5
        '
        Me.Option5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Option5.Location = New System.Drawing.Point(87, 16)
        Me.Option5.Name = "Option5"
        Me.Option5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option5.Size = New System.Drawing.Size(87, 19)
        Me.Option5.TabIndex = 18
        Me.Option5.TabStop = True
        Me.Option5.Text = "Sale Rate"
        Me.ToolTip1.SetToolTip(Me.Option5, "Use Left or Right Arrow Keys to Select this")
        '
        'Option4
        '
        Me.Option4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Option4.Location = New System.Drawing.Point(7, 16)
        Me.Option4.Name = "Option4"
        Me.Option4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option4.Size = New System.Drawing.Size(80, 19)
        Me.Option4.TabIndex = 17
        Me.Option4.TabStop = True
        Me.Option4.Text = "Pur Rate"
        Me.ToolTip1.SetToolTip(Me.Option4, "Use Left or Right Arrow Keys to Select this")
        '
        'Option6
        '
        Me.Option6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Option6.Location = New System.Drawing.Point(180, 16)
        Me.Option6.Name = "Option6"
        Me.Option6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option6.Size = New System.Drawing.Size(63, 19)
        Me.Option6.TabIndex = 19
        Me.Option6.TabStop = True
        Me.Option6.Text = "MRP"
        Me.ToolTip1.SetToolTip(Me.Option6, "Use Left or Right Arrow Keys to Select this")
        '
        'Option7
        '
        Me.Option7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Option7.Location = New System.Drawing.Point(7, 39)
        Me.Option7.Name = "Option7"
        Me.Option7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option7.Size = New System.Drawing.Size(82, 19)
        Me.Option7.TabIndex = 20
        Me.Option7.TabStop = True
        Me.Option7.Text = "Inst Rate"
        Me.ToolTip1.SetToolTip(Me.Option7, "Use Left or Right Arrow Keys to Select this")
        '
        'Option8
        '
        Me.Option8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Option8.Location = New System.Drawing.Point(85, 39)
        Me.Option8.Name = "Option8"
        Me.Option8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option8.Size = New System.Drawing.Size(96, 19)
        Me.Option8.TabIndex = 21
        Me.Option8.TabStop = True
        Me.Option8.Text = "Trade Rate"
        Me.ToolTip1.SetToolTip(Me.Option8, "Use Left or Right Arrow Keys to Select this")
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.Location = New System.Drawing.Point(64, 11)
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(56, 22)
        Me.Text1.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.Text1, "Order Serial No.[Numerical only], Press - F2: Existing Records, Insert Key: New " & _
        "Record" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Pg Down Key: Next Record, Pg Up Key: Previo" & _
        "us Record.")
        '
        'Text2
        '
        Me.Text2.AcceptsReturn = True
        Me.Text2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text2.Location = New System.Drawing.Point(100, 65)
        Me.Text2.Name = "Text2"
        Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text2.Size = New System.Drawing.Size(148, 20)
        Me.Text2.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.Text2, "Press Enter Key Or Dbl Click to Open Selection Box")
        '
        'Text7
        '
        Me.Text7.AcceptsReturn = True
        Me.Text7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text7.Location = New System.Drawing.Point(6, 15)
        Me.Text7.Multiline = True
        Me.Text7.Name = "Text7"
        Me.Text7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text7.Size = New System.Drawing.Size(229, 50)
        Me.Text7.TabIndex = 24
        Me.ToolTip1.SetToolTip(Me.Text7, "Enter Remarks here. Press Insert Key To Add In Word Master Or Press Alt+F2 To See " & _
        "All Word Master Or" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ctrl+F2 To See Page Word Or Press F2 To See Word Ma" & _
        "ster Or Press Shift+F2 To Show Existing Data")
        '
        'txtLrNo
        '
        Me.txtLrNo.AcceptsReturn = True
        Me.txtLrNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLrNo.Location = New System.Drawing.Point(48, 15)
        Me.txtLrNo.Name = "txtLrNo"
        Me.txtLrNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLrNo.Size = New System.Drawing.Size(54, 22)
        Me.txtLrNo.TabIndex = 118
        Me.ToolTip1.SetToolTip(Me.txtLrNo, "Please Enter The LrNo")
        '
        'txtThrough
        '
        Me.txtThrough.AcceptsReturn = True
        Me.txtThrough.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtThrough.Location = New System.Drawing.Point(65, 43)
        Me.txtThrough.Name = "txtThrough"
        Me.txtThrough.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtThrough.Size = New System.Drawing.Size(174, 22)
        Me.txtThrough.TabIndex = 123
        Me.ToolTip1.SetToolTip(Me.txtThrough, "Please Enter The Through")
        '
        'txtHeader
        '
        Me.txtHeader.AcceptsReturn = True
        Me.txtHeader.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHeader.Location = New System.Drawing.Point(57, 11)
        Me.txtHeader.Multiline = True
        Me.txtHeader.Name = "txtHeader"
        Me.txtHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtHeader.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtHeader.Size = New System.Drawing.Size(597, 23)
        Me.txtHeader.TabIndex = 24
        Me.ToolTip1.SetToolTip(Me.txtHeader, "Enter Header here. Press Insert Key To Add In Word Master Or Press Alt+F2 To See " & _
        "All Word Master Or" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ctrl+F2 To See Page Word Or Press F2 To See Word Ma" & _
        "ster Or Press Shift+F2 To Show Existing Data")
        '
        'txtFooter
        '
        Me.txtFooter.AcceptsReturn = True
        Me.txtFooter.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFooter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFooter.Location = New System.Drawing.Point(57, 33)
        Me.txtFooter.Multiline = True
        Me.txtFooter.Name = "txtFooter"
        Me.txtFooter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFooter.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtFooter.Size = New System.Drawing.Size(596, 23)
        Me.txtFooter.TabIndex = 24
        Me.ToolTip1.SetToolTip(Me.txtFooter, "Enter Footer here. Press Insert Key To Add In Word Master Or Press Alt+F2 To See " & _
        "All Word Master Or" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ctrl+F2 To See Page Word Or Press F2 To See Word Ma" & _
        "ster Or Press Shift+F2 To Show Existing Data")
        '
        'TextBox3
        '
        Me.TextBox3.AcceptsReturn = True
        Me.TextBox3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox3.Location = New System.Drawing.Point(120, 43)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox3.Size = New System.Drawing.Size(131, 22)
        Me.TextBox3.TabIndex = 33
        Me.ToolTip1.SetToolTip(Me.TextBox3, "Order Serial No.[Numerical only], Press - F2: Existing Records, Insert Key: New " & _
        "Record" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Pg Down Key: Next Record, Pg Up Key: Previo" & _
        "us Record.")
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Lime
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(931, 647)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(82, 25)
        Me.Button1.TabIndex = 35
        Me.Button1.Text = "&Cancel"
        Me.ToolTip1.SetToolTip(Me.Button1, "Press Alt+A/M to Accept/Modify")
        Me.Button1.UseVisualStyleBackColor = False
        '
        'MaskEdBox4
        '
        Me.MaskEdBox4.AllowPromptAsInput = False
        Me.MaskEdBox4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MaskEdBox4.Enabled = False
        Me.MaskEdBox4.Font = New System.Drawing.Font("Courier New", 9.75!)
        Me.MaskEdBox4.Location = New System.Drawing.Point(498, 19)
        Me.MaskEdBox4.Mask = "##/##/####"
        Me.MaskEdBox4.Name = "MaskEdBox4"
        Me.MaskEdBox4.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskEdBox4.Size = New System.Drawing.Size(83, 15)
        Me.MaskEdBox4.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.MaskEdBox4, "Enter Period Date in [DD/MM/YYYY] Format")
        '
        'MaskEdBox3
        '
        Me.MaskEdBox3.AllowPromptAsInput = False
        Me.MaskEdBox3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MaskEdBox3.Enabled = False
        Me.MaskEdBox3.Font = New System.Drawing.Font("Courier New", 9.75!)
        Me.MaskEdBox3.Location = New System.Drawing.Point(372, 19)
        Me.MaskEdBox3.Mask = "##/##/####"
        Me.MaskEdBox3.Name = "MaskEdBox3"
        Me.MaskEdBox3.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskEdBox3.Size = New System.Drawing.Size(88, 15)
        Me.MaskEdBox3.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.MaskEdBox3, "Enter Period Date in [DD/MM/YYYY] Format")
        '
        'MaskEdBox2
        '
        Me.MaskEdBox2.AllowPromptAsInput = False
        Me.MaskEdBox2.Enabled = False
        Me.MaskEdBox2.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskEdBox2.Location = New System.Drawing.Point(3, 16)
        Me.MaskEdBox2.Mask = "##/##/####"
        Me.MaskEdBox2.Name = "MaskEdBox2"
        Me.MaskEdBox2.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskEdBox2.Size = New System.Drawing.Size(94, 22)
        Me.MaskEdBox2.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.MaskEdBox2, "Enter Effective Date in [DD/MM/YYYY] Format")
        '
        'Text3
        '
        Me.Text3.AcceptsReturn = True
        Me.Text3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text3.Enabled = False
        Me.Text3.Location = New System.Drawing.Point(98, 16)
        Me.Text3.Name = "Text3"
        Me.Text3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text3.Size = New System.Drawing.Size(65, 22)
        Me.Text3.TabIndex = 11
        Me.Text3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text3, "Enter Sales Days here [Numeric only] ")
        '
        'Text4
        '
        Me.Text4.AcceptsReturn = True
        Me.Text4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text4.Enabled = False
        Me.Text4.Location = New System.Drawing.Point(164, 16)
        Me.Text4.Name = "Text4"
        Me.Text4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text4.Size = New System.Drawing.Size(69, 22)
        Me.Text4.TabIndex = 12
        Me.Text4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text4, "Enter Stock Days here [Numeric only] ")
        '
        'List1
        '
        Me.List1.BackColor = System.Drawing.Color.White
        Me.List1.Cursor = System.Windows.Forms.Cursors.Default
        Me.List1.ItemHeight = 16
        Me.List1.Location = New System.Drawing.Point(4, 44)
        Me.List1.Name = "List1"
        Me.List1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List1.Size = New System.Drawing.Size(171, 52)
        Me.List1.TabIndex = 4
        Me.List1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.List1, "List of Products")
        '
        'Command9
        '
        Me.Command9.BackColor = System.Drawing.Color.Lime
        Me.Command9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command9.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command9.Font = New System.Drawing.Font("Webdings", 9.0!)
        Me.Command9.Location = New System.Drawing.Point(219, 18)
        Me.Command9.Name = "Command9"
        Me.Command9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command9.Size = New System.Drawing.Size(21, 23)
        Me.Command9.TabIndex = 78
        Me.Command9.TabStop = False
        Me.Command9.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command9, "Click here to Add New Company")
        Me.Command9.UseVisualStyleBackColor = False
        '
        'Check6
        '
        Me.Check6.AutoSize = True
        Me.Check6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check6.Location = New System.Drawing.Point(191, 118)
        Me.Check6.Name = "Check6"
        Me.Check6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check6.Size = New System.Drawing.Size(156, 20)
        Me.Check6.TabIndex = 13
        Me.Check6.Text = "By Stock  No. of Days"
        Me.ToolTip1.SetToolTip(Me.Check6, "By Stock No. Of Days" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "---------------------------------------" & _
        "-----------------------------" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Concept of this option for order generation is " & _
        ", This will generate order" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for products which stock is ZERO.")
        '
        'Text14
        '
        Me.Text14.AcceptsReturn = True
        Me.Text14.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text14.Enabled = False
        Me.Text14.Location = New System.Drawing.Point(348, 116)
        Me.Text14.Name = "Text14"
        Me.Text14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text14.Size = New System.Drawing.Size(73, 22)
        Me.Text14.TabIndex = 14
        Me.Text14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text14, "Enter Stock Days here [Numeric only] ")
        '
        'Check8
        '
        Me.Check8.AutoSize = True
        Me.Check8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check8.Location = New System.Drawing.Point(431, 118)
        Me.Check8.Name = "Check8"
        Me.Check8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check8.Size = New System.Drawing.Size(127, 20)
        Me.Check8.TabIndex = 15
        Me.Check8.Text = "By Stock Min Qty"
        Me.ToolTip1.SetToolTip(Me.Check8, "By Stock Min Qty" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "-----------------------------------------" & _
        "---------------------------" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Concept of this option for order generation is " & _
        ", This will generate order" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for products which stock is less than your entered" & _
        " qty.")
        '
        'Command5
        '
        Me.Command5.BackColor = System.Drawing.Color.Lime
        Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command5.Location = New System.Drawing.Point(593, 49)
        Me.Command5.Name = "Command5"
        Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command5.Size = New System.Drawing.Size(31, 60)
        Me.Command5.TabIndex = 17
        Me.Command5.Text = "&Ok"
        Me.ToolTip1.SetToolTip(Me.Command5, "Press Alt+O to Proceed")
        Me.Command5.UseVisualStyleBackColor = False
        '
        'maskEdLoadFrom
        '
        Me.maskEdLoadFrom.AllowPromptAsInput = False
        Me.maskEdLoadFrom.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.maskEdLoadFrom.Font = New System.Drawing.Font("Courier New", 9.75!)
        Me.maskEdLoadFrom.Location = New System.Drawing.Point(112, 58)
        Me.maskEdLoadFrom.Mask = "##/##/####"
        Me.maskEdLoadFrom.Name = "maskEdLoadFrom"
        Me.maskEdLoadFrom.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.maskEdLoadFrom.Size = New System.Drawing.Size(90, 15)
        Me.maskEdLoadFrom.TabIndex = 93
        Me.ToolTip1.SetToolTip(Me.maskEdLoadFrom, "Enter Period Date in [DD/MM/YYYY] Format")
        '
        'maskEdLoadTo
        '
        Me.maskEdLoadTo.AllowPromptAsInput = False
        Me.maskEdLoadTo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.maskEdLoadTo.Font = New System.Drawing.Font("Courier New", 9.75!)
        Me.maskEdLoadTo.Location = New System.Drawing.Point(279, 59)
        Me.maskEdLoadTo.Mask = "##/##/####"
        Me.maskEdLoadTo.Name = "maskEdLoadTo"
        Me.maskEdLoadTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.maskEdLoadTo.Size = New System.Drawing.Size(92, 15)
        Me.maskEdLoadTo.TabIndex = 94
        Me.ToolTip1.SetToolTip(Me.maskEdLoadTo, "Enter Period Date in [DD/MM/YYYY] Format")
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.Lime
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(411, 56)
        Me.Button2.Name = "Button2"
        Me.Button2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button2.Size = New System.Drawing.Size(33, 21)
        Me.Button2.TabIndex = 97
        Me.Button2.Text = "&Ok"
        Me.ToolTip1.SetToolTip(Me.Button2, "Press Alt+O to Proceed")
        Me.Button2.UseVisualStyleBackColor = False
        '
        'rbLoadSheetBySalesMan
        '
        Me.rbLoadSheetBySalesMan.AutoSize = True
        Me.rbLoadSheetBySalesMan.Checked = True
        Me.rbLoadSheetBySalesMan.Cursor = System.Windows.Forms.Cursors.Default
        Me.rbLoadSheetBySalesMan.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbLoadSheetBySalesMan.Location = New System.Drawing.Point(7, 15)
        Me.rbLoadSheetBySalesMan.Name = "rbLoadSheetBySalesMan"
        Me.rbLoadSheetBySalesMan.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rbLoadSheetBySalesMan.Size = New System.Drawing.Size(191, 20)
        Me.rbLoadSheetBySalesMan.TabIndex = 98
        Me.rbLoadSheetBySalesMan.TabStop = True
        Me.rbLoadSheetBySalesMan.Text = "Van Sheet By Sales Person"
        Me.ToolTip1.SetToolTip(Me.rbLoadSheetBySalesMan, "Use Left or Right Arrow Keys to Select this")
        '
        'rbLoadSheetAll
        '
        Me.rbLoadSheetAll.AutoSize = True
        Me.rbLoadSheetAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.rbLoadSheetAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbLoadSheetAll.Location = New System.Drawing.Point(216, 15)
        Me.rbLoadSheetAll.Name = "rbLoadSheetAll"
        Me.rbLoadSheetAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rbLoadSheetAll.Size = New System.Drawing.Size(106, 20)
        Me.rbLoadSheetAll.TabIndex = 99
        Me.rbLoadSheetAll.Text = "Van Sheet All"
        Me.ToolTip1.SetToolTip(Me.rbLoadSheetAll, "Use Left or Right Arrow Keys to Select this")
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(157, Byte), Integer))
        Me.Button3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(25, 23)
        Me.Button3.Name = "Button3"
        Me.Button3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button3.Size = New System.Drawing.Size(152, 50)
        Me.Button3.TabIndex = 64
        Me.Button3.Text = "Update Product "
        Me.ToolTip1.SetToolTip(Me.Button3, "Click here to Add New Products")
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(157, Byte), Integer))
        Me.Button4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Location = New System.Drawing.Point(25, 78)
        Me.Button4.Name = "Button4"
        Me.Button4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button4.Size = New System.Drawing.Size(152, 50)
        Me.Button4.TabIndex = 65
        Me.Button4.Text = "Update Supplier"
        Me.ToolTip1.SetToolTip(Me.Button4, "Click here to Add New Products")
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(157, Byte), Integer))
        Me.Button5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.Location = New System.Drawing.Point(25, 133)
        Me.Button5.Name = "Button5"
        Me.Button5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button5.Size = New System.Drawing.Size(152, 50)
        Me.Button5.TabIndex = 66
        Me.Button5.Text = "Product Supplier"
        Me.ToolTip1.SetToolTip(Me.Button5, "Click here to Add New Products")
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.FromArgb(CType(CType(228, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(157, Byte), Integer))
        Me.Button6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.Location = New System.Drawing.Point(25, 190)
        Me.Button6.Name = "Button6"
        Me.Button6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button6.Size = New System.Drawing.Size(152, 50)
        Me.Button6.TabIndex = 67
        Me.Button6.Text = "Block Supplier"
        Me.ToolTip1.SetToolTip(Me.Button6, "Click here to Add New Products")
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Command14
        '
        Me.Command14.BackColor = System.Drawing.Color.Lime
        Me.Command14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command14.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command14.Font = New System.Drawing.Font("Webdings", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command14.Location = New System.Drawing.Point(257, 93)
        Me.Command14.Name = "Command14"
        Me.Command14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command14.Size = New System.Drawing.Size(21, 23)
        Me.Command14.TabIndex = 172
        Me.Command14.TabStop = False
        Me.Command14.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command14, "Create New S Person.")
        Me.Command14.UseVisualStyleBackColor = False
        '
        'txtSalesPer
        '
        Me.txtSalesPer.AcceptsReturn = True
        Me.txtSalesPer.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtSalesPer.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSalesPer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSalesPer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSalesPer.Location = New System.Drawing.Point(106, 93)
        Me.txtSalesPer.MaxLength = 40
        Me.txtSalesPer.Name = "txtSalesPer"
        Me.txtSalesPer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSalesPer.Size = New System.Drawing.Size(148, 22)
        Me.txtSalesPer.TabIndex = 3
        Me.txtSalesPer.Text = " "
        Me.ToolTip1.SetToolTip(Me.txtSalesPer, "Press Enter & Click " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To open list for Selection Sale Person.")
        '
        'txtSPNo
        '
        Me.txtSPNo.AcceptsReturn = True
        Me.txtSPNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSPNo.Location = New System.Drawing.Point(311, 62)
        Me.txtSPNo.Name = "txtSPNo"
        Me.txtSPNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSPNo.Size = New System.Drawing.Size(26, 22)
        Me.txtSPNo.TabIndex = 173
        Me.txtSPNo.TabStop = False
        Me.ToolTip1.SetToolTip(Me.txtSPNo, "Order Serial No.[Numerical only], Press - F2: Existing Records, Insert Key: New " & _
        "Record" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Pg Down Key: Next Record, Pg Up Key: Previo" & _
        "us Record.")
        Me.txtSPNo.Visible = False
        '
        'Check3
        '
        Me.Check3.AutoSize = True
        Me.Check3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check3.Location = New System.Drawing.Point(190, 48)
        Me.Check3.Name = "Check3"
        Me.Check3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check3.Size = New System.Drawing.Size(132, 20)
        Me.Check3.TabIndex = 8
        Me.Check3.Text = "Product Min / Max"
        Me.ToolTip1.SetToolTip(Me.Check3, resources.GetString("Check3.ToolTip"))
        '
        'Check4
        '
        Me.Check4.AutoSize = True
        Me.Check4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check4.Location = New System.Drawing.Point(190, 18)
        Me.Check4.Name = "Check4"
        Me.Check4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check4.Size = New System.Drawing.Size(147, 20)
        Me.Check4.TabIndex = 5
        Me.Check4.Text = "Daily Order (Ctrl+F3)"
        Me.ToolTip1.SetToolTip(Me.Check4, resources.GetString("Check4.ToolTip"))
        '
        'Check5
        '
        Me.Check5.AutoSize = True
        Me.Check5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check5.Location = New System.Drawing.Point(191, 76)
        Me.Check5.Name = "Check5"
        Me.Check5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check5.Size = New System.Drawing.Size(164, 20)
        Me.Check5.TabIndex = 9
        Me.Check5.Text = "Based On Sales Trend"
        Me.ToolTip1.SetToolTip(Me.Check5, resources.GetString("Check5.ToolTip"))
        '
        'rbPurNetRate
        '
        Me.rbPurNetRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.rbPurNetRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbPurNetRate.Location = New System.Drawing.Point(180, 39)
        Me.rbPurNetRate.Name = "rbPurNetRate"
        Me.rbPurNetRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rbPurNetRate.Size = New System.Drawing.Size(104, 19)
        Me.rbPurNetRate.TabIndex = 57
        Me.rbPurNetRate.TabStop = True
        Me.rbPurNetRate.Text = "Pur Net Rate"
        Me.ToolTip1.SetToolTip(Me.rbPurNetRate, "Use Left or Right Arrow Keys to Select this")
        '
        'ListOrderLevel
        '
        Me.ListOrderLevel.BackColor = System.Drawing.Color.White
        Me.ListOrderLevel.Cursor = System.Windows.Forms.Cursors.Default
        Me.ListOrderLevel.ItemHeight = 16
        Me.ListOrderLevel.Location = New System.Drawing.Point(4, 142)
        Me.ListOrderLevel.Name = "ListOrderLevel"
        Me.ListOrderLevel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ListOrderLevel.Size = New System.Drawing.Size(171, 36)
        Me.ListOrderLevel.TabIndex = 130
        Me.ListOrderLevel.TabStop = False
        Me.ToolTip1.SetToolTip(Me.ListOrderLevel, "Selected Level For Order")
        '
        'TextOrderLevel
        '
        Me.TextOrderLevel.AcceptsReturn = True
        Me.TextOrderLevel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextOrderLevel.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextOrderLevel.Location = New System.Drawing.Point(4, 116)
        Me.TextOrderLevel.Name = "TextOrderLevel"
        Me.TextOrderLevel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextOrderLevel.Size = New System.Drawing.Size(171, 22)
        Me.TextOrderLevel.TabIndex = 128
        Me.ToolTip1.SetToolTip(Me.TextOrderLevel, "Select Product Level/SubGroup")
        '
        'Label53
        '
        Me.Label53.BackColor = System.Drawing.Color.Transparent
        Me.Label53.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.Color.PapayaWhip
        Me.Label53.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label53.Location = New System.Drawing.Point(5, 4)
        Me.Label53.Name = "Label53"
        Me.Label53.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label53.Size = New System.Drawing.Size(345, 21)
        Me.Label53.TabIndex = 91
        Me.Label53.Text = "Supplier Wise Order Detail"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label51
        '
        Me.Label51.BackColor = System.Drawing.Color.Transparent
        Me.Label51.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.Color.PapayaWhip
        Me.Label51.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label51.Location = New System.Drawing.Point(5, 4)
        Me.Label51.Name = "Label51"
        Me.Label51.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label51.Size = New System.Drawing.Size(345, 21)
        Me.Label51.TabIndex = 91
        Me.Label51.Text = "Last Order Status Detail"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Text15
        '
        Me.Text15.AcceptsReturn = True
        Me.Text15.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text15.Enabled = False
        Me.Text15.Location = New System.Drawing.Point(555, 117)
        Me.Text15.Name = "Text15"
        Me.Text15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text15.Size = New System.Drawing.Size(67, 22)
        Me.Text15.TabIndex = 16
        Me.Text15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.DataSource = Nothing
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(7, 11)
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.OcxState = CType(resources.GetObject("MSHFlexGrid1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(903, 152)
        Me.MSHFlexGrid1.TabIndex = 23
        Me.ToolTip1.SetToolTip(Me.MSHFlexGrid1, "Click on Product and Press Ctrl+D for Purchase Order detail")
        '
        'txtQty
        '
        Me.txtQty.AcceptsReturn = True
        Me.txtQty.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtQty.Location = New System.Drawing.Point(947, 622)
        Me.txtQty.Name = "txtQty"
        Me.txtQty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtQty.Size = New System.Drawing.Size(46, 22)
        Me.txtQty.TabIndex = 125
        Me.txtQty.Visible = False
        '
        'chkPrdFilter
        '
        Me.chkPrdFilter.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPrdFilter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPrdFilter.Location = New System.Drawing.Point(7, 182)
        Me.chkPrdFilter.Name = "chkPrdFilter"
        Me.chkPrdFilter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPrdFilter.Size = New System.Drawing.Size(153, 20)
        Me.chkPrdFilter.TabIndex = 124
        Me.chkPrdFilter.Text = "Filter By Supplier"
        '
        'asFrameF2
        '
        Me.asFrameF2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.asFrameF2.Controls.Add(Me.asGridQtyF2)
        Me.asFrameF2.Controls.Add(Me.lblTitle)
        Me.asFrameF2.Controls.Add(Me.Label45)
        Me.asFrameF2.Controls.Add(Me.lblLogo)
        Me.asFrameF2.Controls.Add(Me.Shape2)
        Me.asFrameF2.Cursor = System.Windows.Forms.Cursors.Default
        Me.asFrameF2.Location = New System.Drawing.Point(665, 640)
        Me.asFrameF2.Name = "asFrameF2"
        Me.asFrameF2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.asFrameF2.Size = New System.Drawing.Size(276, 113)
        Me.asFrameF2.TabIndex = 101
        Me.asFrameF2.Text = "f"
        Me.asFrameF2.Visible = False
        '
        'asGridQtyF2
        '
        Me.asGridQtyF2.DataSource = Nothing
        Me.asGridQtyF2.Location = New System.Drawing.Point(3, 33)
        Me.asGridQtyF2.Name = "asGridQtyF2"
        Me.asGridQtyF2.OcxState = CType(resources.GetObject("asGridQtyF2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.asGridQtyF2.Size = New System.Drawing.Size(534, 115)
        Me.asGridQtyF2.TabIndex = 102
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(36, 9)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle.Size = New System.Drawing.Size(231, 15)
        Me.lblTitle.TabIndex = 105
        Me.lblTitle.Text = "Last Transaction Details of Product"
        '
        'Label45
        '
        Me.Label45.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label45.Location = New System.Drawing.Point(15, 225)
        Me.Label45.Name = "Label45"
        Me.Label45.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label45.Size = New System.Drawing.Size(77, 14)
        Me.Label45.TabIndex = 104
        Me.Label45.Text = "Label1"
        '
        'lblLogo
        '
        Me.lblLogo.AutoSize = True
        Me.lblLogo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLogo.Location = New System.Drawing.Point(9, 8)
        Me.lblLogo.Name = "lblLogo"
        Me.lblLogo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLogo.Size = New System.Drawing.Size(18, 16)
        Me.lblLogo.TabIndex = 103
        Me.lblLogo.Text = "R"
        '
        'Shape2
        '
        Me.Shape2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Shape2.Location = New System.Drawing.Point(6, 8)
        Me.Shape2.Name = "Shape2"
        Me.Shape2.Size = New System.Drawing.Size(25, 22)
        Me.Shape2.TabIndex = 106
        '
        'framePrvOrd
        '
        Me.framePrvOrd.BackColor = System.Drawing.Color.Teal
        Me.framePrvOrd.Controls.Add(Me.Command10)
        Me.framePrvOrd.Controls.Add(Me.MSHPrevOrd)
        Me.framePrvOrd.Controls.Add(Me.MaskEdBox5)
        Me.framePrvOrd.Controls.Add(Me.MaskEdBox6)
        Me.framePrvOrd.Controls.Add(Me.Label40)
        Me.framePrvOrd.Controls.Add(Me.Label38)
        Me.framePrvOrd.Controls.Add(Me._lblPrdNameaa_3)
        Me.framePrvOrd.Controls.Add(Me._lblPrdName_2)
        Me.framePrvOrd.Controls.Add(Me.Label39)
        Me.framePrvOrd.Cursor = System.Windows.Forms.Cursors.Default
        Me.framePrvOrd.Location = New System.Drawing.Point(34, 640)
        Me.framePrvOrd.Name = "framePrvOrd"
        Me.framePrvOrd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.framePrvOrd.Size = New System.Drawing.Size(625, 185)
        Me.framePrvOrd.TabIndex = 91
        Me.framePrvOrd.Visible = False
        '
        'Command10
        '
        Me.Command10.BackColor = System.Drawing.Color.Lime
        Me.Command10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command10.Location = New System.Drawing.Point(487, 7)
        Me.Command10.Name = "Command10"
        Me.Command10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command10.Size = New System.Drawing.Size(65, 25)
        Me.Command10.TabIndex = 93
        Me.Command10.Text = "O&k"
        Me.Command10.UseVisualStyleBackColor = False
        '
        'MSHPrevOrd
        '
        Me.MSHPrevOrd.DataSource = Nothing
        Me.MSHPrevOrd.Location = New System.Drawing.Point(8, 40)
        Me.MSHPrevOrd.Name = "MSHPrevOrd"
        Me.MSHPrevOrd.OcxState = CType(resources.GetObject("MSHPrevOrd.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHPrevOrd.Size = New System.Drawing.Size(609, 137)
        Me.MSHPrevOrd.TabIndex = 92
        '
        'Label40
        '
        Me.Label40.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(224, 8)
        Me.Label40.Name = "Label40"
        Me.Label40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label40.Size = New System.Drawing.Size(49, 25)
        Me.Label40.TabIndex = 100
        Me.Label40.Text = "From"
        '
        'Label38
        '
        Me.Label38.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(367, 8)
        Me.Label38.Name = "Label38"
        Me.Label38.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label38.Size = New System.Drawing.Size(27, 25)
        Me.Label38.TabIndex = 99
        Me.Label38.Text = "To"
        '
        'Label39
        '
        Me.Label39.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(8, 8)
        Me.Label39.Name = "Label39"
        Me.Label39.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label39.Size = New System.Drawing.Size(209, 25)
        Me.Label39.TabIndex = 96
        Me.Label39.Text = "Latest Order Report"
        '
        'chkAutoCompare
        '
        Me.chkAutoCompare.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAutoCompare.Location = New System.Drawing.Point(154, 182)
        Me.chkAutoCompare.Name = "chkAutoCompare"
        Me.chkAutoCompare.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAutoCompare.Size = New System.Drawing.Size(153, 19)
        Me.chkAutoCompare.TabIndex = 77
        Me.chkAutoCompare.Text = "Auto Compare"
        Me.chkAutoCompare.Visible = False
        '
        'Frame7
        '
        Me.Frame7.Controls.Add(Me.Label11)
        Me.Frame7.Controls.Add(Me.MSHFlexGrid3)
        Me.Frame7.Location = New System.Drawing.Point(783, 585)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame7.Size = New System.Drawing.Size(108, 34)
        Me.Frame7.TabIndex = 51
        Me.Frame7.Visible = False
        '
        'Label11
        '
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Location = New System.Drawing.Point(4, 408)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(429, 13)
        Me.Label11.TabIndex = 53
        Me.Label11.Text = "Label2"
        '
        'MSHFlexGrid3
        '
        Me.MSHFlexGrid3.DataSource = Nothing
        Me.MSHFlexGrid3.Location = New System.Drawing.Point(8, 8)
        Me.MSHFlexGrid3.Name = "MSHFlexGrid3"
        Me.MSHFlexGrid3.OcxState = CType(resources.GetObject("MSHFlexGrid3.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid3.Size = New System.Drawing.Size(100, 50)
        Me.MSHFlexGrid3.TabIndex = 52
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.Command7)
        Me.Frame1.Controls.Add(Me.Text13)
        Me.Frame1.Controls.Add(Me.Text9)
        Me.Frame1.Controls.Add(Me.Text6)
        Me.Frame1.Controls.Add(Me.Text5)
        Me.Frame1.Controls.Add(Me.Check2)
        Me.Frame1.Controls.Add(Me.Text16)
        Me.Frame1.Controls.Add(Me.Check1)
        Me.Frame1.Controls.Add(Me.Text1)
        Me.Frame1.Controls.Add(Me.MaskEdBox1)
        Me.Frame1.Controls.Add(Me.Text2)
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.Check11)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.txtSPNo)
        Me.Frame1.Location = New System.Drawing.Point(6, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(276, 93)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'Text13
        '
        Me.Text13.AcceptsReturn = True
        Me.Text13.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text13.Location = New System.Drawing.Point(280, 103)
        Me.Text13.Name = "Text13"
        Me.Text13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text13.Size = New System.Drawing.Size(53, 22)
        Me.Text13.TabIndex = 59
        Me.Text13.TabStop = False
        '
        'Text9
        '
        Me.Text9.AcceptsReturn = True
        Me.Text9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text9.Location = New System.Drawing.Point(620, 60)
        Me.Text9.Name = "Text9"
        Me.Text9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text9.Size = New System.Drawing.Size(129, 22)
        Me.Text9.TabIndex = 54
        Me.Text9.TabStop = False
        '
        'Text6
        '
        Me.Text6.AcceptsReturn = True
        Me.Text6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text6.Location = New System.Drawing.Point(596, 60)
        Me.Text6.Name = "Text6"
        Me.Text6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text6.Size = New System.Drawing.Size(21, 22)
        Me.Text6.TabIndex = 48
        Me.Text6.TabStop = False
        Me.Text6.Visible = False
        '
        'Text5
        '
        Me.Text5.AcceptsReturn = True
        Me.Text5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text5.Location = New System.Drawing.Point(568, 60)
        Me.Text5.Name = "Text5"
        Me.Text5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text5.Size = New System.Drawing.Size(25, 22)
        Me.Text5.TabIndex = 47
        Me.Text5.TabStop = False
        Me.Text5.Visible = False
        '
        'Check2
        '
        Me.Check2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check2.Location = New System.Drawing.Point(8, 123)
        Me.Check2.Name = "Check2"
        Me.Check2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check2.Size = New System.Drawing.Size(93, 17)
        Me.Check2.TabIndex = 46
        Me.Check2.TabStop = False
        Me.Check2.Text = "Check2"
        Me.Check2.Visible = False
        '
        'Check1
        '
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.Location = New System.Drawing.Point(8, 118)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(97, 17)
        Me.Check1.TabIndex = 45
        Me.Check1.TabStop = False
        Me.Check1.Text = "Check1"
        Me.Check1.Visible = False
        '
        'Label4
        '
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(120, 13)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(76, 21)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "Order Date"
        '
        'Label1
        '
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(65, 17)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = "Order No"
        '
        'Label2
        '
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(101, 21)
        Me.Label2.TabIndex = 34
        Me.Label2.Text = "Supplier Name"
        '
        'Label12
        '
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(9, 93)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(94, 17)
        Me.Label12.TabIndex = 79
        Me.Label12.Text = "Sales Person"
        '
        'Text12
        '
        Me.Text12.AcceptsReturn = True
        Me.Text12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text12.Location = New System.Drawing.Point(1061, 67)
        Me.Text12.Name = "Text12"
        Me.Text12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text12.Size = New System.Drawing.Size(53, 20)
        Me.Text12.TabIndex = 58
        Me.Text12.TabStop = False
        Me.Text12.Visible = False
        '
        'Check7
        '
        Me.Check7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check7.Location = New System.Drawing.Point(940, 598)
        Me.Check7.Name = "Check7"
        Me.Check7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check7.Size = New System.Drawing.Size(69, 16)
        Me.Check7.TabIndex = 61
        Me.Check7.TabStop = False
        Me.Check7.Text = "Check7"
        '
        'Frame4
        '
        Me.Frame4.Controls.Add(Me.rbPurNetRate)
        Me.Frame4.Controls.Add(Me.Option8)
        Me.Frame4.Controls.Add(Me.Option7)
        Me.Frame4.Controls.Add(Me.Option6)
        Me.Frame4.Controls.Add(Me.Option5)
        Me.Frame4.Controls.Add(Me.Option4)
        Me.Frame4.Controls.Add(Me.Label3)
        Me.Frame4.Location = New System.Drawing.Point(6, 118)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(276, 66)
        Me.Frame4.TabIndex = 1
        Me.Frame4.TabStop = False
        '
        'Label3
        '
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(95, 17)
        Me.Label3.TabIndex = 56
        Me.Label3.Text = "Calculation On"
        '
        'Frame16
        '
        Me.Frame16.Controls.Add(Me.GroupBox4)
        Me.Frame16.Controls.Add(Me.GroupBox3)
        Me.Frame16.Controls.Add(Me.GroupBox2)
        Me.Frame16.Controls.Add(Me.txtOtherAdj)
        Me.Frame16.Controls.Add(Me.GroupBox1)
        Me.Frame16.Controls.Add(Me.txtGross)
        Me.Frame16.Controls.Add(Me.txtPrdDis)
        Me.Frame16.Controls.Add(Me.txtProdTAx)
        Me.Frame16.Controls.Add(Me.txtGrossAmt)
        Me.Frame16.Controls.Add(Me.Check10)
        Me.Frame16.Controls.Add(Me.Frame6)
        Me.Frame16.Controls.Add(Me.Check9)
        Me.Frame16.Controls.Add(Me.Command6)
        Me.Frame16.Controls.Add(Me.Frame12)
        Me.Frame16.Controls.Add(Me.Picture2)
        Me.Frame16.Controls.Add(Me.MSHFlexGrid1)
        Me.Frame16.Controls.Add(Me.Label16)
        Me.Frame16.Controls.Add(Me.Label15)
        Me.Frame16.Controls.Add(Me.Label14)
        Me.Frame16.Controls.Add(Me.Label13)
        Me.Frame16.Controls.Add(Me.Label5)
        Me.Frame16.Location = New System.Drawing.Point(5, 221)
        Me.Frame16.Name = "Frame16"
        Me.Frame16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame16.Size = New System.Drawing.Size(911, 299)
        Me.Frame16.TabIndex = 4
        Me.Frame16.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Command8)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Location = New System.Drawing.Point(488, 164)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(180, 71)
        Me.GroupBox4.TabIndex = 129
        Me.GroupBox4.TabStop = False
        '
        'Label9
        '
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Red
        Me.Label9.Location = New System.Drawing.Point(10, 37)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(162, 30)
        Me.Label9.TabIndex = 76
        Me.Label9.Text = "Note:- For compare " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "           Internet required."
        Me.Label9.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(7, 292)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox3.Size = New System.Drawing.Size(658, 52)
        Me.GroupBox3.TabIndex = 8
        Me.GroupBox3.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label47)
        Me.GroupBox2.Controls.Add(Me.txtFooter)
        Me.GroupBox2.Controls.Add(Me.txtHeader)
        Me.GroupBox2.Controls.Add(Me.Label46)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 235)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox2.Size = New System.Drawing.Size(658, 56)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        '
        'Label47
        '
        Me.Label47.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(3, 34)
        Me.Label47.Name = "Label47"
        Me.Label47.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label47.Size = New System.Drawing.Size(52, 20)
        Me.Label47.TabIndex = 50
        Me.Label47.Text = "Footer"
        '
        'Label46
        '
        Me.Label46.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(3, 14)
        Me.Label46.Name = "Label46"
        Me.Label46.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label46.Size = New System.Drawing.Size(67, 20)
        Me.Label46.TabIndex = 50
        Me.Label46.Text = "Header"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtLrNo)
        Me.GroupBox1.Controls.Add(Me.txtThrough)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.MaskEdBox7)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(7, 164)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(245, 71)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        '
        'Label17
        '
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(7, 17)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(54, 17)
        Me.Label17.TabIndex = 117
        Me.Label17.Text = "Lr.No."
        '
        'Label18
        '
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(103, 17)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(51, 17)
        Me.Label18.TabIndex = 121
        Me.Label18.Text = "Lr.Date"
        '
        'Label19
        '
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(6, 44)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(60, 17)
        Me.Label19.TabIndex = 122
        Me.Label19.Text = "Through"
        '
        'Check10
        '
        Me.Check10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check10.Location = New System.Drawing.Point(487, 373)
        Me.Check10.Name = "Check10"
        Me.Check10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check10.Size = New System.Drawing.Size(125, 17)
        Me.Check10.TabIndex = 65
        Me.Check10.TabStop = False
        Me.Check10.Text = "Check9"
        Me.Check10.Visible = False
        '
        'Frame6
        '
        Me.Frame6.Controls.Add(Me.Text7)
        Me.Frame6.Controls.Add(Me.Label10)
        Me.Frame6.Location = New System.Drawing.Point(249, 164)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(237, 71)
        Me.Frame6.TabIndex = 6
        Me.Frame6.TabStop = False
        '
        'Label10
        '
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(13, -15)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(65, 17)
        Me.Label10.TabIndex = 50
        Me.Label10.Text = "Remarks"
        '
        'Check9
        '
        Me.Check9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check9.Location = New System.Drawing.Point(349, 373)
        Me.Check9.Name = "Check9"
        Me.Check9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check9.Size = New System.Drawing.Size(125, 17)
        Me.Check9.TabIndex = 64
        Me.Check9.TabStop = False
        Me.Check9.Text = "Check9"
        Me.Check9.Visible = False
        '
        'Frame12
        '
        Me.Frame12.Controls.Add(Me.Image2)
        Me.Frame12.Controls.Add(Me.Image1)
        Me.Frame12.Location = New System.Drawing.Point(18, 378)
        Me.Frame12.Name = "Frame12"
        Me.Frame12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame12.Size = New System.Drawing.Size(141, 53)
        Me.Frame12.TabIndex = 60
        Me.Frame12.TabStop = False
        Me.Frame12.Text = "Frame3"
        '
        'Image2
        '
        Me.Image2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image2.Image = CType(resources.GetObject("Image2.Image"), System.Drawing.Image)
        Me.Image2.Location = New System.Drawing.Point(36, 20)
        Me.Image2.Name = "Image2"
        Me.Image2.Size = New System.Drawing.Size(12, 10)
        Me.Image2.TabIndex = 0
        Me.Image2.TabStop = False
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(4, 34)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(12, 10)
        Me.Image1.TabIndex = 1
        Me.Image1.TabStop = False
        '
        'Picture2
        '
        Me.Picture2.Controls.Add(Me.Text21)
        Me.Picture2.Controls.Add(Me.Text18)
        Me.Picture2.Location = New System.Drawing.Point(177, 378)
        Me.Picture2.Name = "Picture2"
        Me.Picture2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture2.Size = New System.Drawing.Size(129, 29)
        Me.Picture2.TabIndex = 42
        Me.Picture2.Visible = False
        '
        'Text21
        '
        Me.Text21.AcceptsReturn = True
        Me.Text21.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Text21.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text21.Location = New System.Drawing.Point(4, 0)
        Me.Text21.Name = "Text21"
        Me.Text21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text21.Size = New System.Drawing.Size(105, 15)
        Me.Text21.TabIndex = 44
        Me.Text21.Text = "Text6"
        Me.Text21.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(684, 242)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(70, 17)
        Me.Label16.TabIndex = 88
        Me.Label16.Text = "Oth. Adj."
        '
        'Label15
        '
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(685, 266)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(76, 17)
        Me.Label15.TabIndex = 86
        Me.Label15.Text = "Gross Amt."
        '
        'Label14
        '
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(685, 197)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(68, 17)
        Me.Label14.TabIndex = 84
        Me.Label14.Text = "Prod Dis."
        '
        'Label13
        '
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(685, 219)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(67, 17)
        Me.Label13.TabIndex = 82
        Me.Label13.Text = "Prod Tax"
        '
        'Label5
        '
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(685, 172)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(65, 17)
        Me.Label5.TabIndex = 73
        Me.Label5.Text = "Net Amt."
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(440, 0)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(54, 16)
        Me.Label37.TabIndex = 124
        Me.Label37.Text = "Cur.Qty."
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(393, 0)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(18, 16)
        Me.Label36.TabIndex = 123
        Me.Label36.Text = "In"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(328, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(65, 16)
        Me.Label35.TabIndex = 122
        Me.Label35.Text = "Purchase"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(284, 0)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(28, 16)
        Me.Label34.TabIndex = 121
        Me.Label34.Text = "Out"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(234, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(43, 16)
        Me.Label33.TabIndex = 120
        Me.Label33.Text = "Sales"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(173, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(59, 16)
        Me.Label32.TabIndex = 119
        Me.Label32.Text = "Opening"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(108, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(65, 16)
        Me.Label26.TabIndex = 118
        Me.Label26.Text = "Expected"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(54, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(56, 16)
        Me.Label25.TabIndex = 117
        Me.Label25.Text = "Max Qty"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(6, -1)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(52, 16)
        Me.Label24.TabIndex = 116
        Me.Label24.Text = "Min Qty"
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Bisque
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Location = New System.Drawing.Point(109, 19)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(57, 19)
        Me.Label23.TabIndex = 112
        '
        'Timer2
        '
        Me.Timer2.Enabled = True
        Me.Timer2.Interval = 1
        '
        'Frame5
        '
        Me.Frame5.CausesValidation = False
        Me.Frame5.Controls.Add(Me.txtTmp)
        Me.Frame5.Controls.Add(Me.Command4)
        Me.Frame5.Controls.Add(Me.Text8)
        Me.Frame5.Controls.Add(Me.Command2)
        Me.Frame5.Controls.Add(Me.Command1)
        Me.Frame5.Controls.Add(Me.Command3)
        Me.Frame5.Location = New System.Drawing.Point(507, 517)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(406, 45)
        Me.Frame5.TabIndex = 6
        Me.Frame5.TabStop = False
        '
        'txtTmp
        '
        Me.txtTmp.AcceptsReturn = True
        Me.txtTmp.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTmp.Location = New System.Drawing.Point(591, 12)
        Me.txtTmp.Name = "txtTmp"
        Me.txtTmp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTmp.Size = New System.Drawing.Size(33, 22)
        Me.txtTmp.TabIndex = 116
        Me.txtTmp.Visible = False
        '
        'Text8
        '
        Me.Text8.AcceptsReturn = True
        Me.Text8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text8.Location = New System.Drawing.Point(200, 80)
        Me.Text8.Name = "Text8"
        Me.Text8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text8.Size = New System.Drawing.Size(65, 22)
        Me.Text8.TabIndex = 30
        Me.Text8.TabStop = False
        Me.Text8.Text = "Text3"
        Me.Text8.Visible = False
        '
        'lblinvno
        '
        Me.lblinvno.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblinvno.Location = New System.Drawing.Point(8, 560)
        Me.lblinvno.Name = "lblinvno"
        Me.lblinvno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblinvno.Size = New System.Drawing.Size(129, 17)
        Me.lblinvno.TabIndex = 90
        Me.lblinvno.Visible = False
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label44.Location = New System.Drawing.Point(960, 9)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(45, 13)
        Me.Label44.TabIndex = 126
        Me.Label44.Text = "Label44"
        Me.Label44.Visible = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(0, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(921, 610)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label12)
        Me.TabPage1.Controls.Add(Me.Command14)
        Me.TabPage1.Controls.Add(Me.Frame9)
        Me.TabPage1.Controls.Add(Me.txtSalesPer)
        Me.TabPage1.Controls.Add(Me.TabControl2)
        Me.TabPage1.Controls.Add(Me.Frame1)
        Me.TabPage1.Controls.Add(Me.txtQty)
        Me.TabPage1.Controls.Add(Me.chkAutoCompare)
        Me.TabPage1.Controls.Add(Me.Frame7)
        Me.TabPage1.Controls.Add(Me.framePrvOrd)
        Me.TabPage1.Controls.Add(Me.chkPrdFilter)
        Me.TabPage1.Controls.Add(Me.Check7)
        Me.TabPage1.Controls.Add(Me.asFrameF2)
        Me.TabPage1.Controls.Add(Me.Frame4)
        Me.TabPage1.Controls.Add(Me.Frame16)
        Me.TabPage1.Controls.Add(Me.Frame5)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(913, 581)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Purchase Order Entry"
        '
        'Frame9
        '
        Me.Frame9.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame9.Controls.Add(Me.Label37)
        Me.Frame9.Controls.Add(Me.Label26)
        Me.Frame9.Controls.Add(Me.Label36)
        Me.Frame9.Controls.Add(Me.Label31)
        Me.Frame9.Controls.Add(Me.Label35)
        Me.Frame9.Controls.Add(Me.Label30)
        Me.Frame9.Controls.Add(Me.Label34)
        Me.Frame9.Controls.Add(Me.Label29)
        Me.Frame9.Controls.Add(Me.Label33)
        Me.Frame9.Controls.Add(Me.Label28)
        Me.Frame9.Controls.Add(Me.Label32)
        Me.Frame9.Controls.Add(Me.Label27)
        Me.Frame9.Controls.Add(Me.Label23)
        Me.Frame9.Controls.Add(Me.Label25)
        Me.Frame9.Controls.Add(Me.Label22)
        Me.Frame9.Controls.Add(Me.Label24)
        Me.Frame9.Controls.Add(Me.Label21)
        Me.Frame9.Controls.Add(Me.Label20)
        Me.Frame9.Location = New System.Drawing.Point(6, 524)
        Me.Frame9.Name = "Frame9"
        Me.Frame9.Size = New System.Drawing.Size(496, 42)
        Me.Frame9.TabIndex = 126
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage5)
        Me.TabControl2.Controls.Add(Me.TabPage6)
        Me.TabControl2.Location = New System.Drawing.Point(284, 6)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(632, 220)
        Me.TabControl2.TabIndex = 2
        '
        'TabPage5
        '
        Me.TabPage5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage5.Controls.Add(Me.Frame3)
        Me.TabPage5.Location = New System.Drawing.Point(4, 25)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(624, 191)
        Me.TabPage5.TabIndex = 0
        Me.TabPage5.Text = "Criteria For Automatic Order Generation"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame3.Controls.Add(Me.Panel9)
        Me.Frame3.Controls.Add(Me.Panel5)
        Me.Frame3.Controls.Add(Me.Panel4)
        Me.Frame3.Controls.Add(Me.Panel3)
        Me.Frame3.Controls.Add(Me.Label42)
        Me.Frame3.Controls.Add(Me.Check3)
        Me.Frame3.Controls.Add(Me.Label43)
        Me.Frame3.Controls.Add(Me.Command5)
        Me.Frame3.Controls.Add(Me.Text15)
        Me.Frame3.Controls.Add(Me.Check8)
        Me.Frame3.Controls.Add(Me.Text14)
        Me.Frame3.Controls.Add(Me.Check6)
        Me.Frame3.Controls.Add(Me.Frame2)
        Me.Frame3.Controls.Add(Me.Check5)
        Me.Frame3.Controls.Add(Me.Check4)
        Me.Frame3.Controls.Add(Me.Picture1)
        Me.Frame3.Controls.Add(Me.MaskEdBox3)
        Me.Frame3.Controls.Add(Me.MaskEdBox4)
        Me.Frame3.Controls.Add(Me.DateTimePicker1)
        Me.Frame3.Controls.Add(Me.DateTimePicker2)
        Me.Frame3.Location = New System.Drawing.Point(-2, -8)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(640, 202)
        Me.Frame3.TabIndex = 2
        Me.Frame3.TabStop = False
        '
        'Panel9
        '
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Location = New System.Drawing.Point(425, 115)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(1, 26)
        Me.Panel9.TabIndex = 127
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Location = New System.Drawing.Point(234, 113)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(361, 1)
        Me.Panel5.TabIndex = 95
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Location = New System.Drawing.Point(234, 69)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(358, 1)
        Me.Panel4.TabIndex = 94
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Location = New System.Drawing.Point(234, 41)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(357, 1)
        Me.Panel3.TabIndex = 93
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(331, 19)
        Me.Label42.Name = "Label42"
        Me.Label42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label42.Size = New System.Drawing.Size(39, 16)
        Me.Label42.TabIndex = 91
        Me.Label42.Text = "From"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(477, 19)
        Me.Label43.Name = "Label43"
        Me.Label43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label43.Size = New System.Drawing.Size(25, 16)
        Me.Label43.TabIndex = 92
        Me.Label43.Text = "To"
        '
        'Frame2
        '
        Me.Frame2.Controls.Add(Me.ListOrderLevel)
        Me.Frame2.Controls.Add(Me.TextOrderLevelNo)
        Me.Frame2.Controls.Add(Me.TextOrderLevel)
        Me.Frame2.Controls.Add(Me.lblOrderLevel)
        Me.Frame2.Controls.Add(Me.Command9)
        Me.Frame2.Controls.Add(Me.Text11)
        Me.Frame2.Controls.Add(Me.List1)
        Me.Frame2.Controls.Add(Me.Text10)
        Me.Frame2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.Location = New System.Drawing.Point(7, 10)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(181, 184)
        Me.Frame2.TabIndex = 1
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Select Company For Order"
        '
        'TextOrderLevelNo
        '
        Me.TextOrderLevelNo.AcceptsReturn = True
        Me.TextOrderLevelNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextOrderLevelNo.Location = New System.Drawing.Point(112, 112)
        Me.TextOrderLevelNo.Name = "TextOrderLevelNo"
        Me.TextOrderLevelNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextOrderLevelNo.Size = New System.Drawing.Size(63, 22)
        Me.TextOrderLevelNo.TabIndex = 129
        Me.TextOrderLevelNo.TabStop = False
        Me.TextOrderLevelNo.Visible = False
        '
        'lblOrderLevel
        '
        Me.lblOrderLevel.AutoSize = True
        Me.lblOrderLevel.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOrderLevel.Location = New System.Drawing.Point(4, 98)
        Me.lblOrderLevel.Name = "lblOrderLevel"
        Me.lblOrderLevel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOrderLevel.Size = New System.Drawing.Size(100, 16)
        Me.lblOrderLevel.TabIndex = 131
        Me.lblOrderLevel.Text = "Level Selection"
        '
        'Text11
        '
        Me.Text11.AcceptsReturn = True
        Me.Text11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text11.Location = New System.Drawing.Point(32, 136)
        Me.Text11.Name = "Text11"
        Me.Text11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text11.Size = New System.Drawing.Size(77, 22)
        Me.Text11.TabIndex = 57
        Me.Text11.TabStop = False
        Me.Text11.Visible = False
        '
        'Text10
        '
        Me.Text10.AcceptsReturn = True
        Me.Text10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text10.Location = New System.Drawing.Point(4, 20)
        Me.Text10.Name = "Text10"
        Me.Text10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text10.Size = New System.Drawing.Size(171, 22)
        Me.Text10.TabIndex = 3
        '
        'Picture1
        '
        Me.Picture1.Controls.Add(Me.Text4)
        Me.Picture1.Controls.Add(Me.Text3)
        Me.Picture1.Controls.Add(Me.MaskEdBox2)
        Me.Picture1.Controls.Add(Me.Label8)
        Me.Picture1.Controls.Add(Me.Label7)
        Me.Picture1.Controls.Add(Me.Label6)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Location = New System.Drawing.Point(352, 73)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(237, 37)
        Me.Picture1.TabIndex = 10
        '
        'Label8
        '
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(164, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(79, 21)
        Me.Label8.TabIndex = 39
        Me.Label8.Text = "Stock Days"
        '
        'Label7
        '
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(96, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(73, 21)
        Me.Label7.TabIndex = 38
        Me.Label7.Text = "Sale Days"
        '
        'Label6
        '
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(94, 21)
        Me.Label6.TabIndex = 37
        Me.Label6.Text = "Effective From"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.CustomFormat = "dd/MM/yyyy"
        Me.DateTimePicker1.Enabled = False
        Me.DateTimePicker1.Font = New System.Drawing.Font("Courier New", 9.75!)
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Location = New System.Drawing.Point(369, 16)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(109, 22)
        Me.DateTimePicker1.TabIndex = 101
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.CustomFormat = "dd/MM/yyyy"
        Me.DateTimePicker2.Enabled = False
        Me.DateTimePicker2.Font = New System.Drawing.Font("Courier New", 9.75!)
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker2.Location = New System.Drawing.Point(500, 16)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(111, 22)
        Me.DateTimePicker2.TabIndex = 102
        '
        'TabPage6
        '
        Me.TabPage6.BackColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(162, Byte), Integer))
        Me.TabPage6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage6.Controls.Add(Me.rbLoadSheetAll)
        Me.TabPage6.Controls.Add(Me.rbLoadSheetBySalesMan)
        Me.TabPage6.Controls.Add(Me.Button2)
        Me.TabPage6.Controls.Add(Me.chkBySale)
        Me.TabPage6.Controls.Add(Me.Label41)
        Me.TabPage6.Controls.Add(Me.Label50)
        Me.TabPage6.Controls.Add(Me.maskEdLoadFrom)
        Me.TabPage6.Controls.Add(Me.maskEdLoadTo)
        Me.TabPage6.Controls.Add(Me.dtpLoadFrom)
        Me.TabPage6.Controls.Add(Me.dtpLoadTo)
        Me.TabPage6.Location = New System.Drawing.Point(4, 25)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(624, 191)
        Me.TabPage6.TabIndex = 1
        Me.TabPage6.Text = "Create Van Loading Sheet "
        '
        'chkBySale
        '
        Me.chkBySale.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkBySale.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBySale.Location = New System.Drawing.Point(421, -25)
        Me.chkBySale.Name = "chkBySale"
        Me.chkBySale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkBySale.Size = New System.Drawing.Size(75, 20)
        Me.chkBySale.TabIndex = 89
        Me.chkBySale.Text = "By Sale"
        Me.chkBySale.Visible = False
        '
        'Label41
        '
        Me.Label41.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(247, 57)
        Me.Label41.Name = "Label41"
        Me.Label41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label41.Size = New System.Drawing.Size(29, 21)
        Me.Label41.TabIndex = 96
        Me.Label41.Text = "To"
        '
        'Label50
        '
        Me.Label50.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.Location = New System.Drawing.Point(67, 54)
        Me.Label50.Name = "Label50"
        Me.Label50.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label50.Size = New System.Drawing.Size(40, 21)
        Me.Label50.TabIndex = 95
        Me.Label50.Text = "From"
        '
        'dtpLoadFrom
        '
        Me.dtpLoadFrom.CustomFormat = "dd/MM/yyyy"
        Me.dtpLoadFrom.Font = New System.Drawing.Font("Courier New", 9.75!)
        Me.dtpLoadFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpLoadFrom.Location = New System.Drawing.Point(109, 55)
        Me.dtpLoadFrom.Name = "dtpLoadFrom"
        Me.dtpLoadFrom.Size = New System.Drawing.Size(130, 22)
        Me.dtpLoadFrom.TabIndex = 100
        '
        'dtpLoadTo
        '
        Me.dtpLoadTo.CustomFormat = "dd/MM/yyyy"
        Me.dtpLoadTo.Font = New System.Drawing.Font("Courier New", 9.75!)
        Me.dtpLoadTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpLoadTo.Location = New System.Drawing.Point(276, 55)
        Me.dtpLoadTo.Name = "dtpLoadTo"
        Me.dtpLoadTo.Size = New System.Drawing.Size(129, 22)
        Me.dtpLoadTo.TabIndex = 101
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Panel7)
        Me.TabPage2.Controls.Add(Me.Panel6)
        Me.TabPage2.Controls.Add(Me.Panel2)
        Me.TabPage2.Controls.Add(Me.Panel1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(913, 581)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Important Information"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Panel7
        '
        Me.Panel7.BackgroundImage = My.Resources.Resources.header_bg
        Me.Panel7.Controls.Add(Me.Label53)
        Me.Panel7.Location = New System.Drawing.Point(7, 3)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(906, 28)
        Me.Panel7.TabIndex = 94
        '
        'Panel6
        '
        Me.Panel6.BackgroundImage = My.Resources.Resources.header_bg
        Me.Panel6.Controls.Add(Me.Label48)
        Me.Panel6.Location = New System.Drawing.Point(7, 223)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(904, 28)
        Me.Panel6.TabIndex = 93
        '
        'Label48
        '
        Me.Label48.BackColor = System.Drawing.Color.Transparent
        Me.Label48.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.ForeColor = System.Drawing.Color.PapayaWhip
        Me.Label48.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label48.Location = New System.Drawing.Point(5, 4)
        Me.Label48.Name = "Label48"
        Me.Label48.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label48.Size = New System.Drawing.Size(345, 21)
        Me.Label48.TabIndex = 91
        Me.Label48.Text = "Order Important Information Detail"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.DataGridView2)
        Me.Panel2.Location = New System.Drawing.Point(7, 251)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(907, 381)
        Me.Panel2.TabIndex = 1
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView2.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dc1, Me.dc2, Me.dc3, Me.dc4, Me.dc5, Me.dc6, Me.dc7, Me.dc8})
        Me.DataGridView2.EnableHeadersVisualStyles = False
        Me.DataGridView2.GridColor = System.Drawing.Color.Silver
        Me.DataGridView2.Location = New System.Drawing.Point(-1, 0)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.Size = New System.Drawing.Size(905, 380)
        Me.DataGridView2.TabIndex = 0
        '
        'dc1
        '
        Me.dc1.HeaderText = "Order NO"
        Me.dc1.Name = "dc1"
        Me.dc1.ReadOnly = True
        '
        'dc2
        '
        Me.dc2.HeaderText = "Product Name"
        Me.dc2.Name = "dc2"
        Me.dc2.ReadOnly = True
        Me.dc2.Width = 150
        '
        'dc3
        '
        Me.dc3.HeaderText = "Qty"
        Me.dc3.Name = "dc3"
        Me.dc3.ReadOnly = True
        Me.dc3.Width = 80
        '
        'dc4
        '
        Me.dc4.HeaderText = "Rate"
        Me.dc4.Name = "dc4"
        Me.dc4.ReadOnly = True
        Me.dc4.Width = 80
        '
        'dc5
        '
        Me.dc5.HeaderText = "Net Amount"
        Me.dc5.Name = "dc5"
        Me.dc5.ReadOnly = True
        Me.dc5.Width = 110
        '
        'dc6
        '
        Me.dc6.HeaderText = "Order Criteria"
        Me.dc6.Name = "dc6"
        Me.dc6.ReadOnly = True
        Me.dc6.Width = 130
        '
        'dc7
        '
        Me.dc7.HeaderText = "Supplier Type"
        Me.dc7.Name = "dc7"
        Me.dc7.ReadOnly = True
        Me.dc7.Width = 120
        '
        'dc8
        '
        Me.dc8.HeaderText = "Best Supplier"
        Me.dc8.Name = "dc8"
        Me.dc8.ReadOnly = True
        Me.dc8.Width = 190
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.DataGridView1)
        Me.Panel1.Location = New System.Drawing.Point(7, 30)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(910, 187)
        Me.Panel1.TabIndex = 0
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.c1, Me.c2, Me.c3, Me.c4, Me.c5, Me.c6, Me.c7})
        Me.DataGridView1.EnableHeadersVisualStyles = False
        Me.DataGridView1.GridColor = System.Drawing.Color.Silver
        Me.DataGridView1.Location = New System.Drawing.Point(-1, -1)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.Size = New System.Drawing.Size(907, 187)
        Me.DataGridView1.TabIndex = 0
        '
        'c1
        '
        Me.c1.HeaderText = "Order NO"
        Me.c1.Name = "c1"
        Me.c1.ReadOnly = True
        '
        'c2
        '
        Me.c2.HeaderText = "Order Date"
        Me.c2.Name = "c2"
        Me.c2.ReadOnly = True
        '
        'c3
        '
        Me.c3.HeaderText = "Supplier Name"
        Me.c3.Name = "c3"
        Me.c3.ReadOnly = True
        Me.c3.Width = 200
        '
        'c4
        '
        Me.c4.HeaderText = "No of Item"
        Me.c4.Name = "c4"
        Me.c4.ReadOnly = True
        '
        'c5
        '
        Me.c5.HeaderText = "Amount"
        Me.c5.Name = "c5"
        Me.c5.ReadOnly = True
        '
        'c6
        '
        Me.c6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.c6.HeaderText = "E-Mail"
        Me.c6.Name = "c6"
        Me.c6.ReadOnly = True
        Me.c6.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.c6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.c6.Text = "Send"
        Me.c6.UseColumnTextForButtonValue = True
        '
        'c7
        '
        Me.c7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.c7.HeaderText = "SMS"
        Me.c7.Name = "c7"
        Me.c7.ReadOnly = True
        Me.c7.Text = "Send"
        Me.c7.UseColumnTextForButtonValue = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Panel8)
        Me.TabPage3.Controls.Add(Me.Button1)
        Me.TabPage3.Controls.Add(Me.TextBox3)
        Me.TabPage3.Controls.Add(Me.Label49)
        Me.TabPage3.Controls.Add(Me.DataGridView3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(913, 581)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Previous Order Status"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Panel8
        '
        Me.Panel8.BackgroundImage = My.Resources.Resources.header_bg
        Me.Panel8.Controls.Add(Me.Label51)
        Me.Panel8.Location = New System.Drawing.Point(3, 3)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(913, 30)
        Me.Panel8.TabIndex = 95
        '
        'Label49
        '
        Me.Label49.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.Location = New System.Drawing.Point(7, 46)
        Me.Label49.Name = "Label49"
        Me.Label49.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label49.Size = New System.Drawing.Size(126, 17)
        Me.Label49.TabIndex = 34
        Me.Label49.Text = "Master Order No"
        '
        'DataGridView3
        '
        Me.DataGridView3.AllowUserToDeleteRows = False
        Me.DataGridView3.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView3.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView3.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.Column1, Me.Column2, Me.Column3})
        Me.DataGridView3.EnableHeadersVisualStyles = False
        Me.DataGridView3.GridColor = System.Drawing.Color.Silver
        Me.DataGridView3.Location = New System.Drawing.Point(3, 72)
        Me.DataGridView3.Name = "DataGridView3"
        Me.DataGridView3.ReadOnly = True
        Me.DataGridView3.Size = New System.Drawing.Size(912, 510)
        Me.DataGridView3.TabIndex = 1
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Order NO"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Order Date"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Supplier Name"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Width = 200
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "Product"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Width = 200
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "Qty"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Width = 80
        '
        'Column1
        '
        Me.Column1.HeaderText = "Received"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 90
        '
        'Column2
        '
        Me.Column2.HeaderText = "Cancel"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 70
        '
        'Column3
        '
        Me.Column3.HeaderText = "In Transit"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Button6)
        Me.TabPage4.Controls.Add(Me.Button5)
        Me.TabPage4.Controls.Add(Me.Button4)
        Me.TabPage4.Controls.Add(Me.Button3)
        Me.TabPage4.Location = New System.Drawing.Point(4, 25)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(913, 581)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Update Master"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'SK_FrmOrder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1014, 717)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Label44)
        Me.Controls.Add(Me.lblinvno)
        Me.Controls.Add(Me.Text12)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(4, 30)
        Me.Name = "SK_FrmOrder"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Purchase Order (E/M/D)"
        Me.ToolTip1.SetToolTip(Me, "By Stock No. Of Days")
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.asFrameF2.ResumeLayout(False)
        Me.asFrameF2.PerformLayout()
        CType(Me.asGridQtyF2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.framePrvOrd.ResumeLayout(False)
        Me.framePrvOrd.PerformLayout()
        CType(Me.MSHPrevOrd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame7.ResumeLayout(False)
        CType(Me.MSHFlexGrid3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.Frame4.ResumeLayout(False)
        Me.Frame16.ResumeLayout(False)
        Me.Frame16.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Frame6.ResumeLayout(False)
        Me.Frame6.PerformLayout()
        Me.Frame12.ResumeLayout(False)
        CType(Me.Image2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Picture2.ResumeLayout(False)
        Me.Picture2.PerformLayout()
        Me.Frame5.ResumeLayout(False)
        Me.Frame5.PerformLayout()
        CType(Me.lblPrdName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPrdNameaa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.Frame9.ResumeLayout(False)
        Me.Frame9.PerformLayout()
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Picture1.ResumeLayout(False)
        Me.Picture1.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
