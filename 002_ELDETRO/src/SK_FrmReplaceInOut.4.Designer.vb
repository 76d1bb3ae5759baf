Partial Class SK_FrmReplaceInOut
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.cmdAddlInfo = New System.Windows.Forms.Button()
        Me.MaskEdBox1 = New System.Windows.Forms.MaskedTextBox()
        Me.MaskEdBox3 = New System.Windows.Forms.MaskedTextBox()
        Me.MaskEdBox4 = New System.Windows.Forms.MaskedTextBox()
        Me.MaskEdBox5 = New System.Windows.Forms.MaskedTextBox()
        Me.MaskEdBox9 = New System.Windows.Forms.MaskedTextBox()
        Me.MaskEdBox2 = New System.Windows.Forms.MaskedTextBox()
        Me.CmdAdditionalInfo = New System.Windows.Forms.Button()
        Me.MaskEdBox6 = New System.Windows.Forms.MaskedTextBox()
        Me.MaskEdBox7 = New System.Windows.Forms.MaskedTextBox()
        Me.MaskEdBox8 = New System.Windows.Forms.MaskedTextBox()
        Me.MaskEdBox10 = New System.Windows.Forms.MaskedTextBox()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Text30 = New System.Windows.Forms.TextBox()
        Me.Text3 = New System.Windows.Forms.RichTextBox()
        Me.Text36 = New System.Windows.Forms.RichTextBox()
        Me.Text31 = New System.Windows.Forms.TextBox()
        Me.TxtOutRemarks = New System.Windows.Forms.TextBox()
        Me.TxtTfixrate = New System.Windows.Forms.TextBox()
        Me.txtTfixqty = New System.Windows.Forms.TextBox()
        Me.txtbillingon = New System.Windows.Forms.TextBox()
        Me.Text77 = New System.Windows.Forms.TextBox()
        Me.Command6 = New System.Windows.Forms.Button()
        Me.Text26 = New System.Windows.Forms.TextBox()
        Me.Text34 = New System.Windows.Forms.TextBox()
        Me.Text33 = New System.Windows.Forms.TextBox()
        Me.Text32 = New System.Windows.Forms.TextBox()
        Me.Command16 = New System.Windows.Forms.Button()
        Me.Command15 = New System.Windows.Forms.Button()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Text76 = New System.Windows.Forms.TextBox()
        Me.Text41 = New System.Windows.Forms.TextBox()
        Me.Text22 = New System.Windows.Forms.TextBox()
        Me.Text29 = New System.Windows.Forms.TextBox()
        Me.Text28 = New System.Windows.Forms.TextBox()
        Me.Text24 = New System.Windows.Forms.TextBox()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me.Text11 = New System.Windows.Forms.TextBox()
        Me.Text7 = New System.Windows.Forms.TextBox()
        Me.Text8 = New System.Windows.Forms.TextBox()
        Me.Text9 = New System.Windows.Forms.TextBox()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Text38 = New System.Windows.Forms.TextBox()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Text6 = New System.Windows.Forms.TextBox()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.Text43 = New System.Windows.Forms.TextBox()
        Me.Text20 = New System.Windows.Forms.TextBox()
        Me.Text19 = New System.Windows.Forms.TextBox()
        Me.Text18 = New System.Windows.Forms.TextBox()
        Me.Text17 = New System.Windows.Forms.TextBox()
        Me.Text16 = New System.Windows.Forms.TextBox()
        Me.Text15 = New System.Windows.Forms.TextBox()
        Me.Text14 = New System.Windows.Forms.TextBox()
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.Text12 = New System.Windows.Forms.TextBox()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Command7 = New System.Windows.Forms.Button()
        Me.txtoutbillingon = New System.Windows.Forms.TextBox()
        Me.Text37 = New System.Windows.Forms.TextBox()
        Me.Text35 = New System.Windows.Forms.TextBox()
        Me.Text25 = New System.Windows.Forms.TextBox()
        Me.Text21 = New System.Windows.Forms.TextBox()
        Me.Command8 = New System.Windows.Forms.Button()
        Me.Command17 = New System.Windows.Forms.Button()
        Me.Text78 = New System.Windows.Forms.TextBox()
        Me.Text56 = New System.Windows.Forms.TextBox()
        Me.Text55 = New System.Windows.Forms.TextBox()
        Me.Text54 = New System.Windows.Forms.TextBox()
        Me.Command10 = New System.Windows.Forms.Button()
        Me.Text53 = New System.Windows.Forms.TextBox()
        Me.Command9 = New System.Windows.Forms.Button()
        Me.Text52 = New System.Windows.Forms.TextBox()
        Me.Text51 = New System.Windows.Forms.TextBox()
        Me.Text50 = New System.Windows.Forms.TextBox()
        Me.Text49 = New System.Windows.Forms.TextBox()
        Me.Text48 = New System.Windows.Forms.TextBox()
        Me.Text46 = New System.Windows.Forms.TextBox()
        Me.Text44 = New System.Windows.Forms.TextBox()
        Me.Text42 = New System.Windows.Forms.TextBox()
        Me.Text66 = New System.Windows.Forms.TextBox()
        Me.Text65 = New System.Windows.Forms.TextBox()
        Me.Text64 = New System.Windows.Forms.TextBox()
        Me.Text63 = New System.Windows.Forms.TextBox()
        Me.Text60 = New System.Windows.Forms.TextBox()
        Me.Text59 = New System.Windows.Forms.TextBox()
        Me.Text58 = New System.Windows.Forms.TextBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.txtFixrate = New System.Windows.Forms.TextBox()
        Me.TxtFixQty = New System.Windows.Forms.TextBox()
        Me.Command18 = New System.Windows.Forms.Button()
        Me.Text47 = New System.Windows.Forms.TextBox()
        Me.Text45 = New System.Windows.Forms.TextBox()
        Me.Text40 = New System.Windows.Forms.TextBox()
        Me.Command14 = New System.Windows.Forms.Button()
        Me.Command13 = New System.Windows.Forms.Button()
        Me.Command12 = New System.Windows.Forms.Button()
        Me.Command11 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.txtmstrDisc = New System.Windows.Forms.TextBox()
        Me.txtmstrDisc1 = New System.Windows.Forms.TextBox()
        Me.txtStripBoxLocation = New System.Windows.Forms.TextBox()
        Me.txtstriploacationout = New System.Windows.Forms.TextBox()
        Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage()
        Me.Picture1 = New System.Windows.Forms.Panel()
        Me.Frame13 = New System.Windows.Forms.GroupBox()
        Me.MSHFlexGrid5 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.Frame6 = New System.Windows.Forms.GroupBox()
        Me.MSHFlexGrid3 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.lblpack = New System.Windows.Forms.Label()
        Me.txtProdPos = New System.Windows.Forms.TextBox()
        Me.lblUnitNo = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.MstrTaxCombo = New System.Windows.Forms.TextBox()
        Me.LblMasterdis = New System.Windows.Forms.Label()
        Me.LblMstrTax = New System.Windows.Forms.Label()
        Me.Text88 = New System.Windows.Forms.TextBox()
        Me.Text71 = New System.Windows.Forms.TextBox()
        Me.Text67 = New System.Windows.Forms.TextBox()
        Me._Label82_4 = New System.Windows.Forms.Label()
        Me._Label82_3 = New System.Windows.Forms.Label()
        Me._Label82_2 = New System.Windows.Forms.Label()
        Me._Label82_1 = New System.Windows.Forms.Label()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.Label86 = New System.Windows.Forms.Label()
        Me._Label82_0 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Check9 = New System.Windows.Forms.CheckBox()
        Me.Check8 = New System.Windows.Forms.CheckBox()
        Me.Text75 = New System.Windows.Forms.TextBox()
        Me.Text72 = New System.Windows.Forms.TextBox()
        Me.Text70 = New System.Windows.Forms.TextBox()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.PACK2 = New System.Windows.Forms.Label()
        Me.PACK1 = New System.Windows.Forms.Label()
        Me.IRATE = New System.Windows.Forms.Label()
        Me.TRATE = New System.Windows.Forms.Label()
        Me.SRATE = New System.Windows.Forms.Label()
        Me.PRATE = New System.Windows.Forms.Label()
        Me.MRP = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.Frame15 = New System.Windows.Forms.GroupBox()
        Me.txtPrdDisc = New System.Windows.Forms.TextBox()
        Me.PmsUCMultiUnit1 = New pmsUCMultiUnit()
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Picture2 = New System.Windows.Forms.Panel()
        Me.lblTotalqty = New System.Windows.Forms.Label()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.Check7 = New System.Windows.Forms.CheckBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage()
        Me.Picture3 = New System.Windows.Forms.Panel()
        Me.Frame11 = New System.Windows.Forms.GroupBox()
        Me.MSHFlexGrid4 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Picture4 = New System.Windows.Forms.Panel()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Frame7 = New System.Windows.Forms.GroupBox()
        Me.txtprodposout = New System.Windows.Forms.TextBox()
        Me.lblpackout = New System.Windows.Forms.Label()
        Me.lblUnitNoOut = New System.Windows.Forms.Label()
        Me.PmsUCMultiUnit2 = New pmsUCMultiUnit()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.MstrTaxCombo1 = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Text79 = New System.Windows.Forms.TextBox()
        Me.Text57 = New System.Windows.Forms.TextBox()
        Me.Text27 = New System.Windows.Forms.TextBox()
        Me.Text73 = New System.Windows.Forms.TextBox()
        Me.Text68 = New System.Windows.Forms.TextBox()
        Me.Text39 = New System.Windows.Forms.TextBox()
        Me.Text23 = New System.Windows.Forms.TextBox()
        Me._Label48_2 = New System.Windows.Forms.Label()
        Me._Label48_1 = New System.Windows.Forms.Label()
        Me._Label48_0 = New System.Windows.Forms.Label()
        Me._Label87_1 = New System.Windows.Forms.Label()
        Me._Label87_0 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Frame10 = New System.Windows.Forms.GroupBox()
        Me.Text62 = New System.Windows.Forms.TextBox()
        Me.Text61 = New System.Windows.Forms.TextBox()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Frame8 = New System.Windows.Forms.GroupBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Check11 = New System.Windows.Forms.CheckBox()
        Me.Check10 = New System.Windows.Forms.CheckBox()
        Me.Text74 = New System.Windows.Forms.TextBox()
        Me.Text69 = New System.Windows.Forms.TextBox()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Frame9 = New System.Windows.Forms.GroupBox()
        Me.Frame15A = New System.Windows.Forms.GroupBox()
        Me.txtPrdDisc1 = New System.Windows.Forms.TextBox()
        Me.MSHFlexGrid2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.AxMSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Frame12 = New System.Windows.Forms.GroupBox()
        Me.Check6 = New System.Windows.Forms.CheckBox()
        Me.Check5 = New System.Windows.Forms.CheckBox()
        Me.Check4 = New System.Windows.Forms.CheckBox()
        Me.Check3 = New System.Windows.Forms.CheckBox()
        Me.Check2 = New System.Windows.Forms.CheckBox()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.SSTab1 = New System.Windows.Forms.TabControl()
        Me.cd1Font = New System.Windows.Forms.FontDialog()
        Me.cd1Color = New System.Windows.Forms.ColorDialog()
        Me.ChKCompSuppRplin = New System.Windows.Forms.CheckBox()
        Me.ChkCompSuppOut = New System.Windows.Forms.CheckBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me._SSTab1_TabPage0.SuspendLayout()
        Me.Picture1.SuspendLayout()
        Me.Frame13.SuspendLayout()
        CType(Me.MSHFlexGrid5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame6.SuspendLayout()
        CType(Me.MSHFlexGrid3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame15.SuspendLayout()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Picture2.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me._SSTab1_TabPage1.SuspendLayout()
        Me.Picture3.SuspendLayout()
        Me.Frame11.SuspendLayout()
        CType(Me.MSHFlexGrid4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Picture4.SuspendLayout()
        Me.Frame7.SuspendLayout()
        Me.Frame10.SuspendLayout()
        Me.Frame8.SuspendLayout()
        Me.Frame9.SuspendLayout()
        Me.Frame15A.SuspendLayout()
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxMSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame12.SuspendLayout()
        Me.SSTab1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ToolTipTitle = "Replace(In / Out)"
        '
        'cmdAddlInfo
        '
        Me.cmdAddlInfo.BackColor = System.Drawing.Color.Lime
        Me.cmdAddlInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddlInfo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAddlInfo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddlInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAddlInfo.Location = New System.Drawing.Point(307, 138)
        Me.cmdAddlInfo.Name = "cmdAddlInfo"
        Me.cmdAddlInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddlInfo.Size = New System.Drawing.Size(81, 25)
        Me.cmdAddlInfo.TabIndex = 255
        Me.cmdAddlInfo.TabStop = False
        Me.cmdAddlInfo.Text = "Addl Info"
        Me.ToolTip1.SetToolTip(Me.cmdAddlInfo, "For Additional Infomation")
        Me.cmdAddlInfo.UseVisualStyleBackColor = False
        '
        'MaskEdBox1
        '
        Me.MaskEdBox1.AllowPromptAsInput = False
        Me.MaskEdBox1.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskEdBox1.Location = New System.Drawing.Point(296, 13)
        Me.MaskEdBox1.Mask = "##/##/####"
        Me.MaskEdBox1.Name = "MaskEdBox1"
        Me.MaskEdBox1.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskEdBox1.Size = New System.Drawing.Size(89, 22)
        Me.MaskEdBox1.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.MaskEdBox1, "Enter The In Date Formated(dd/MM/yyyy).")
        '
        'MaskEdBox3
        '
        Me.MaskEdBox3.AllowPromptAsInput = False
        Me.MaskEdBox3.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskEdBox3.Location = New System.Drawing.Point(672, 9)
        Me.MaskEdBox3.Mask = "##/##/####"
        Me.MaskEdBox3.Name = "MaskEdBox3"
        Me.MaskEdBox3.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskEdBox3.Size = New System.Drawing.Size(92, 22)
        Me.MaskEdBox3.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.MaskEdBox3, "Please Enter The Lr.Date formated(""dd/MM/yyyy"").")
        '
        'MaskEdBox4
        '
        Me.MaskEdBox4.AllowPromptAsInput = False
        Me.MaskEdBox4.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskEdBox4.Location = New System.Drawing.Point(672, 33)
        Me.MaskEdBox4.Mask = "##/##/####"
        Me.MaskEdBox4.Name = "MaskEdBox4"
        Me.MaskEdBox4.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskEdBox4.Size = New System.Drawing.Size(92, 22)
        Me.MaskEdBox4.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.MaskEdBox4, "Please Enter The Claim.Date formated(""dd/MM/yyyy"").")
        '
        'MaskEdBox5
        '
        Me.MaskEdBox5.AllowPromptAsInput = False
        Me.MaskEdBox5.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskEdBox5.Location = New System.Drawing.Point(672, 57)
        Me.MaskEdBox5.Mask = "##/##/####"
        Me.MaskEdBox5.Name = "MaskEdBox5"
        Me.MaskEdBox5.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskEdBox5.Size = New System.Drawing.Size(92, 22)
        Me.MaskEdBox5.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.MaskEdBox5, "Please Enter The Date formated(""dd/MM/yyyy"").")
        '
        'MaskEdBox9
        '
        Me.MaskEdBox9.AllowPromptAsInput = False
        Me.MaskEdBox9.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskEdBox9.Location = New System.Drawing.Point(672, 81)
        Me.MaskEdBox9.Mask = "##/##/####"
        Me.MaskEdBox9.Name = "MaskEdBox9"
        Me.MaskEdBox9.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskEdBox9.Size = New System.Drawing.Size(92, 22)
        Me.MaskEdBox9.TabIndex = 16
        Me.MaskEdBox9.TabStop = False
        Me.ToolTip1.SetToolTip(Me.MaskEdBox9, "Please Enter The Out Date formated(""dd/MM/yyyy"").")
        '
        'MaskEdBox2
        '
        Me.MaskEdBox2.AllowPromptAsInput = False
        Me.MaskEdBox2.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskEdBox2.Location = New System.Drawing.Point(441, 29)
        Me.MaskEdBox2.Mask = "##/####"
        Me.MaskEdBox2.Name = "MaskEdBox2"
        Me.MaskEdBox2.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskEdBox2.Size = New System.Drawing.Size(84, 22)
        Me.MaskEdBox2.TabIndex = 23
        Me.ToolTip1.SetToolTip(Me.MaskEdBox2, "Please Enter ExpDate formated(""MM/yyyy"").")
        '
        'CmdAdditionalInfo
        '
        Me.CmdAdditionalInfo.BackColor = System.Drawing.Color.Lime
        Me.CmdAdditionalInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdAdditionalInfo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdAdditionalInfo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdditionalInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdAdditionalInfo.Location = New System.Drawing.Point(393, 143)
        Me.CmdAdditionalInfo.Name = "CmdAdditionalInfo"
        Me.CmdAdditionalInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAdditionalInfo.Size = New System.Drawing.Size(81, 25)
        Me.CmdAdditionalInfo.TabIndex = 256
        Me.CmdAdditionalInfo.TabStop = False
        Me.CmdAdditionalInfo.Text = "Addl Info"
        Me.ToolTip1.SetToolTip(Me.CmdAdditionalInfo, "For Additional Infomation")
        Me.CmdAdditionalInfo.UseVisualStyleBackColor = False
        '
        'MaskEdBox6
        '
        Me.MaskEdBox6.AllowPromptAsInput = False
        Me.MaskEdBox6.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskEdBox6.Location = New System.Drawing.Point(296, 14)
        Me.MaskEdBox6.Mask = "##/##/####"
        Me.MaskEdBox6.Name = "MaskEdBox6"
        Me.MaskEdBox6.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskEdBox6.Size = New System.Drawing.Size(89, 22)
        Me.MaskEdBox6.TabIndex = 54
        Me.ToolTip1.SetToolTip(Me.MaskEdBox6, "Please Enter Out Date formated(""dd/MM/yyyy"").")
        '
        'MaskEdBox7
        '
        Me.MaskEdBox7.AllowPromptAsInput = False
        Me.MaskEdBox7.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskEdBox7.Location = New System.Drawing.Point(672, 13)
        Me.MaskEdBox7.Mask = "##/##/####"
        Me.MaskEdBox7.Name = "MaskEdBox7"
        Me.MaskEdBox7.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskEdBox7.Size = New System.Drawing.Size(89, 22)
        Me.MaskEdBox7.TabIndex = 60
        Me.ToolTip1.SetToolTip(Me.MaskEdBox7, "Please Enter The Lr.Date formated(""dd/MM/yyyy"").")
        '
        'MaskEdBox8
        '
        Me.MaskEdBox8.AllowPromptAsInput = False
        Me.MaskEdBox8.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskEdBox8.Location = New System.Drawing.Point(672, 41)
        Me.MaskEdBox8.Mask = "##/##/####"
        Me.MaskEdBox8.Name = "MaskEdBox8"
        Me.MaskEdBox8.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskEdBox8.Size = New System.Drawing.Size(89, 22)
        Me.MaskEdBox8.TabIndex = 62
        Me.ToolTip1.SetToolTip(Me.MaskEdBox8, "Please Enter The challan Date formated(""dd/MM/yyyy"").")
        '
        'MaskEdBox10
        '
        Me.MaskEdBox10.AllowPromptAsInput = False
        Me.MaskEdBox10.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskEdBox10.Location = New System.Drawing.Point(362, 29)
        Me.MaskEdBox10.Mask = "##/####"
        Me.MaskEdBox10.Name = "MaskEdBox10"
        Me.MaskEdBox10.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskEdBox10.Size = New System.Drawing.Size(85, 22)
        Me.MaskEdBox10.TabIndex = 71
        Me.ToolTip1.SetToolTip(Me.MaskEdBox10, "Please Enter The Exp Date formated(""mm/yyyy"").")
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(72, 13)
        Me.Text1.MaxLength = 0
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(145, 22)
        Me.Text1.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.Text1, "Serial No.[Numeric only]. Press - F2:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Existing Records, " &
        "Insert: New Record," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Pg Down: Next Record, Pg Up: Previous Record ")
        '
        'Text30
        '
        Me.Text30.AcceptsReturn = True
        Me.Text30.BackColor = System.Drawing.SystemColors.Window
        Me.Text30.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text30.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text30.Location = New System.Drawing.Point(492, 9)
        Me.Text30.MaxLength = 50
        Me.Text30.Name = "Text30"
        Me.Text30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text30.Size = New System.Drawing.Size(105, 22)
        Me.Text30.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.Text30, "Please Enter The Lr.No.")
        '
        'Text3
        '
        Me.Text3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text3.Location = New System.Drawing.Point(72, 94)
        Me.Text3.Name = "Text3"
        Me.Text3.Size = New System.Drawing.Size(316, 43)
        Me.Text3.TabIndex = 7
        Me.Text3.Text = ""
        Me.ToolTip1.SetToolTip(Me.Text3, "Enter Remarks  & Press Insert Key " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To Add In Word Maste" &
        "r" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press Alt+F2 To See All Word Master " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ctrl+F2 To" &
        " See Page Word" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press F2 To See Word Master " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press Shift+F2 To Show Existing Da" &
        "ta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Text36
        '
        Me.Text36.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text36.Location = New System.Drawing.Point(72, 102)
        Me.Text36.Name = "Text36"
        Me.Text36.Size = New System.Drawing.Size(313, 43)
        Me.Text36.TabIndex = 65
        Me.Text36.Text = ""
        Me.ToolTip1.SetToolTip(Me.Text36, "Enter Remarks  & Press Insert Key " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To Add In Word Maste" &
        "r" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press Alt+F2 To See All Word Master " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ctrl+F2 To" &
        " See Page Word" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press F2 To See Word Master " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press Shift+F2 To Show Existing Da" &
        "ta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Text31
        '
        Me.Text31.AcceptsReturn = True
        Me.Text31.BackColor = System.Drawing.SystemColors.Window
        Me.Text31.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text31.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text31.Location = New System.Drawing.Point(72, 66)
        Me.Text31.MaxLength = 50
        Me.Text31.Name = "Text31"
        Me.Text31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text31.Size = New System.Drawing.Size(148, 22)
        Me.Text31.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.Text31, "Please Enter The Transport.")
        '
        'TxtOutRemarks
        '
        Me.TxtOutRemarks.AcceptsReturn = True
        Me.TxtOutRemarks.BackColor = System.Drawing.SystemColors.Window
        Me.TxtOutRemarks.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtOutRemarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOutRemarks.Location = New System.Drawing.Point(492, 104)
        Me.TxtOutRemarks.MaxLength = 0
        Me.TxtOutRemarks.Name = "TxtOutRemarks"
        Me.TxtOutRemarks.ReadOnly = True
        Me.TxtOutRemarks.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtOutRemarks.Size = New System.Drawing.Size(272, 22)
        Me.TxtOutRemarks.TabIndex = 252
        Me.TxtOutRemarks.TabStop = False
        Me.ToolTip1.SetToolTip(Me.TxtOutRemarks, "Enter Out Remarks .")
        '
        'TxtTfixrate
        '
        Me.TxtTfixrate.AcceptsReturn = True
        Me.TxtTfixrate.BackColor = System.Drawing.SystemColors.Window
        Me.TxtTfixrate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtTfixrate.Enabled = False
        Me.TxtTfixrate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTfixrate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtTfixrate.Location = New System.Drawing.Point(672, 128)
        Me.TxtTfixrate.MaxLength = 50
        Me.TxtTfixrate.Name = "TxtTfixrate"
        Me.TxtTfixrate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtTfixrate.Size = New System.Drawing.Size(92, 22)
        Me.TxtTfixrate.TabIndex = 242
        Me.ToolTip1.SetToolTip(Me.TxtTfixrate, "Total Fix Rate")
        '
        'txtTfixqty
        '
        Me.txtTfixqty.AcceptsReturn = True
        Me.txtTfixqty.BackColor = System.Drawing.SystemColors.Window
        Me.txtTfixqty.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTfixqty.Enabled = False
        Me.txtTfixqty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTfixqty.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTfixqty.Location = New System.Drawing.Point(492, 128)
        Me.txtTfixqty.MaxLength = 50
        Me.txtTfixqty.Name = "txtTfixqty"
        Me.txtTfixqty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTfixqty.Size = New System.Drawing.Size(104, 22)
        Me.txtTfixqty.TabIndex = 235
        Me.ToolTip1.SetToolTip(Me.txtTfixqty, "Enter Balance Qty.")
        '
        'txtbillingon
        '
        Me.txtbillingon.AcceptsReturn = True
        Me.txtbillingon.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtbillingon.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtbillingon.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtbillingon.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtbillingon.Location = New System.Drawing.Point(72, 139)
        Me.txtbillingon.MaxLength = 0
        Me.txtbillingon.Name = "txtbillingon"
        Me.txtbillingon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtbillingon.Size = New System.Drawing.Size(233, 22)
        Me.txtbillingon.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.txtbillingon, "Enter Or Double Click Open " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To List of The Billing On." &
        "")
        '
        'Text77
        '
        Me.Text77.AcceptsReturn = True
        Me.Text77.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text77.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text77.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text77.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text77.Location = New System.Drawing.Point(492, 80)
        Me.Text77.MaxLength = 0
        Me.Text77.Name = "Text77"
        Me.Text77.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text77.Size = New System.Drawing.Size(105, 22)
        Me.Text77.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.Text77, "Enter Or Double click open " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To List of The Rpl Out No.")
        '
        'Command6
        '
        Me.Command6.BackColor = System.Drawing.Color.Lime
        Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Command6.Font = New System.Drawing.Font("Webdings", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command6.Location = New System.Drawing.Point(363, 38)
        Me.Command6.Name = "Command6"
        Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command6.Size = New System.Drawing.Size(21, 26)
        Me.Command6.TabIndex = 4
        Me.Command6.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command6, "Create New Party")
        Me.Command6.UseVisualStyleBackColor = False
        '
        'Text26
        '
        Me.Text26.AcceptsReturn = True
        Me.Text26.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text26.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text26.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text26.Location = New System.Drawing.Point(72, 39)
        Me.Text26.MaxLength = 0
        Me.Text26.Name = "Text26"
        Me.Text26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text26.Size = New System.Drawing.Size(289, 22)
        Me.Text26.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.Text26, "1.Enter Or Double Click Open To List of The Party Name." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2. " &
        "Press CTRL+D to view the selected Party's outstandings." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3. Press CTRL+E for selected Party's Ledger." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Text34
        '
        Me.Text34.AcceptsReturn = True
        Me.Text34.BackColor = System.Drawing.SystemColors.Window
        Me.Text34.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text34.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text34.Location = New System.Drawing.Point(492, 57)
        Me.Text34.MaxLength = 0
        Me.Text34.Name = "Text34"
        Me.Text34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text34.Size = New System.Drawing.Size(177, 22)
        Me.Text34.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.Text34, "Enter Ref no. & Date  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Text33
        '
        Me.Text33.AcceptsReturn = True
        Me.Text33.BackColor = System.Drawing.SystemColors.Window
        Me.Text33.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text33.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text33.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text33.Location = New System.Drawing.Point(492, 33)
        Me.Text33.MaxLength = 0
        Me.Text33.Name = "Text33"
        Me.Text33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text33.Size = New System.Drawing.Size(105, 22)
        Me.Text33.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.Text33, "Please Enter The No of Cases.")
        '
        'Text32
        '
        Me.Text32.AcceptsReturn = True
        Me.Text32.BackColor = System.Drawing.SystemColors.Window
        Me.Text32.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text32.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text32.Location = New System.Drawing.Point(298, 67)
        Me.Text32.MaxLength = 50
        Me.Text32.Name = "Text32"
        Me.Text32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text32.Size = New System.Drawing.Size(89, 22)
        Me.Text32.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.Text32, "Please Enter The Private Mark.")
        '
        'Command16
        '
        Me.Command16.BackColor = System.Drawing.Color.Lime
        Me.Command16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command16.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Command16.Font = New System.Drawing.Font("Webdings", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command16.Location = New System.Drawing.Point(714, 65)
        Me.Command16.Name = "Command16"
        Me.Command16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command16.Size = New System.Drawing.Size(21, 26)
        Me.Command16.TabIndex = 38
        Me.Command16.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command16, "Create New Godown")
        Me.Command16.UseVisualStyleBackColor = False
        '
        'Command15
        '
        Me.Command15.BackColor = System.Drawing.Color.Lime
        Me.Command15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command15.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Command15.Font = New System.Drawing.Font("Webdings", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command15.Location = New System.Drawing.Point(413, 66)
        Me.Command15.Name = "Command15"
        Me.Command15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command15.Size = New System.Drawing.Size(21, 26)
        Me.Command15.TabIndex = 34
        Me.Command15.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command15, "Create New Taxplan")
        Me.Command15.UseVisualStyleBackColor = False
        '
        'Command5
        '
        Me.Command5.BackColor = System.Drawing.Color.Lime
        Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Command5.Font = New System.Drawing.Font("Webdings", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command5.Location = New System.Drawing.Point(265, 27)
        Me.Command5.Name = "Command5"
        Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command5.Size = New System.Drawing.Size(21, 26)
        Me.Command5.TabIndex = 20
        Me.Command5.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command5, "Create New Product")
        Me.Command5.UseVisualStyleBackColor = False
        '
        'Text76
        '
        Me.Text76.AcceptsReturn = True
        Me.Text76.BackColor = System.Drawing.SystemColors.Window
        Me.Text76.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text76.Enabled = False
        Me.Text76.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text76.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text76.Location = New System.Drawing.Point(375, 29)
        Me.Text76.MaxLength = 0
        Me.Text76.Name = "Text76"
        Me.Text76.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text76.Size = New System.Drawing.Size(66, 22)
        Me.Text76.TabIndex = 22
        Me.Text76.TabStop = False
        Me.Text76.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text76, "Please Enter The Packing.")
        '
        'Text41
        '
        Me.Text41.AcceptsReturn = True
        Me.Text41.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text41.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text41.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text41.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text41.Location = New System.Drawing.Point(605, 69)
        Me.Text41.MaxLength = 0
        Me.Text41.Name = "Text41"
        Me.Text41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text41.Size = New System.Drawing.Size(108, 22)
        Me.Text41.TabIndex = 37
        Me.ToolTip1.SetToolTip(Me.Text41, "Enter Or Double Click Open " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To List of Godown Name.")
        '
        'Text22
        '
        Me.Text22.AcceptsReturn = True
        Me.Text22.BackColor = System.Drawing.SystemColors.Window
        Me.Text22.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text22.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text22.Location = New System.Drawing.Point(176, 69)
        Me.Text22.MaxLength = 0
        Me.Text22.Name = "Text22"
        Me.Text22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text22.Size = New System.Drawing.Size(63, 22)
        Me.Text22.TabIndex = 30
        Me.Text22.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text22, "Please Enter The Inv Rate.")
        '
        'Text29
        '
        Me.Text29.AcceptsReturn = True
        Me.Text29.BackColor = System.Drawing.SystemColors.Window
        Me.Text29.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text29.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text29.Location = New System.Drawing.Point(288, 69)
        Me.Text29.MaxLength = 0
        Me.Text29.Name = "Text29"
        Me.Text29.ReadOnly = True
        Me.Text29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text29.Size = New System.Drawing.Size(67, 22)
        Me.Text29.TabIndex = 32
        Me.Text29.TabStop = False
        Me.Text29.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text29, "Please Enter The Discount.")
        '
        'Text28
        '
        Me.Text28.AcceptsReturn = True
        Me.Text28.BackColor = System.Drawing.SystemColors.Window
        Me.Text28.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text28.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text28.Location = New System.Drawing.Point(437, 69)
        Me.Text28.MaxLength = 0
        Me.Text28.Name = "Text28"
        Me.Text28.ReadOnly = True
        Me.Text28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text28.Size = New System.Drawing.Size(67, 22)
        Me.Text28.TabIndex = 35
        Me.Text28.TabStop = False
        Me.Text28.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text28, "Please Enter The Tax Amount.")
        '
        'Text24
        '
        Me.Text24.AcceptsReturn = True
        Me.Text24.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text24.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text24.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text24.Location = New System.Drawing.Point(356, 69)
        Me.Text24.MaxLength = 0
        Me.Text24.Name = "Text24"
        Me.Text24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text24.Size = New System.Drawing.Size(57, 22)
        Me.Text24.TabIndex = 33
        Me.ToolTip1.SetToolTip(Me.Text24, "Enter Or Double click Open " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To List of Taxplan.")
        '
        'Text10
        '
        Me.Text10.AcceptsReturn = True
        Me.Text10.BackColor = System.Drawing.SystemColors.Window
        Me.Text10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text10.Location = New System.Drawing.Point(505, 69)
        Me.Text10.MaxLength = 0
        Me.Text10.Name = "Text10"
        Me.Text10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text10.Size = New System.Drawing.Size(99, 22)
        Me.Text10.TabIndex = 36
        Me.ToolTip1.SetToolTip(Me.Text10, "1.Please Enter The Batch To Print." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2.Press Crtl+D to View" &
        " Product Description." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3.Press End to Hide Product Description." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Text11
        '
        Me.Text11.AcceptsReturn = True
        Me.Text11.BackColor = System.Drawing.SystemColors.Window
        Me.Text11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text11.Location = New System.Drawing.Point(240, 69)
        Me.Text11.MaxLength = 0
        Me.Text11.Name = "Text11"
        Me.Text11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text11.Size = New System.Drawing.Size(46, 22)
        Me.Text11.TabIndex = 31
        Me.Text11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text11, "Please Enter The Discount Percent.")
        '
        'Text7
        '
        Me.Text7.AcceptsReturn = True
        Me.Text7.BackColor = System.Drawing.SystemColors.Window
        Me.Text7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text7.Location = New System.Drawing.Point(632, 29)
        Me.Text7.MaxLength = 0
        Me.Text7.Name = "Text7"
        Me.Text7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text7.Size = New System.Drawing.Size(47, 22)
        Me.Text7.TabIndex = 26
        Me.Text7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.Text7, "Please Enter The Free Quantity.")
        '
        'Text8
        '
        Me.Text8.AcceptsReturn = True
        Me.Text8.BackColor = System.Drawing.SystemColors.Window
        Me.Text8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text8.Location = New System.Drawing.Point(680, 29)
        Me.Text8.MaxLength = 0
        Me.Text8.Name = "Text8"
        Me.Text8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text8.Size = New System.Drawing.Size(59, 22)
        Me.Text8.TabIndex = 27
        Me.Text8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text8, "Please Enter The Scheme.")
        '
        'Text9
        '
        Me.Text9.AcceptsReturn = True
        Me.Text9.BackColor = System.Drawing.SystemColors.Window
        Me.Text9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text9.Location = New System.Drawing.Point(4, 69)
        Me.Text9.MaxLength = 0
        Me.Text9.Name = "Text9"
        Me.Text9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text9.Size = New System.Drawing.Size(63, 22)
        Me.Text9.TabIndex = 28
        Me.Text9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text9, "Please Enter The Current Rate.")
        '
        'Text5
        '
        Me.Text5.AcceptsReturn = True
        Me.Text5.BackColor = System.Drawing.SystemColors.Window
        Me.Text5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text5.Location = New System.Drawing.Point(68, 69)
        Me.Text5.MaxLength = 0
        Me.Text5.Name = "Text5"
        Me.Text5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text5.Size = New System.Drawing.Size(107, 22)
        Me.Text5.TabIndex = 29
        Me.Text5.TabStop = False
        Me.Text5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text5, "Please Enter The Amount.")
        '
        'Text38
        '
        Me.Text38.AcceptsReturn = True
        Me.Text38.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text38.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text38.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text38.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text38.Location = New System.Drawing.Point(112, 29)
        Me.Text38.MaxLength = 0
        Me.Text38.Name = "Text38"
        Me.Text38.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text38.Size = New System.Drawing.Size(153, 22)
        Me.Text38.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.Text38, "1.Enter Or Double click open To List of Product Name." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2. Pres" &
        "s CTRL+D to view the selected Product 's outstandings." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3. Press CTRL+E for selected Product 's Ledger." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Command4
        '
        Me.Command4.BackColor = System.Drawing.Color.Lime
        Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Command4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command4.Location = New System.Drawing.Point(740, 13)
        Me.Command4.Name = "Command4"
        Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command4.Size = New System.Drawing.Size(37, 81)
        Me.Command4.TabIndex = 39
        Me.Command4.Text = "&OK"
        Me.ToolTip1.SetToolTip(Me.Command4, "Press Enter or Alt+ O to Add.")
        Me.Command4.UseVisualStyleBackColor = False
        '
        'Text6
        '
        Me.Text6.AcceptsReturn = True
        Me.Text6.BackColor = System.Drawing.SystemColors.Window
        Me.Text6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text6.Location = New System.Drawing.Point(584, 29)
        Me.Text6.MaxLength = 0
        Me.Text6.Name = "Text6"
        Me.Text6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text6.Size = New System.Drawing.Size(47, 22)
        Me.Text6.TabIndex = 25
        Me.Text6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.Text6, "Please Enter The Quantity.")
        '
        'Text4
        '
        Me.Text4.AcceptsReturn = True
        Me.Text4.BackColor = System.Drawing.SystemColors.Window
        Me.Text4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text4.Location = New System.Drawing.Point(525, 29)
        Me.Text4.MaxLength = 0
        Me.Text4.Name = "Text4"
        Me.Text4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text4.Size = New System.Drawing.Size(59, 22)
        Me.Text4.TabIndex = 24
        Me.Text4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text4, "Please Enter The M.R.P.")
        '
        'Text2
        '
        Me.Text2.AcceptsReturn = True
        Me.Text2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text2.Location = New System.Drawing.Point(287, 29)
        Me.Text2.MaxLength = 0
        Me.Text2.Name = "Text2"
        Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text2.Size = New System.Drawing.Size(88, 22)
        Me.Text2.TabIndex = 21
        Me.ToolTip1.SetToolTip(Me.Text2, "Enter Or Double click open " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To List of Product Batch Name.")
        '
        'Text43
        '
        Me.Text43.AcceptsReturn = True
        Me.Text43.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text43.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text43.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text43.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text43.Location = New System.Drawing.Point(4, 29)
        Me.Text43.MaxLength = 0
        Me.Text43.Name = "Text43"
        Me.Text43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text43.Size = New System.Drawing.Size(107, 22)
        Me.Text43.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.Text43, "Enter Or Double click open " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To List of The Status.")
        '
        'Text20
        '
        Me.Text20.AcceptsReturn = True
        Me.Text20.BackColor = System.Drawing.SystemColors.Window
        Me.Text20.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text20.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text20.Location = New System.Drawing.Point(688, 29)
        Me.Text20.MaxLength = 0
        Me.Text20.Name = "Text20"
        Me.Text20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text20.Size = New System.Drawing.Size(85, 22)
        Me.Text20.TabIndex = 48
        Me.Text20.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text20, "Gross")
        '
        'Text19
        '
        Me.Text19.AcceptsReturn = True
        Me.Text19.BackColor = System.Drawing.SystemColors.Window
        Me.Text19.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text19.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text19.Location = New System.Drawing.Point(602, 29)
        Me.Text19.MaxLength = 0
        Me.Text19.Name = "Text19"
        Me.Text19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text19.Size = New System.Drawing.Size(85, 22)
        Me.Text19.TabIndex = 47
        Me.Text19.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text19, "Rounded Off")
        '
        'Text18
        '
        Me.Text18.AcceptsReturn = True
        Me.Text18.BackColor = System.Drawing.SystemColors.Window
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
    End Sub
