Partial Class Sk_FrmProdStockOpening
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Sk_FrmProdStockOpening))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ChkProductImage = New System.Windows.Forms.CheckBox()
        Me.TxtInvNo = New System.Windows.Forms.TextBox()
        Me.TxtSupplier = New System.Windows.Forms.TextBox()
        Me.TxtRack = New System.Windows.Forms.TextBox()
        Me.TxtPack2 = New System.Windows.Forms.TextBox()
        Me.TxtPack1 = New System.Windows.Forms.TextBox()
        Me.TxtMaskInvdate = New System.Windows.Forms.MaskedTextBox()
        Me.Text29 = New System.Windows.Forms.TextBox()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.TxtInstRate = New System.Windows.Forms.TextBox()
        Me.TxtTradeRate = New System.Windows.Forms.TextBox()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Text28 = New System.Windows.Forms.TextBox()
        Me.TxtGodown = New System.Windows.Forms.TextBox()
        Me.Command12 = New System.Windows.Forms.Button()
        Me.Text16 = New System.Windows.Forms.TextBox()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me.Text9 = New System.Windows.Forms.TextBox()
        Me.Text8 = New System.Windows.Forms.TextBox()
        Me.Text7 = New System.Windows.Forms.TextBox()
        Me.Text6 = New System.Windows.Forms.TextBox()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.MaskEdBox1 = New System.Windows.Forms.MaskedTextBox()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Text18 = New System.Windows.Forms.TextBox()
        Me.TxtGroupname = New System.Windows.Forms.TextBox()
        Me.CmdDelete = New System.Windows.Forms.Button()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.RdbNoModification = New System.Windows.Forms.RadioButton()
        Me.TxtPno1 = New System.Windows.Forms.TextBox()
        Me.CmdUpdateImage = New System.Windows.Forms.Button()
        Me.TxtRemoveFileName = New System.Windows.Forms.TextBox()
        Me.Text53 = New System.Windows.Forms.TextBox()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Text30 = New System.Windows.Forms.TextBox()
        Me.TxtCreteria = New System.Windows.Forms.TextBox()
        Me.Check2 = New System.Windows.Forms.CheckBox()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.TxtSuplierNo = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TxtGodownNo = New System.Windows.Forms.TextBox()
        Me.Text27 = New System.Windows.Forms.TextBox()
        Me.Text26 = New System.Windows.Forms.TextBox()
        Me.Text25 = New System.Windows.Forms.TextBox()
        Me.Text24 = New System.Windows.Forms.TextBox()
        Me.Text23 = New System.Windows.Forms.TextBox()
        Me.Text22 = New System.Windows.Forms.TextBox()
        Me.Text20 = New System.Windows.Forms.TextBox()
        Me.Text19 = New System.Windows.Forms.TextBox()
        Me.Text17 = New System.Windows.Forms.TextBox()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.Text15 = New System.Windows.Forms.TextBox()
        Me.Text14 = New System.Windows.Forms.TextBox()
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.Text11 = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.LblCQty = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Frame16 = New System.Windows.Forms.GroupBox()
        Me.Picture2 = New System.Windows.Forms.Panel()
        Me.Text21 = New System.Windows.Forms.TextBox()
        Me.MaskEdBox2 = New System.Windows.Forms.MaskedTextBox()
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.FrmShowPicture = New System.Windows.Forms.Panel()
        Me.Picture1 = New System.Windows.Forms.Panel()
        Me.Line2 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Shape9 = New System.Windows.Forms.Label()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Frame5 = New System.Windows.Forms.Panel()
        Me.Text12 = New System.Windows.Forms.TextBox()
        Me.TxtgroupNo = New System.Windows.Forms.TextBox()
        Me.cd1Open = New System.Windows.Forms.OpenFileDialog()
        Me.cd1Save = New System.Windows.Forms.SaveFileDialog()
        Me.cd1Font = New System.Windows.Forms.FontDialog()
        Me.cd1Color = New System.Windows.Forms.ColorDialog()
        Me.cd1Print = New System.Windows.Forms.PrintDialog()
        Me.PBar1 = New System.Windows.Forms.ProgressBar()
        Me.LblMessageBox = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Lblforf2 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Image2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RdbAllowModification = New System.Windows.Forms.RadioButton()
        Me.RdbAllowModificationbySave = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RdbProductModification = New System.Windows.Forms.RadioButton()
        Me.RdbProductWithStock = New System.Windows.Forms.RadioButton()
        Me.RdbOpStockWithNoStockPrd = New System.Windows.Forms.RadioButton()
        Me.RdbOnlyOpeningStock = New System.Windows.Forms.RadioButton()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame16.SuspendLayout()
        Me.Picture2.SuspendLayout()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrmShowPicture.SuspendLayout()
        Me.Picture1.SuspendLayout()
        Me.Frame5.SuspendLayout()
        CType(Me.Image2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        'ToolTip1
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "STOCK ENTRY"
        'ChkProductImage
        Me.ChkProductImage.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ChkProductImage.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkProductImage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkProductImage.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkProductImage.ForeColor = System.Drawing.Color.Yellow
        Me.ChkProductImage.Location = New System.Drawing.Point(1090, 634)
        Me.ChkProductImage.Name = "ChkProductImage"
        Me.ChkProductImage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkProductImage.Size = New System.Drawing.Size(140, 16)
        Me.ChkProductImage.TabIndex = 105
        Me.ChkProductImage.Text = "View Product Image"
        Me.ToolTip1.SetToolTip(Me.ChkProductImage, "Tick Mark For Billing Lock Of This Product")
        Me.ChkProductImage.UseVisualStyleBackColor = False
        Me.ChkProductImage.Visible = False
        'TxtInvNo
        Me.TxtInvNo.AcceptsReturn = True
        Me.TxtInvNo.BackColor = System.Drawing.SystemColors.Window
        Me.TxtInvNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtInvNo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtInvNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtInvNo.Location = New System.Drawing.Point(564, 9)
        Me.TxtInvNo.MaxLength = 3
        Me.TxtInvNo.Name = "TxtInvNo"
        Me.TxtInvNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtInvNo.Size = New System.Drawing.Size(53, 20)
        Me.TxtInvNo.TabIndex = 20
        Me.ToolTip1.SetToolTip(Me.TxtInvNo, "Please Enter The InvNo.")
        'TxtSupplier
        Me.TxtSupplier.AcceptsReturn = True
        Me.TxtSupplier.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtSupplier.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtSupplier.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSupplier.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtSupplier.Location = New System.Drawing.Point(420, 9)
        Me.TxtSupplier.MaxLength = 20
        Me.TxtSupplier.Name = "TxtSupplier"
        Me.TxtSupplier.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtSupplier.Size = New System.Drawing.Size(106, 20)
        Me.TxtSupplier.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.TxtSupplier, "Enter Or Double Click To Open List For Selection")
        'TxtRack
        Me.TxtRack.AcceptsReturn = True
        Me.TxtRack.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtRack.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtRack.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRack.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtRack.Location = New System.Drawing.Point(261, 9)
        Me.TxtRack.MaxLength = 20
        Me.TxtRack.Name = "TxtRack"
        Me.TxtRack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtRack.Size = New System.Drawing.Size(103, 20)
        Me.TxtRack.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.TxtRack, "Enter Or Double Click To Open List For Selection")
        'TxtPack2
        Me.TxtPack2.AcceptsReturn = True
        Me.TxtPack2.BackColor = System.Drawing.SystemColors.Window
        Me.TxtPack2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPack2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPack2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPack2.Location = New System.Drawing.Point(122, 9)
        Me.TxtPack2.MaxLength = 4
        Me.TxtPack2.Name = "TxtPack2"
        Me.TxtPack2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPack2.Size = New System.Drawing.Size(41, 20)
        Me.TxtPack2.TabIndex = 17
        Me.ToolTip1.SetToolTip(Me.TxtPack2, "Maximum Unit Of The Product Packaging.")
        'TxtPack1
        Me.TxtPack1.AcceptsReturn = True
        Me.TxtPack1.BackColor = System.Drawing.SystemColors.Window
        Me.TxtPack1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPack1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPack1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPack1.Location = New System.Drawing.Point(54, 9)
        Me.TxtPack1.MaxLength = 3
        Me.TxtPack1.Name = "TxtPack1"
        Me.TxtPack1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPack1.Size = New System.Drawing.Size(41, 20)
        Me.TxtPack1.TabIndex = 16
        Me.ToolTip1.SetToolTip(Me.TxtPack1, "Minimum Unit Of The Product Packaging.")
        'TxtMaskInvdate
        Me.TxtMaskInvdate.AllowPromptAsInput = False
        Me.TxtMaskInvdate.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMaskInvdate.Location = New System.Drawing.Point(651, 9)
        Me.TxtMaskInvdate.Mask = "##/##/####"
        Me.TxtMaskInvdate.Name = "TxtMaskInvdate"
        Me.TxtMaskInvdate.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.TxtMaskInvdate.Size = New System.Drawing.Size(92, 22)
        Me.TxtMaskInvdate.TabIndex = 21
        Me.ToolTip1.SetToolTip(Me.TxtMaskInvdate, "Please Enter The InvDate.")
        'Text29
        Me.Text29.AcceptsReturn = True
        Me.Text29.BackColor = System.Drawing.SystemColors.Window
        Me.Text29.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text29.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text29.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text29.Location = New System.Drawing.Point(447, 27)
        Me.Text29.MaxLength = 0
        Me.Text29.Name = "Text29"
        Me.Text29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text29.Size = New System.Drawing.Size(57, 20)
        Me.Text29.TabIndex = 5
        Me.Text29.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text29, "Please Enter The Pcs.")
        'Command2
        Me.Command2.BackColor = System.Drawing.Color.Green
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.Font = New System.Drawing.Font("Webdings", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(168, 57)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(21, 24)
        Me.Command2.TabIndex = 72
        Me.Command2.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command2, "To Add New Godown Click Here")
        Me.Command2.UseVisualStyleBackColor = False
        'TxtInstRate
        Me.TxtInstRate.AcceptsReturn = True
        Me.TxtInstRate.BackColor = System.Drawing.SystemColors.Window
        Me.TxtInstRate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtInstRate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtInstRate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtInstRate.Location = New System.Drawing.Point(663, 28)
        Me.TxtInstRate.MaxLength = 0
        Me.TxtInstRate.Name = "TxtInstRate"
        Me.TxtInstRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtInstRate.Size = New System.Drawing.Size(49, 20)
        Me.TxtInstRate.TabIndex = 9
        Me.TxtInstRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtInstRate, "Please Enter The InstRate.")
        'TxtTradeRate
        Me.TxtTradeRate.AcceptsReturn = True
        Me.TxtTradeRate.BackColor = System.Drawing.SystemColors.Window
        Me.TxtTradeRate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtTradeRate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTradeRate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtTradeRate.Location = New System.Drawing.Point(612, 28)
        Me.TxtTradeRate.MaxLength = 0
        Me.TxtTradeRate.Name = "TxtTradeRate"
        Me.TxtTradeRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtTradeRate.Size = New System.Drawing.Size(49, 20)
        Me.TxtTradeRate.TabIndex = 8
        Me.TxtTradeRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtTradeRate, "Please Enter The TradeRate .")
        'Command1
        Me.Command1.BackColor = System.Drawing.Color.Green
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(945, 18)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(40, 63)
        Me.Command1.TabIndex = 22
        Me.Command1.Text = "&Ok"
        Me.ToolTip1.SetToolTip(Me.Command1, "Click OnOk")
        Me.Command1.UseVisualStyleBackColor = False
        'Text28
        Me.Text28.AcceptsReturn = True
        Me.Text28.BackColor = System.Drawing.SystemColors.Window
        Me.Text28.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text28.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text28.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text28.Location = New System.Drawing.Point(936, 12)
        Me.Text28.MaxLength = 0
        Me.Text28.Name = "Text28"
        Me.Text28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text28.Size = New System.Drawing.Size(46, 20)
        Me.Text28.TabIndex = 67
        Me.ToolTip1.SetToolTip(Me.Text28, "Used to Store Tax Plan for the Calculation of Net Rate")
        Me.Text28.Visible = False
        'TxtGodown
        Me.TxtGodown.AcceptsReturn = True
        Me.TxtGodown.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtGodown.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtGodown.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtGodown.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtGodown.Location = New System.Drawing.Point(57, 57)
        Me.TxtGodown.MaxLength = 20
        Me.TxtGodown.Name = "TxtGodown"
        Me.TxtGodown.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtGodown.Size = New System.Drawing.Size(112, 20)
        Me.TxtGodown.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.TxtGodown, "Enter Or Double Click To Open List For Selection")
        'Command12
        Me.Command12.BackColor = System.Drawing.Color.Green
        Me.Command12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command12.Font = New System.Drawing.Font("Webdings", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command12.Location = New System.Drawing.Point(168, 27)
        Me.Command12.Name = "Command12"
        Me.Command12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command12.Size = New System.Drawing.Size(21, 24)
        Me.Command12.TabIndex = 64
        Me.Command12.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command12, "To Add New Product Click Here")
        Me.Command12.UseVisualStyleBackColor = False
        'Text16
        Me.Text16.AcceptsReturn = True
        Me.Text16.BackColor = System.Drawing.SystemColors.Window
        Me.Text16.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text16.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text16.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text16.Location = New System.Drawing.Point(898, 28)
        Me.Text16.MaxLength = 0
        Me.Text16.Name = "Text16"
        Me.Text16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text16.Size = New System.Drawing.Size(45, 20)
        Me.Text16.TabIndex = 11
        Me.Text16.TabStop = False
        Me.Text16.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text16, "Please Enter The NetRate.")
        'Text10
        Me.Text10.AcceptsReturn = True
        Me.Text10.BackColor = System.Drawing.SystemColors.Window
        Me.Text10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text10.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text10.Location = New System.Drawing.Point(854, 28)
        Me.Text10.MaxLength = 0
        Me.Text10.Name = "Text10"
        Me.Text10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text10.Size = New System.Drawing.Size(41, 20)
        Me.Text10.TabIndex = 14
        Me.Text10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text10, "Please Enter The Excise.")
        'Text9
        Me.Text9.AcceptsReturn = True
        Me.Text9.BackColor = System.Drawing.SystemColors.Window
        Me.Text9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text9.Location = New System.Drawing.Point(818, 28)
        Me.Text9.MaxLength = 0
        Me.Text9.Name = "Text9"
        Me.Text9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text9.Size = New System.Drawing.Size(33, 20)
        Me.Text9.TabIndex = 13
        Me.Text9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text9, "Please Enter The Dis.")
        'Text8
        Me.Text8.AcceptsReturn = True
        Me.Text8.BackColor = System.Drawing.SystemColors.Window
        Me.Text8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text8.Location = New System.Drawing.Point(768, 28)
        Me.Text8.MaxLength = 0
        Me.Text8.Name = "Text8"
        Me.Text8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text8.Size = New System.Drawing.Size(49, 20)
        Me.Text8.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.Text8, "Please Enter The Scheme.")
        'Text7
        Me.Text7.AcceptsReturn = True
        Me.Text7.BackColor = System.Drawing.SystemColors.Window
        Me.Text7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text7.Location = New System.Drawing.Point(714, 28)
        Me.Text7.MaxLength = 0
        Me.Text7.Name = "Text7"
        Me.Text7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text7.Size = New System.Drawing.Size(49, 20)
        Me.Text7.TabIndex = 10
        Me.Text7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text7, "Please Enter The Purchase Rate.")
        'Text6
        Me.Text6.AcceptsReturn = True
        Me.Text6.BackColor = System.Drawing.SystemColors.Window
        Me.Text6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text6.Location = New System.Drawing.Point(560, 28)
        Me.Text6.MaxLength = 0
        Me.Text6.Name = "Text6"
        Me.Text6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text6.Size = New System.Drawing.Size(49, 20)
        Me.Text6.TabIndex = 7
        Me.Text6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text6, "Please Enter The Sale Rate.")
        'Text5
        Me.Text5.AcceptsReturn = True
        Me.Text5.BackColor = System.Drawing.SystemColors.Window
        Me.Text5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text5.Location = New System.Drawing.Point(508, 28)
        Me.Text5.MaxLength = 0
        Me.Text5.Name = "Text5"
        Me.Text5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text5.Size = New System.Drawing.Size(49, 20)
        Me.Text5.TabIndex = 6
        Me.Text5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text5, "Please Enter The M.R.P.")
        'Text4
        Me.Text4.AcceptsReturn = True
        Me.Text4.BackColor = System.Drawing.SystemColors.Window
        Me.Text4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text4.Location = New System.Drawing.Point(397, 28)
        Me.Text4.MaxLength = 0
        Me.Text4.Name = "Text4"
        Me.Text4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text4.Size = New System.Drawing.Size(48, 20)
        Me.Text4.TabIndex = 4
        Me.Text4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text4, "Please Enter The Free Qty.")
        'Text3
        Me.Text3.AcceptsReturn = True
        Me.Text3.BackColor = System.Drawing.SystemColors.Window
        Me.Text3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text3.Location = New System.Drawing.Point(340, 28)
        Me.Text3.MaxLength = 0
        Me.Text3.Name = "Text3"
        Me.Text3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text3.Size = New System.Drawing.Size(54, 20)
        Me.Text3.TabIndex = 3
        Me.Text3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text3, "Please Enter The Op Qty.")
        'Text2
        Me.Text2.AcceptsReturn = True
        Me.Text2.BackColor = System.Drawing.SystemColors.Window
        Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text2.Location = New System.Drawing.Point(192, 28)
        Me.Text2.MaxLength = 0
        Me.Text2.Name = "Text2"
        Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text2.Size = New System.Drawing.Size(77, 20)
        Me.Text2.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.Text2, "Please Enter The Batch No.")
        'Text1
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(6, 28)
        Me.Text1.MaxLength = 0
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(164, 20)
        Me.Text1.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.Text1, "Enter Or Double Click To Open List For Selection")
        'MaskEdBox1
        Me.MaskEdBox1.AllowPromptAsInput = False
        Me.MaskEdBox1.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskEdBox1.Location = New System.Drawing.Point(273, 28)
        Me.MaskEdBox1.Mask = "##/####"
        Me.MaskEdBox1.Name = "MaskEdBox1"
        Me.MaskEdBox1.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskEdBox1.Size = New System.Drawing.Size(65, 22)
        Me.MaskEdBox1.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.MaskEdBox1, "Please Enter The ExpDate.")
        'Image1
        Me.Image1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Location = New System.Drawing.Point(-2, -2)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(99, 76)
        Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Image1.TabIndex = 0
        Me.Image1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Image1, "Diplay Product Image.")
        'Label30
        Me.Label30.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label30.Font = New System.Drawing.Font("Wingdings", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label30.Location = New System.Drawing.Point(65, 1)
        Me.Label30.Name = "Label30"
        Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label30.Size = New System.Drawing.Size(26, 22)
        Me.Label30.TabIndex = 98
        Me.Label30.Text = "û"
        Me.ToolTip1.SetToolTip(Me.Label30, "Click Close button to hide this box.")
        'Text18
        Me.Text18.AcceptsReturn = True
        Me.Text18.BackColor = System.Drawing.SystemColors.Window
        Me.Text18.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Text18.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text18.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text18.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text18.Location = New System.Drawing.Point(12, 92)
        Me.Text18.MaxLength = 80
        Me.Text18.Name = "Text18"
        Me.Text18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text18.Size = New System.Drawing.Size(25, 13)
        Me.Text18.TabIndex = 34
        Me.Text18.TabStop = False
        Me.Text18.Text = "Text6"
        Me.ToolTip1.SetToolTip(Me.Text18, "'F3' For Customize Items, 'F4' For New Creation")
        Me.Text18.Visible = False
        'TxtGroupname
        Me.TxtGroupname.AcceptsReturn = True
        Me.TxtGroupname.BackColor = System.Drawing.SystemColors.Window
        Me.TxtGroupname.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtGroupname.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtGroupname.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtGroupname.Location = New System.Drawing.Point(701, 557)
        Me.TxtGroupname.MaxLength = 0
        Me.TxtGroupname.Name = "TxtGroupname"
        Me.TxtGroupname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtGroupname.Size = New System.Drawing.Size(158, 20)
        Me.TxtGroupname.TabIndex = 85
        Me.ToolTip1.SetToolTip(Me.TxtGroupname, "Maximum Unit Of The Product Packaging.")
        Me.TxtGroupname.Visible = False
        'CmdDelete
        Me.CmdDelete.BackColor = System.Drawing.Color.Lime
        Me.CmdDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdDelete.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdDelete.Location = New System.Drawing.Point(0, 4)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdDelete.Size = New System.Drawing.Size(104, 23)
        Me.CmdDelete.TabIndex = 106
        Me.CmdDelete.Text = "&Delete"
        Me.ToolTip1.SetToolTip(Me.CmdDelete, "Delete Stock Entry(New) Form.")
        Me.CmdDelete.UseVisualStyleBackColor = False
        Me.CmdDelete.Visible = False
        'Command3
        Me.Command3.BackColor = System.Drawing.Color.Lime
        Me.Command3.CausesValidation = False
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Location = New System.Drawing.Point(107, 4)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(104, 23)
        Me.Command3.TabIndex = 24
        Me.Command3.Text = "&Close"
        Me.ToolTip1.SetToolTip(Me.Command3, "Click Or Press Alt+C/R Close Stock Entry(New) Form.")
        Me.Command3.UseVisualStyleBackColor = False
        'RdbNoModification
        Me.RdbNoModification.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RdbNoModification.Checked = True
        Me.RdbNoModification.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RdbNoModification.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RdbNoModification.ForeColor = System.Drawing.Color.Blue
        Me.RdbNoModification.Location = New System.Drawing.Point(431, 9)
        Me.RdbNoModification.Name = "RdbNoModification"
        Me.RdbNoModification.Size = New System.Drawing.Size(129, 22)
        Me.RdbNoModification.TabIndex = 6
        Me.RdbNoModification.TabStop = True
        Me.RdbNoModification.Text = "View Only"
        Me.RdbNoModification.UseVisualStyleBackColor = False
        'TxtPno1
        Me.TxtPno1.AcceptsReturn = True
        Me.TxtPno1.BackColor = System.Drawing.SystemColors.Window
        Me.TxtPno1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPno1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPno1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPno1.Location = New System.Drawing.Point(887, 625)
        Me.TxtPno1.MaxLength = 0
        Me.TxtPno1.Name = "TxtPno1"
        Me.TxtPno1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPno1.Size = New System.Drawing.Size(77, 20)
        Me.TxtPno1.TabIndex = 104
        Me.TxtPno1.Visible = False
        'CmdUpdateImage
        Me.CmdUpdateImage.BackColor = System.Drawing.Color.Lime
        Me.CmdUpdateImage.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdUpdateImage.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdUpdateImage.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdUpdateImage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdUpdateImage.Location = New System.Drawing.Point(1091, 590)
        Me.CmdUpdateImage.Name = "CmdUpdateImage"
        Me.CmdUpdateImage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdUpdateImage.Size = New System.Drawing.Size(119, 25)
        Me.CmdUpdateImage.TabIndex = 103
        Me.CmdUpdateImage.Text = "Update Image"
        Me.CmdUpdateImage.UseVisualStyleBackColor = False
        Me.CmdUpdateImage.Visible = False
        'TxtRemoveFileName
        Me.TxtRemoveFileName.AcceptsReturn = True
        Me.TxtRemoveFileName.BackColor = System.Drawing.SystemColors.Window
        Me.TxtRemoveFileName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtRemoveFileName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRemoveFileName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtRemoveFileName.Location = New System.Drawing.Point(574, 637)
        Me.TxtRemoveFileName.MaxLength = 0
        Me.TxtRemoveFileName.Name = "TxtRemoveFileName"
        Me.TxtRemoveFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtRemoveFileName.Size = New System.Drawing.Size(262, 20)
        Me.TxtRemoveFileName.TabIndex = 102
        Me.TxtRemoveFileName.TabStop = False
        Me.TxtRemoveFileName.Visible = False
        'Text53
        Me.Text53.AcceptsReturn = True
        Me.Text53.BackColor = System.Drawing.SystemColors.Window
        Me.Text53.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text53.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text53.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text53.Location = New System.Drawing.Point(574, 595)
        Me.Text53.MaxLength = 0
        Me.Text53.Name = "Text53"
        Me.Text53.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text53.Size = New System.Drawing.Size(262, 20)
        Me.Text53.TabIndex = 101
        Me.Text53.TabStop = False
        Me.Text53.Visible = False
        'Command5
        Me.Command5.BackColor = System.Drawing.Color.Lime
        Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command5.Location = New System.Drawing.Point(6, 105)
        Me.Command5.Name = "Command5"
        Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command5.Size = New System.Drawing.Size(77, 25)
        Me.Command5.TabIndex = 100
        Me.Command5.Text = "BROWSER"
        Me.Command5.UseVisualStyleBackColor = False
        Me.Command5.Visible = False
        'Command4
        Me.Command4.BackColor = System.Drawing.Color.Lime
        Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command4.Location = New System.Drawing.Point(1045, 556)
        Me.Command4.Name = "Command4"
        Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command4.Size = New System.Drawing.Size(89, 25)
        Me.Command4.TabIndex = 99
        Me.Command4.Text = "&Edit Image"
        Me.Command4.UseVisualStyleBackColor = False
        Me.Command4.Visible = False
        'Text30
        Me.Text30.AcceptsReturn = True
        Me.Text30.BackColor = System.Drawing.SystemColors.Window
        Me.Text30.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text30.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text30.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text30.Location = New System.Drawing.Point(825, 578)
        Me.Text30.MaxLength = 0
        Me.Text30.Name = "Text30"
        Me.Text30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text30.Size = New System.Drawing.Size(77, 20)
        Me.Text30.TabIndex = 87
        Me.Text30.Visible = False
        'TxtCreteria
        Me.TxtCreteria.AcceptsReturn = True
        Me.TxtCreteria.BackColor = System.Drawing.SystemColors.Window
        Me.TxtCreteria.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCreteria.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCreteria.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCreteria.Location = New System.Drawing.Point(856, 604)
        Me.TxtCreteria.MaxLength = 0
        Me.TxtCreteria.Name = "TxtCreteria"
        Me.TxtCreteria.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCreteria.Size = New System.Drawing.Size(152, 20)
        Me.TxtCreteria.TabIndex = 84
        Me.TxtCreteria.Visible = False
        'Check2
        Me.Check2.BackColor = System.Drawing.SystemColors.Control
        Me.Check2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.Location = New System.Drawing.Point(368, 606)
        Me.Check2.Name = "Check2"
        Me.Check2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check2.Size = New System.Drawing.Size(105, 17)
        Me.Check2.TabIndex = 63
        Me.Check2.TabStop = False
        Me.Check2.Text = "Check2"
        Me.Check2.UseVisualStyleBackColor = False
        Me.Check2.Visible = False
        'Frame3
        Me.Frame3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame3.Controls.Add(Me.Frame1)
        Me.Frame3.Controls.Add(Me.Text29)
        Me.Frame3.Controls.Add(Me.Command2)
        Me.Frame3.Controls.Add(Me.TxtInstRate)
        Me.Frame3.Controls.Add(Me.TxtTradeRate)
        Me.Frame3.Controls.Add(Me.Command1)
        Me.Frame3.Controls.Add(Me.Text28)
        Me.Frame3.Controls.Add(Me.TxtGodownNo)
        Me.Frame3.Controls.Add(Me.TxtGodown)
        Me.Frame3.Controls.Add(Me.Command12)
        Me.Frame3.Controls.Add(Me.Text27)
        Me.Frame3.Controls.Add(Me.Text26)
        Me.Frame3.Controls.Add(Me.Text25)
        Me.Frame3.Controls.Add(Me.Text24)
        Me.Frame3.Controls.Add(Me.Text23)
        Me.Frame3.Controls.Add(Me.Text22)
        Me.Frame3.Controls.Add(Me.Text20)
        Me.Frame3.Controls.Add(Me.Text19)
        Me.Frame3.Controls.Add(Me.Text17)
        Me.Frame3.Controls.Add(Me.Text16)
        Me.Frame3.Controls.Add(Me.Check1)
        Me.Frame3.Controls.Add(Me.Text15)
        Me.Frame3.Controls.Add(Me.Text14)
        Me.Frame3.Controls.Add(Me.Text13)
        Me.Frame3.Controls.Add(Me.Text11)
        Me.Frame3.Controls.Add(Me.Text10)
        Me.Frame3.Controls.Add(Me.Text9)
        Me.Frame3.Controls.Add(Me.Text8)
        Me.Frame3.Controls.Add(Me.Text7)
        Me.Frame3.Controls.Add(Me.Text6)
        Me.Frame3.Controls.Add(Me.Text5)
        Me.Frame3.Controls.Add(Me.Text4)
        Me.Frame3.Controls.Add(Me.Text3)
        Me.Frame3.Controls.Add(Me.Text2)
        Me.Frame3.Controls.Add(Me.Text1)
        Me.Frame3.Controls.Add(Me.MaskEdBox1)
        Me.Frame3.Controls.Add(Me.Label19)
        Me.Frame3.Controls.Add(Me.Label18)
        Me.Frame3.Controls.Add(Me.Label17)
        Me.Frame3.Controls.Add(Me.LblCQty)
        Me.Frame3.Controls.Add(Me.Label16)
        Me.Frame3.Controls.Add(Me.Label14)
        Me.Frame3.Controls.Add(Me.Label15)
        Me.Frame3.Controls.Add(Me.Label11)
        Me.Frame3.Controls.Add(Me.Label10)
        Me.Frame3.Controls.Add(Me.Label9)
        Me.Frame3.Controls.Add(Me.Label8)
        Me.Frame3.Controls.Add(Me.Label7)
        Me.Frame3.Controls.Add(Me.Label6)
        Me.Frame3.Controls.Add(Me.Label4)
        Me.Frame3.Controls.Add(Me.Label3)
        Me.Frame3.Controls.Add(Me.Label2)
        Me.Frame3.Controls.Add(Me.Label1)
        Me.Frame3.Controls.Add(Me.Label5)
        Me.Frame3.Location = New System.Drawing.Point(3, -18)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(990, 9)
        Me.Frame3.TabIndex = 25
        Me.Frame3.TabStop = False
        Me.Frame3.Visible = False
        'Frame1
        Me.Frame1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame1.Controls.Add(Me.TxtSuplierNo)
        Me.Frame1.Controls.Add(Me.TxtInvNo)
        Me.Frame1.Controls.Add(Me.TxtSupplier)
        Me.Frame1.Controls.Add(Me.TxtRack)
        Me.Frame1.Controls.Add(Me.TxtPack2)
        Me.Frame1.Controls.Add(Me.TxtPack1)
        Me.Frame1.Controls.Add(Me.TxtMaskInvdate)
        Me.Frame1.Controls.Add(Me.Label26)
        Me.Frame1.Controls.Add(Me.Label25)
        Me.Frame1.Controls.Add(Me.Label24)
        Me.Frame1.Controls.Add(Me.Label23)
        Me.Frame1.Controls.Add(Me.Label22)
        Me.Frame1.Controls.Add(Me.Label21)
        Me.Frame1.Controls.Add(Me.Label20)
        Me.Frame1.Location = New System.Drawing.Point(192, 51)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(750, 37)
        Me.Frame1.TabIndex = 74
        Me.Frame1.TabStop = False
        'TxtSuplierNo
        Me.TxtSuplierNo.AcceptsReturn = True
        Me.TxtSuplierNo.BackColor = System.Drawing.SystemColors.Window
        Me.TxtSuplierNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtSuplierNo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSuplierNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtSuplierNo.Location = New System.Drawing.Point(501, -3)
        Me.TxtSuplierNo.MaxLength = 0
        Me.TxtSuplierNo.Name = "TxtSuplierNo"
        Me.TxtSuplierNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtSuplierNo.Size = New System.Drawing.Size(25, 20)
        Me.TxtSuplierNo.TabIndex = 82
        Me.TxtSuplierNo.Visible = False
        'Label26
        Me.Label26.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label26.Location = New System.Drawing.Point(618, 12)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(36, 17)
        Me.Label26.TabIndex = 81
        Me.Label26.Text = "InvDt"
        'Label25
        Me.Label25.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(528, 12)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(42, 17)
        Me.Label25.TabIndex = 80
        Me.Label25.Text = "InvNo"
        'Label24
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(366, 12)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(54, 17)
        Me.Label24.TabIndex = 79
        Me.Label24.Text = "Supplier"
        'Label23
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(228, 12)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(39, 17)
        Me.Label23.TabIndex = 78
        Me.Label23.Text = "Rack"
        'Label22
        Me.Label22.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(168, 12)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(57, 20)
        Me.Label22.TabIndex = 77
        'Label21
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(96, 9)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(25, 20)
        Me.Label21.TabIndex = 76
        Me.Label21.Text = "X"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'Label20
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(3, 9)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(57, 17)
        Me.Label20.TabIndex = 75
        Me.Label20.Text = "Packing"
        'TxtGodownNo
        Me.TxtGodownNo.AcceptsReturn = True
        Me.TxtGodownNo.BackColor = System.Drawing.SystemColors.Window
        Me.TxtGodownNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtGodownNo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtGodownNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtGodownNo.Location = New System.Drawing.Point(960, 9)
        Me.TxtGodownNo.MaxLength = 20
        Me.TxtGodownNo.Name = "TxtGodownNo"
        Me.TxtGodownNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtGodownNo.Size = New System.Drawing.Size(23, 20)
        Me.TxtGodownNo.TabIndex = 65
        Me.TxtGodownNo.Visible = False
        'Text27
        Me.Text27.AcceptsReturn = True
        Me.Text27.BackColor = System.Drawing.SystemColors.Window
        Me.Text27.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text27.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text27.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text27.Location = New System.Drawing.Point(528, 100)
        Me.Text27.MaxLength = 0
        Me.Text27.Name = "Text27"
        Me.Text27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text27.Size = New System.Drawing.Size(25, 20)
        Me.Text27.TabIndex = 62
        Me.Text27.TabStop = False
        'Text26
        Me.Text26.AcceptsReturn = True
        Me.Text26.BackColor = System.Drawing.SystemColors.Window
        Me.Text26.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text26.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text26.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text26.Location = New System.Drawing.Point(500, 100)
        Me.Text26.MaxLength = 0
        Me.Text26.Name = "Text26"
        Me.Text26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text26.Size = New System.Drawing.Size(25, 20)
        Me.Text26.TabIndex = 61
        Me.Text26.TabStop = False
        'Text25
        Me.Text25.AcceptsReturn = True
        Me.Text25.BackColor = System.Drawing.SystemColors.Window
        Me.Text25.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text25.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text25.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text25.Location = New System.Drawing.Point(472, 100)
        Me.Text25.MaxLength = 0
        Me.Text25.Name = "Text25"
        Me.Text25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text25.Size = New System.Drawing.Size(25, 20)
        Me.Text25.TabIndex = 60
        Me.Text25.TabStop = False
        'Text24
        Me.Text24.AcceptsReturn = True
        Me.Text24.BackColor = System.Drawing.SystemColors.Window
        Me.Text24.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text24.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text24.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text24.Location = New System.Drawing.Point(320, 100)
        Me.Text24.MaxLength = 0
        Me.Text24.Name = "Text24"
        Me.Text24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text24.Size = New System.Drawing.Size(25, 20)
        Me.Text24.TabIndex = 59
        Me.Text24.TabStop = False
        'Text23
        Me.Text23.AcceptsReturn = True
        Me.Text23.BackColor = System.Drawing.SystemColors.Window
        Me.Text23.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text23.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text23.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text23.Location = New System.Drawing.Point(292, 100)
        Me.Text23.MaxLength = 0
        Me.Text23.Name = "Text23"
        Me.Text23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text23.Size = New System.Drawing.Size(25, 20)
        Me.Text23.TabIndex = 58
        Me.Text23.TabStop = False
        'Text22
        Me.Text22.AcceptsReturn = True
        Me.Text22.BackColor = System.Drawing.SystemColors.Window
        Me.Text22.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text22.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text22.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text22.Location = New System.Drawing.Point(44, 104)
        Me.Text22.MaxLength = 0
        Me.Text22.Name = "Text22"
        Me.Text22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text22.Size = New System.Drawing.Size(33, 20)
        Me.Text22.TabIndex = 57
        Me.Text22.TabStop = False
        'Text20
        Me.Text20.AcceptsReturn = True
        Me.Text20.BackColor = System.Drawing.SystemColors.Window
        Me.Text20.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text20.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text20.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text20.Location = New System.Drawing.Point(8, 104)
        Me.Text20.MaxLength = 0
        Me.Text20.Name = "Text20"
        Me.Text20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text20.Size = New System.Drawing.Size(33, 20)
        Me.Text20.TabIndex = 56
        Me.Text20.TabStop = False
        'Text19
        Me.Text19.AcceptsReturn = True
        Me.Text19.BackColor = System.Drawing.SystemColors.Window
        Me.Text19.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text19.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text19.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text19.Location = New System.Drawing.Point(264, 100)
        Me.Text19.MaxLength = 0
        Me.Text19.Name = "Text19"
        Me.Text19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text19.Size = New System.Drawing.Size(25, 20)
        Me.Text19.TabIndex = 55
        Me.Text19.TabStop = False
        'Text17
        Me.Text17.AcceptsReturn = True
        Me.Text17.BackColor = System.Drawing.SystemColors.Window
        Me.Text17.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text17.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text17.Location = New System.Drawing.Point(236, 100)
        Me.Text17.MaxLength = 0
        Me.Text17.Name = "Text17"
        Me.Text17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text17.Size = New System.Drawing.Size(25, 20)
        Me.Text17.TabIndex = 54
        Me.Text17.TabStop = False
        'Check1
        Me.Check1.BackColor = System.Drawing.SystemColors.Control
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.Location = New System.Drawing.Point(436, 108)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(17, 16)
        Me.Check1.TabIndex = 51
        Me.Check1.TabStop = False
        Me.Check1.Text = "Check1"
        Me.Check1.UseVisualStyleBackColor = False
        Me.Check1.Visible = False
        'Text15
        Me.Text15.AcceptsReturn = True
        Me.Text15.BackColor = System.Drawing.SystemColors.Window
        Me.Text15.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text15.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text15.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text15.Location = New System.Drawing.Point(208, 100)
        Me.Text15.MaxLength = 0
        Me.Text15.Name = "Text15"
        Me.Text15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text15.Size = New System.Drawing.Size(25, 20)
        Me.Text15.TabIndex = 50
        Me.Text15.TabStop = False
        'Text14
        Me.Text14.AcceptsReturn = True
        Me.Text14.BackColor = System.Drawing.SystemColors.Window
        Me.Text14.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text14.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text14.Location = New System.Drawing.Point(184, 100)
        Me.Text14.MaxLength = 0
        Me.Text14.Name = "Text14"
        Me.Text14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text14.Size = New System.Drawing.Size(21, 20)
        Me.Text14.TabIndex = 49
        Me.Text14.TabStop = False
        'Text13
        Me.Text13.AcceptsReturn = True
        Me.Text13.BackColor = System.Drawing.SystemColors.Window
        Me.Text13.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text13.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text13.Location = New System.Drawing.Point(152, 100)
        Me.Text13.MaxLength = 0
        Me.Text13.Name = "Text13"
        Me.Text13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text13.Size = New System.Drawing.Size(29, 20)
        Me.Text13.TabIndex = 48
        Me.Text13.TabStop = False
        'Text11
        Me.Text11.AcceptsReturn = True
        Me.Text11.BackColor = System.Drawing.SystemColors.Window
        Me.Text11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text11.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text11.Location = New System.Drawing.Point(104, 100)
        Me.Text11.MaxLength = 0
        Me.Text11.Name = "Text11"
        Me.Text11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text11.Size = New System.Drawing.Size(33, 20)
        Me.Text11.TabIndex = 47
        Me.Text11.TabStop = False
        'Label19
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(447, 12)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(54, 17)
        Me.Label19.TabIndex = 73
        Me.Label19.Text = "Pcs"
        'Label18
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(666, 12)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(46, 21)
        Me.Label18.TabIndex = 71
        Me.Label18.Text = "I.Rate"
        'Label17
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(615, 12)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(46, 21)
        Me.Label17.TabIndex = 70
        Me.Label17.Text = "T.Rate"
        'LblCQty
        Me.LblCQty.BackColor = System.Drawing.Color.Transparent
        Me.LblCQty.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblCQty.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCQty.ForeColor = System.Drawing.Color.Red
        Me.LblCQty.Location = New System.Drawing.Point(120, 9)
        Me.LblCQty.Name = "LblCQty"
        Me.LblCQty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblCQty.Size = New System.Drawing.Size(68, 21)
        Me.LblCQty.TabIndex = 69
        'Label16
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(75, 9)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(44, 17)
        Me.Label16.TabIndex = 68
        Me.Label16.Text = "C.Qty:"
        'Label14
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(6, 60)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(52, 21)
        Me.Label14.TabIndex = 66
        Me.Label14.Text = "Godown"
        'Label15
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(898, 12)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(49, 21)
        Me.Label15.TabIndex = 53
        Me.Label15.Text = "N. Rate"
        'Label11
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(854, 12)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(45, 21)
        Me.Label11.TabIndex = 46
        Me.Label11.Text = "Excise"
        'Label10
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(818, 12)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(37, 21)
        Me.Label10.TabIndex = 45
        Me.Label10.Text = "Dis%"
        'Label9
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(766, 12)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(49, 21)
        Me.Label9.TabIndex = 44
        Me.Label9.Text = "Scheme"
        'Label8
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(714, 12)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(49, 21)
        Me.Label8.TabIndex = 43
        Me.Label8.Text = "P. Rate"
        'Label7
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(560, 12)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(49, 21)
        Me.Label7.TabIndex = 42
        Me.Label7.Text = "S. Rate"
        'Label6
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(508, 12)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(53, 21)
        Me.Label6.TabIndex = 41
        Me.Label6.Text = "M.R.P."
        'Label4
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(397, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(50, 21)
        Me.Label4.TabIndex = 40
        Me.Label4.Text = "Op.Free"
        'Label3
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(342, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(47, 21)
        Me.Label3.TabIndex = 39
        Me.Label3.Text = "Op.Qty"
        'Label2
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(272, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(65, 21)
        Me.Label2.TabIndex = 38
        Me.Label2.Text = "Exp Date"
        'Label1
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(192, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(89, 21)
        Me.Label1.TabIndex = 37
        Me.Label1.Text = "Batch No"
        'Label5
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(4, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(67, 21)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "Particulars"
        'Frame16
        Me.Frame16.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame16.Controls.Add(Me.Picture2)
        Me.Frame16.Controls.Add(Me.MSHFlexGrid1)
        Me.Frame16.Location = New System.Drawing.Point(2, 92)
        Me.Frame16.Name = "Frame16"
        Me.Frame16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame16.Size = New System.Drawing.Size(1095, 459)
        Me.Frame16.TabIndex = 27
        Me.Frame16.TabStop = False
        'Picture2
        Me.Picture2.BackColor = System.Drawing.SystemColors.Window
        Me.Picture2.Controls.Add(Me.Text18)
        Me.Picture2.Controls.Add(Me.Text21)
        Me.Picture2.Controls.Add(Me.MaskEdBox2)
        Me.Picture2.Location = New System.Drawing.Point(188, 436)
        Me.Picture2.Name = "Picture2"
        Me.Picture2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture2.Size = New System.Drawing.Size(121, 15)
        Me.Picture2.TabIndex = 32
        Me.Picture2.TabStop = True
        Me.Picture2.Visible = False
        'Text21
        Me.Text21.AcceptsReturn = True
        Me.Text21.BackColor = System.Drawing.SystemColors.Window
        Me.Text21.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Text21.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text21.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text21.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text21.Location = New System.Drawing.Point(6, 0)
        Me.Text21.MaxLength = 100
        Me.Text21.Name = "Text21"
        Me.Text21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text21.Size = New System.Drawing.Size(105, 13)
        Me.Text21.TabIndex = 33
        Me.Text21.Text = "Text6"
        'MaskEdBox2
        Me.MaskEdBox2.AllowPromptAsInput = False
        Me.MaskEdBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MaskEdBox2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskEdBox2.Location = New System.Drawing.Point(4, 28)
        Me.MaskEdBox2.Mask = "##/####"
        Me.MaskEdBox2.Name = "MaskEdBox2"
        Me.MaskEdBox2.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskEdBox2.Size = New System.Drawing.Size(65, 15)
        Me.MaskEdBox2.TabIndex = 52
        'MSHFlexGrid1
        Me.MSHFlexGrid1.DataSource = Nothing
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(3, 11)
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.OcxState = CType(resources.GetObject("MSHFlexGrid1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(987, 442)
        Me.MSHFlexGrid1.TabIndex = 23
        'FrmShowPicture
        Me.FrmShowPicture.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.FrmShowPicture.Controls.Add(Me.Picture1)
        Me.FrmShowPicture.Controls.Add(Me.Label30)
        Me.FrmShowPicture.Controls.Add(Me.Line2)
        Me.FrmShowPicture.Controls.Add(Me.Label29)
        Me.FrmShowPicture.Controls.Add(Me.Shape9)
        Me.FrmShowPicture.Controls.Add(Me.Label77)
        Me.FrmShowPicture.Controls.Add(Me.Command5)
        Me.FrmShowPicture.Cursor = System.Windows.Forms.Cursors.Default
        Me.FrmShowPicture.Location = New System.Drawing.Point(998, 103)
        Me.FrmShowPicture.Name = "FrmShowPicture"
        Me.FrmShowPicture.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrmShowPicture.Size = New System.Drawing.Size(97, 104)
        Me.FrmShowPicture.TabIndex = 94
        Me.FrmShowPicture.Visible = False
        'Picture1
        Me.Picture1.BackColor = System.Drawing.SystemColors.Window
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Picture1.Controls.Add(Me.Image1)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Location = New System.Drawing.Point(0, 24)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(97, 74)
        Me.Picture1.TabIndex = 95
        Me.Picture1.TabStop = True
        'Line2
        Me.Line2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Line2.Location = New System.Drawing.Point(64, 0)
        Me.Line2.Name = "Line2"
        Me.Line2.Size = New System.Drawing.Size(1, 24)
        Me.Line2.TabIndex = 99
        'Label29
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.Location = New System.Drawing.Point(3, 3)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label29.Size = New System.Drawing.Size(48, 16)
        Me.Label29.TabIndex = 97
        Me.Label29.Text = "Image"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'Shape9
        Me.Shape9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Shape9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Shape9.Location = New System.Drawing.Point(0, 0)
        Me.Shape9.Name = "Shape9"
        Me.Shape9.Size = New System.Drawing.Size(97, 25)
        Me.Shape9.TabIndex = 100
        'Label77
        Me.Label77.AutoSize = True
        Me.Label77.BackColor = System.Drawing.Color.Transparent
        Me.Label77.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label77.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label77.Location = New System.Drawing.Point(6, 5)
        Me.Label77.Name = "Label77"
        Me.Label77.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label77.Size = New System.Drawing.Size(48, 16)
        Me.Label77.TabIndex = 96
        Me.Label77.Text = "Image"
        Me.Label77.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label77.Visible = False
        'Frame5
        Me.Frame5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame5.CausesValidation = False
        Me.Frame5.Controls.Add(Me.CmdDelete)
        Me.Frame5.Controls.Add(Me.Command3)
        Me.Frame5.Controls.Add(Me.Text12)
        Me.Frame5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame5.Location = New System.Drawing.Point(475, 552)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(216, 37)
        Me.Frame5.TabIndex = 28
        'Text12
        Me.Text12.AcceptsReturn = True
        Me.Text12.BackColor = System.Drawing.SystemColors.Window
        Me.Text12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text12.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text12.Location = New System.Drawing.Point(468, 16)
        Me.Text12.MaxLength = 0
        Me.Text12.Name = "Text12"
        Me.Text12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text12.Size = New System.Drawing.Size(65, 20)
        Me.Text12.TabIndex = 29
        Me.Text12.TabStop = False
        Me.Text12.Text = "Text3"
        Me.Text12.Visible = False
        'TxtgroupNo
        Me.TxtgroupNo.AcceptsReturn = True
        Me.TxtgroupNo.BackColor = System.Drawing.SystemColors.Window
        Me.TxtgroupNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtgroupNo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtgroupNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtgroupNo.Location = New System.Drawing.Point(600, 556)
        Me.TxtgroupNo.MaxLength = 0
        Me.TxtgroupNo.Name = "TxtgroupNo"
        Me.TxtgroupNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtgroupNo.Size = New System.Drawing.Size(13, 20)
        Me.TxtgroupNo.TabIndex = 86
        'PBar1
        Me.PBar1.Location = New System.Drawing.Point(756, 569)
        Me.PBar1.Name = "PBar1"
        Me.PBar1.Size = New System.Drawing.Size(103, 16)
        Me.PBar1.TabIndex = 88
        Me.PBar1.Visible = False
        'LblMessageBox
        Me.LblMessageBox.AutoSize = True
        Me.LblMessageBox.BackColor = System.Drawing.Color.Transparent
        Me.LblMessageBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblMessageBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMessageBox.ForeColor = System.Drawing.Color.Blue
        Me.LblMessageBox.Location = New System.Drawing.Point(6, 571)
        Me.LblMessageBox.Name = "LblMessageBox"
        Me.LblMessageBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblMessageBox.Size = New System.Drawing.Size(0, 16)
        Me.LblMessageBox.TabIndex = 93
        'Label28
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label28.Location = New System.Drawing.Point(433, 522)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(0, 18)
        Me.Label28.TabIndex = 92
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.TopRight
        'Label27
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.SystemColors.Control
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label27.Location = New System.Drawing.Point(543, 566)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(148, 18)
        Me.Label27.TabIndex = 89
        Me.Label27.Text = "Please Wait..."
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label27.Visible = False
        'Lblforf2
        Me.Lblforf2.BackColor = System.Drawing.Color.Transparent
        Me.Lblforf2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lblforf2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lblforf2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lblforf2.Location = New System.Drawing.Point(6, 555)
        Me.Lblforf2.Name = "Lblforf2"
        Me.Lblforf2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lblforf2.Size = New System.Drawing.Size(91, 20)
        Me.Lblforf2.TabIndex = 83
        Me.Lblforf2.Text = "Stock Entry"
        'Label13
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(865, 555)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(58, 18)
        Me.Label13.TabIndex = 31
        Me.Label13.Text = "fbhfg"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        'Label12
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(95, 557)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(266, 18)
        Me.Label12.TabIndex = 30
        'Image2
        Me.Image2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image2.Image = CType(resources.GetObject("Image2.Image"), System.Drawing.Image)
        Me.Image2.Location = New System.Drawing.Point(385, 736)
        Me.Image2.Name = "Image2"
        Me.Image2.Size = New System.Drawing.Size(12, 10)
        Me.Image2.TabIndex = 110
        Me.Image2.TabStop = False
        'PictureBox1
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(400, 736)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(12, 10)
        Me.PictureBox1.TabIndex = 109
        Me.PictureBox1.TabStop = False
        'GroupBox1
        Me.GroupBox1.Controls.Add(Me.RdbAllowModification)
        Me.GroupBox1.Controls.Add(Me.RdbNoModification)
        Me.GroupBox1.Controls.Add(Me.RdbAllowModificationbySave)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 15)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1098, 34)
        Me.GroupBox1.TabIndex = 111
        Me.GroupBox1.TabStop = False
        'RdbAllowModification
        Me.RdbAllowModification.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RdbAllowModification.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RdbAllowModification.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RdbAllowModification.ForeColor = System.Drawing.Color.Blue
        Me.RdbAllowModification.Location = New System.Drawing.Point(564, 10)
        Me.RdbAllowModification.Name = "RdbAllowModification"
        Me.RdbAllowModification.Size = New System.Drawing.Size(143, 20)
        Me.RdbAllowModification.TabIndex = 7
        Me.RdbAllowModification.Text = "Allow Modification"
        Me.RdbAllowModification.UseVisualStyleBackColor = False
        'RdbAllowModificationbySave
        Me.RdbAllowModificationbySave.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RdbAllowModificationbySave.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RdbAllowModificationbySave.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RdbAllowModificationbySave.Location = New System.Drawing.Point(11, 14)
        Me.RdbAllowModificationbySave.Name = "RdbAllowModificationbySave"
        Me.RdbAllowModificationbySave.Size = New System.Drawing.Size(246, 2)
        Me.RdbAllowModificationbySave.TabIndex = 8
        Me.RdbAllowModificationbySave.Text = "Allow Modification By Save Button"
        Me.RdbAllowModificationbySave.UseVisualStyleBackColor = False
        Me.RdbAllowModificationbySave.Visible = False
        'GroupBox2
        Me.GroupBox2.Controls.Add(Me.RdbProductModification)
        Me.GroupBox2.Controls.Add(Me.RdbProductWithStock)
        Me.GroupBox2.Controls.Add(Me.RdbOpStockWithNoStockPrd)
        Me.GroupBox2.Controls.Add(Me.RdbOnlyOpeningStock)
        Me.GroupBox2.Location = New System.Drawing.Point(-1, 65)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1099, 33)
        Me.GroupBox2.TabIndex = 112
        Me.GroupBox2.TabStop = False
        'RdbProductModification
        Me.RdbProductModification.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RdbProductModification.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RdbProductModification.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RdbProductModification.ForeColor = System.Drawing.Color.Blue
        Me.RdbProductModification.Location = New System.Drawing.Point(739, 9)
        Me.RdbProductModification.Name = "RdbProductModification"
        Me.RdbProductModification.Size = New System.Drawing.Size(206, 20)
        Me.RdbProductModification.TabIndex = 10
        Me.RdbProductModification.Text = "Product Master Modification"
        Me.RdbProductModification.UseVisualStyleBackColor = False
        'RdbProductWithStock
        Me.RdbProductWithStock.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RdbProductWithStock.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RdbProductWithStock.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RdbProductWithStock.ForeColor = System.Drawing.Color.Blue
        Me.RdbProductWithStock.Location = New System.Drawing.Point(590, 9)
        Me.RdbProductWithStock.Name = "RdbProductWithStock"
        Me.RdbProductWithStock.Size = New System.Drawing.Size(153, 20)
        Me.RdbProductWithStock.TabIndex = 9
        Me.RdbProductWithStock.Text = "Product With Stock"
        Me.RdbProductWithStock.UseVisualStyleBackColor = False
        'RdbOpStockWithNoStockPrd
        Me.RdbOpStockWithNoStockPrd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RdbOpStockWithNoStockPrd.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RdbOpStockWithNoStockPrd.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RdbOpStockWithNoStockPrd.ForeColor = System.Drawing.Color.Blue
        Me.RdbOpStockWithNoStockPrd.Location = New System.Drawing.Point(318, 9)
        Me.RdbOpStockWithNoStockPrd.Name = "RdbOpStockWithNoStockPrd"
        Me.RdbOpStockWithNoStockPrd.Size = New System.Drawing.Size(275, 22)
        Me.RdbOpStockWithNoStockPrd.TabIndex = 8
        Me.RdbOpStockWithNoStockPrd.Text = "Opening Stock With No Stock Product"
        Me.RdbOpStockWithNoStockPrd.UseVisualStyleBackColor = False
        'RdbOnlyOpeningStock
        Me.RdbOnlyOpeningStock.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RdbOnlyOpeningStock.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RdbOnlyOpeningStock.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RdbOnlyOpeningStock.ForeColor = System.Drawing.Color.Blue
        Me.RdbOnlyOpeningStock.Location = New System.Drawing.Point(165, 9)
        Me.RdbOnlyOpeningStock.Name = "RdbOnlyOpeningStock"
        Me.RdbOnlyOpeningStock.Size = New System.Drawing.Size(156, 22)
        Me.RdbOnlyOpeningStock.TabIndex = 7
        Me.RdbOnlyOpeningStock.Text = "Only Opening Stock"
        Me.RdbOnlyOpeningStock.UseVisualStyleBackColor = False
        'Label31
        Me.Label31.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label31.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label31.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(-3, 0)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(1104, 21)
        Me.Label31.TabIndex = 113
        Me.Label31.Text = "View/Modification"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label32
        Me.Label32.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label32.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label32.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(-3, 50)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(1104, 21)
        Me.Label32.TabIndex = 114
        Me.Label32.Text = "Product View And Modification Style"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Sk_FrmProdStockOpening
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1098, 657)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.FrmShowPicture)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Image2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.ChkProductImage)
        Me.Controls.Add(Me.TxtPno1)
        Me.Controls.Add(Me.CmdUpdateImage)
        Me.Controls.Add(Me.TxtRemoveFileName)
        Me.Controls.Add(Me.Text53)
        Me.Controls.Add(Me.Command4)
        Me.Controls.Add(Me.Text30)
        Me.Controls.Add(Me.TxtCreteria)
        Me.Controls.Add(Me.Check2)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.PBar1)
        Me.Controls.Add(Me.TxtGroupname)
        Me.Controls.Add(Me.LblMessageBox)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Lblforf2)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Frame16)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.TxtgroupNo)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 21)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Sk_FrmProdStockOpening"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Product Master"
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.Frame16.ResumeLayout(False)
        Me.Picture2.ResumeLayout(False)
        Me.Picture2.PerformLayout()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrmShowPicture.ResumeLayout(False)
        Me.FrmShowPicture.PerformLayout()
        Me.Picture1.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Frame5.PerformLayout()
        CType(Me.Image2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