#End Region
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CmdAdditionalInfo As System.Windows.Forms.Button
    Friend WithEvents Text20 As System.Windows.Forms.TextBox
    Friend WithEvents Text19 As System.Windows.Forms.TextBox
    Friend WithEvents Text18 As System.Windows.Forms.TextBox
    Friend WithEvents Text17 As System.Windows.Forms.TextBox
    Friend WithEvents Text16 As System.Windows.Forms.TextBox
    Friend WithEvents Text14 As System.Windows.Forms.TextBox
    Friend WithEvents Text13 As System.Windows.Forms.TextBox
    Friend WithEvents Text12 As System.Windows.Forms.TextBox
    Friend WithEvents Command3 As System.Windows.Forms.Button
    Friend WithEvents Command2 As System.Windows.Forms.Button
    Friend WithEvents Command7 As System.Windows.Forms.Button
    Friend WithEvents Text44 As System.Windows.Forms.TextBox
    Friend WithEvents Text42 As System.Windows.Forms.TextBox
    Friend WithEvents Text40 As System.Windows.Forms.TextBox
    Friend WithEvents Command14 As System.Windows.Forms.Button
    Friend WithEvents Command13 As System.Windows.Forms.Button
    Friend WithEvents Command11 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
    Friend WithEvents Picture1 As System.Windows.Forms.Panel
    Friend WithEvents txtProdPos As System.Windows.Forms.TextBox
    Friend WithEvents LblMasterdis As System.Windows.Forms.Label
    Friend WithEvents LblMstrTax As System.Windows.Forms.Label
    Friend WithEvents Frame2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents PACK2 As System.Windows.Forms.Label
    Friend WithEvents PACK1 As System.Windows.Forms.Label
    Friend WithEvents IRATE As System.Windows.Forms.Label
    Friend WithEvents TRATE As System.Windows.Forms.Label
    Friend WithEvents SRATE As System.Windows.Forms.Label
    Friend WithEvents PRATE As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Frame4 As System.Windows.Forms.GroupBox
    Friend WithEvents Picture2 As System.Windows.Forms.Panel
    Friend WithEvents lblTotalqty As System.Windows.Forms.Label
    Friend WithEvents Label95 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Frame5 As System.Windows.Forms.GroupBox
    Friend WithEvents Check7 As System.Windows.Forms.CheckBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Frame3 As System.Windows.Forms.GroupBox
    Friend WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Picture3 As System.Windows.Forms.Panel
    Friend WithEvents Frame11 As System.Windows.Forms.GroupBox
    Friend WithEvents MSHFlexGrid4 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents Picture4 As System.Windows.Forms.Panel
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents txtprodposout As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Frame8 As System.Windows.Forms.GroupBox
    Friend WithEvents Label94 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Frame9 As System.Windows.Forms.GroupBox
    Friend WithEvents Frame12 As System.Windows.Forms.GroupBox
    Friend WithEvents cd1Font As System.Windows.Forms.FontDialog
    Friend WithEvents cd1Color As System.Windows.Forms.ColorDialog
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
End Class
