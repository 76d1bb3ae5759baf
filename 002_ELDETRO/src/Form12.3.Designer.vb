Partial Class Form12
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form12))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Text15 = New System.Windows.Forms.MaskedTextBox()
        Me.List19 = New System.Windows.Forms.ListBox()
        Me.Combo7 = New System.Windows.Forms.ComboBox()
        Me.Combo6 = New System.Windows.Forms.ComboBox()
        Me.Text27 = New System.Windows.Forms.TextBox()
        Me.Text34 = New System.Windows.Forms.TextBox()
        Me.Text46 = New System.Windows.Forms.TextBox()
        Me.List20 = New System.Windows.Forms.ListBox()
        Me.Command6 = New System.Windows.Forms.Button()
        Me.Text47 = New System.Windows.Forms.TextBox()
        Me.Text48 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Text1 = New System.Windows.Forms.MaskedTextBox()
        Me.Text33 = New System.Windows.Forms.TextBox()
        Me._txtCommon_6 = New System.Windows.Forms.TextBox()
        Me.Text12 = New System.Windows.Forms.MaskedTextBox()
        Me.MaskEdBox1 = New System.Windows.Forms.MaskedTextBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.PmsUCPatientDetail1 = New ELDETRO.pmsUCPatientDetail()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.txtStripBoxLocation = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Command14 = New System.Windows.Forms.Button()
        Me.txtAddress2 = New System.Windows.Forms.TextBox()
        Me.txtAddress1 = New System.Windows.Forms.TextBox()
        Me.Check2 = New System.Windows.Forms.CheckBox()
        Me.txtreasonofreturn = New System.Windows.Forms.TextBox()
        Me._txtCommon_4 = New System.Windows.Forms.TextBox()
        Me.Text58 = New System.Windows.Forms.TextBox()
        Me.txtSalesPerBill = New System.Windows.Forms.TextBox()
        Me.Command8 = New System.Windows.Forms.Button()
        Me.Text42 = New System.Windows.Forms.TextBox()
        Me.Text41 = New System.Windows.Forms.TextBox()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.Text22 = New System.Windows.Forms.TextBox()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.Text49 = New System.Windows.Forms.MaskedTextBox()
        Me.Text19 = New System.Windows.Forms.RichTextBox()
        Me._txtCommon_5 = New System.Windows.Forms.TextBox()
        Me._LabelShow_0 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me._LabelShow_33 = New System.Windows.Forms.Label()
        Me._LabelShow_34 = New System.Windows.Forms.Label()
        Me._LabelShow_35 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me._LabelShow_36 = New System.Windows.Forms.Label()
        Me._LabelShow_32 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me._Command22_1 = New System.Windows.Forms.Button()
        Me.cmdAddlInfo = New System.Windows.Forms.Button()
        Me.Command12 = New System.Windows.Forms.Button()
        Me.Text55 = New System.Windows.Forms.TextBox()
        Me.Text6 = New System.Windows.Forms.TextBox()
        Me.Command11 = New System.Windows.Forms.Button()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Command13 = New System.Windows.Forms.Button()
        Me.txtSalesPer = New System.Windows.Forms.TextBox()
        Me.txtRpl = New System.Windows.Forms.TextBox()
        Me.Command10 = New System.Windows.Forms.Button()
        Me.Text52 = New System.Windows.Forms.TextBox()
        Me.Command9 = New System.Windows.Forms.Button()
        Me.Text50 = New System.Windows.Forms.TextBox()
        Me.Command7 = New System.Windows.Forms.Button()
        Me.Text44 = New System.Windows.Forms.TextBox()
        Me.Text43 = New System.Windows.Forms.TextBox()
        Me.Text40 = New System.Windows.Forms.TextBox()
        Me.Text39 = New System.Windows.Forms.TextBox()
        Me.Text38 = New System.Windows.Forms.TextBox()
        Me.Text37 = New System.Windows.Forms.TextBox()
        Me.Text36 = New System.Windows.Forms.TextBox()
        Me.Text35 = New System.Windows.Forms.TextBox()
        Me.Text26 = New System.Windows.Forms.TextBox()
        Me.Text25 = New System.Windows.Forms.TextBox()
        Me.Text24 = New System.Windows.Forms.TextBox()
        Me.Text23 = New System.Windows.Forms.TextBox()
        Me.Text21 = New System.Windows.Forms.TextBox()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Text16 = New System.Windows.Forms.TextBox()
        Me.Text17 = New System.Windows.Forms.TextBox()
        Me.Text18 = New System.Windows.Forms.TextBox()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Text7 = New System.Windows.Forms.TextBox()
        Me.Text8 = New System.Windows.Forms.TextBox()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.Text14 = New System.Windows.Forms.TextBox()
        Me.Text20 = New System.Windows.Forms.TextBox()
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me.Text9 = New System.Windows.Forms.TextBox()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me.Text11 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.txtOrgRate = New System.Windows.Forms.TextBox()
        Me.chkMakeJrnl = New System.Windows.Forms.CheckBox()
        Me.Frame6 = New System.Windows.Forms.Panel()
        Me.lbldisQty = New System.Windows.Forms.Label()
        Me.frameAddedQty = New System.Windows.Forms.GroupBox()
        Me.lblInvNo = New System.Windows.Forms.Label()
        Me.lblQtyInfo = New System.Windows.Forms.Label()
        Me.DFrame2 = New System.Windows.Forms.GroupBox()
        Me.DText2 = New System.Windows.Forms.TextBox()
        Me.DGrid = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.DFrame4 = New System.Windows.Forms.GroupBox()
        Me.DGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.pnlCreditHead = New System.Windows.Forms.Panel()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Text56 = New System.Windows.Forms.TextBox()
        Me.Text78 = New System.Windows.Forms.TextBox()
        Me.Frame4 = New System.Windows.Forms.Panel()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Frame15 = New System.Windows.Forms.GroupBox()
        Me.txtPrdDisc = New System.Windows.Forms.TextBox()
        Me.Text57 = New System.Windows.Forms.TextBox()
        Me.Text54 = New System.Windows.Forms.TextBox()
        Me.Text53 = New System.Windows.Forms.TextBox()
        Me.Text51 = New System.Windows.Forms.TextBox()
        Me.Text45 = New System.Windows.Forms.TextBox()
        Me.List23 = New System.Windows.Forms.ListBox()
        Me.List22 = New System.Windows.Forms.ListBox()
        Me.List21 = New System.Windows.Forms.ListBox()
        Me.List18 = New System.Windows.Forms.ListBox()
        Me.List15 = New System.Windows.Forms.ListBox()
        Me.List4 = New System.Windows.Forms.ListBox()
        Me.List3 = New System.Windows.Forms.ListBox()
        Me.List13 = New System.Windows.Forms.ListBox()
        Me.List7 = New System.Windows.Forms.ListBox()
        Me.List16 = New System.Windows.Forms.ListBox()
        Me.Sk_AdjustGrid = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Grid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.ListGrid3 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.List5 = New System.Windows.Forms.ListBox()
        Me.List1 = New System.Windows.Forms.ListBox()
        Me.List11 = New System.Windows.Forms.ListBox()
        Me.List10 = New System.Windows.Forms.ListBox()
        Me.List12 = New System.Windows.Forms.ListBox()
        Me.List2 = New System.Windows.Forms.ListBox()
        Me.List17 = New System.Windows.Forms.ListBox()
        Me.List9 = New System.Windows.Forms.ListBox()
        Me.List8 = New System.Windows.Forms.ListBox()
        Me.List6 = New System.Windows.Forms.ListBox()
        Me.List14 = New System.Windows.Forms.ListBox()
        Me.lblQtyDesc = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.LabelAdj1 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cd1Font = New System.Windows.Forms.FontDialog()
        Me.cd1Color = New System.Windows.Forms.ColorDialog()
        Me.lblRemainigQty = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.LabelAdj = New System.Windows.Forms.Label()
        Me.Command22 = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
        Me.LabelShow = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.txtCommon = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.txtProdPos = New System.Windows.Forms.TextBox()
        Me.lblUnitNo = New System.Windows.Forms.Label()
        Me.PmsUCMultiUnit1 = New ELDETRO.pmsUCMultiUnit()
        Me.lblpack = New System.Windows.Forms.Label()
        Me.instrateTextBox = New System.Windows.Forms.TextBox()
        Me.traderateTextBox = New System.Windows.Forms.TextBox()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.frameAddedQty.SuspendLayout()
        Me.DFrame2.SuspendLayout()
        CType(Me.DGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DFrame4.SuspendLayout()
        CType(Me.DGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame5.SuspendLayout()
        Me.pnlCreditHead.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame15.SuspendLayout()
        CType(Me.Sk_AdjustGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ListGrid3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Command22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelShow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCommon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "Credit Entry"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(146, Byte), Integer))
        Me.Frame2.Controls.Add(Me.Text15)
        Me.Frame2.Controls.Add(Me.List19)
        Me.Frame2.Controls.Add(Me.Combo7)
        Me.Frame2.Controls.Add(Me.Combo6)
        Me.Frame2.Controls.Add(Me.Text27)
        Me.Frame2.Controls.Add(Me.Text34)
        Me.Frame2.Controls.Add(Me.Text46)
        Me.Frame2.Controls.Add(Me.List20)
        Me.Frame2.Controls.Add(Me.Command6)
        Me.Frame2.Controls.Add(Me.Text47)
        Me.Frame2.Controls.Add(Me.Text48)
        Me.Frame2.Controls.Add(Me.Label9)
        Me.Frame2.Controls.Add(Me.Label31)
        Me.Frame2.Location = New System.Drawing.Point(0, 713)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(570, 138)
        Me.Frame2.TabIndex = 62
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "INV.    NO.        DATE            AMOUNT      P.  ADJ.           REST    " & _
    "      AMOUNT"
        Me.ToolTip1.SetToolTip(Me.Frame2, "Adjustment Form Page")
        Me.Frame2.Visible = False
        '
        'Text15
        '
        Me.Text15.AllowPromptAsInput = False
        Me.Text15.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text15.Location = New System.Drawing.Point(84, 18)
        Me.Text15.Mask = "##/##/####"
        Me.Text15.Name = "Text15"
        Me.Text15.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.Text15.Size = New System.Drawing.Size(103, 22)
        Me.Text15.TabIndex = 51
        Me.ToolTip1.SetToolTip(Me.Text15, "Bill Date [DD/MM/YYYY)")
        '
        'List19
        '
        Me.List19.BackColor = System.Drawing.SystemColors.Window
        Me.List19.Cursor = System.Windows.Forms.Cursors.Default
        Me.List19.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List19.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List19.ItemHeight = 14
        Me.List19.Location = New System.Drawing.Point(9, 46)
        Me.List19.Name = "List19"
        Me.List19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List19.Size = New System.Drawing.Size(75, 32)
        Me.List19.TabIndex = 105
        Me.List19.TabStop = False
        '
        'Combo7
        '
        Me.Combo7.BackColor = System.Drawing.SystemColors.Window
        Me.Combo7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo7.Location = New System.Drawing.Point(93, 82)
        Me.Combo7.Name = "Combo7"
        Me.Combo7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo7.Size = New System.Drawing.Size(112, 22)
        Me.Combo7.TabIndex = 49
        Me.ToolTip1.SetToolTip(Me.Combo7, "Select Type For Adjustment.")
        '
        'Combo6
        '
        Me.Combo6.BackColor = System.Drawing.SystemColors.Window
        Me.Combo6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo6.Location = New System.Drawing.Point(9, 18)
        Me.Combo6.Name = "Combo6"
        Me.Combo6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo6.Size = New System.Drawing.Size(75, 22)
        Me.Combo6.TabIndex = 50
        Me.ToolTip1.SetToolTip(Me.Combo6, "Shift + Esc To Cancel.")
        '
        'Text27
        '
        Me.Text27.AcceptsReturn = True
        Me.Text27.BackColor = System.Drawing.SystemColors.Window
        Me.Text27.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text27.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text27.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text27.Location = New System.Drawing.Point(187, 18)
        Me.Text27.MaxLength = 10
        Me.Text27.Name = "Text27"
        Me.Text27.ReadOnly = True
        Me.Text27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text27.Size = New System.Drawing.Size(75, 20)
        Me.Text27.TabIndex = 52
        '
        'Text34
        '
        Me.Text34.AcceptsReturn = True
        Me.Text34.BackColor = System.Drawing.SystemColors.Window
        Me.Text34.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text34.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text34.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text34.Location = New System.Drawing.Point(271, 18)
        Me.Text34.MaxLength = 10
        Me.Text34.Name = "Text34"
        Me.Text34.ReadOnly = True
        Me.Text34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text34.Size = New System.Drawing.Size(75, 20)
        Me.Text34.TabIndex = 53
        Me.ToolTip1.SetToolTip(Me.Text34, "Paid Amount")
        '
        'Text46
        '
        Me.Text46.AcceptsReturn = True
        Me.Text46.BackColor = System.Drawing.SystemColors.Window
        Me.Text46.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text46.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text46.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text46.Location = New System.Drawing.Point(355, 18)
        Me.Text46.MaxLength = 10
        Me.Text46.Name = "Text46"
        Me.Text46.ReadOnly = True
        Me.Text46.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text46.Size = New System.Drawing.Size(84, 20)
        Me.Text46.TabIndex = 54
        Me.ToolTip1.SetToolTip(Me.Text46, "Due Amount ")
        '
        'List20
        '
        Me.List20.BackColor = System.Drawing.SystemColors.Window
        Me.List20.Cursor = System.Windows.Forms.Cursors.Default
        Me.List20.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List20.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List20.ItemHeight = 14
        Me.List20.Location = New System.Drawing.Point(448, 46)
        Me.List20.Name = "List20"
        Me.List20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List20.Size = New System.Drawing.Size(84, 32)
        Me.List20.TabIndex = 64
        Me.List20.TabStop = False
        '
        'Command6
        '
        Me.Command6.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(24, Byte), Integer), CType(CType(24, Byte), Integer))
        Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command6.Location = New System.Drawing.Point(532, 0)
        Me.Command6.Name = "Command6"
        Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command6.Size = New System.Drawing.Size(38, 29)
        Me.Command6.TabIndex = 56
        Me.Command6.Text = "&OK"
        Me.Command6.UseVisualStyleBackColor = False
        '
        'Text47
        '
        Me.Text47.AcceptsReturn = True
        Me.Text47.BackColor = System.Drawing.SystemColors.Window
        Me.Text47.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text47.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text47.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text47.Location = New System.Drawing.Point(448, 18)
        Me.Text47.MaxLength = 10
        Me.Text47.Name = "Text47"
        Me.Text47.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text47.Size = New System.Drawing.Size(84, 20)
        Me.Text47.TabIndex = 55
        '
        'Text48
        '
        Me.Text48.AcceptsReturn = True
        Me.Text48.BackColor = System.Drawing.SystemColors.Window
        Me.Text48.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text48.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text48.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text48.Location = New System.Drawing.Point(345, 82)
        Me.Text48.MaxLength = 12
        Me.Text48.Name = "Text48"
        Me.Text48.ReadOnly = True
        Me.Text48.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text48.Size = New System.Drawing.Size(84, 20)
        Me.Text48.TabIndex = 63
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(112, 55)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(262, 19)
        Me.Label9.TabIndex = 104
        Me.Label9.Text = "OutStanding Invoice Adjustment"
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(146, Byte), Integer))
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label31.Location = New System.Drawing.Point(224, 82)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label31.Size = New System.Drawing.Size(122, 19)
        Me.Label31.TabIndex = 65
        Me.Label31.Text = "Adjusted Amount"
        '
        'Text1
        '
        Me.Text1.AllowPromptAsInput = False
        Me.Text1.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text1.Location = New System.Drawing.Point(228, 2)
        Me.Text1.Mask = "##/##/####"
        Me.Text1.Name = "Text1"
        Me.Text1.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.Text1.Size = New System.Drawing.Size(103, 22)
        Me.Text1.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.Text1, "Credit Note Date [DD/MM/YYYY Format]")
        '
        'Text33
        '
        Me.Text33.AcceptsReturn = True
        Me.Text33.BackColor = System.Drawing.SystemColors.Window
        Me.Text33.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text33.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text33.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text33.Location = New System.Drawing.Point(377, 2)
        Me.Text33.MaxLength = 10
        Me.Text33.Name = "Text33"
        Me.Text33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text33.Size = New System.Drawing.Size(59, 22)
        Me.Text33.TabIndex = 4
        Me.Text33.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Text33, "Returning Quantity.")
        Me.Text33.Visible = False
        '
        '_txtCommon_6
        '
        Me._txtCommon_6.AcceptsReturn = True
        Me._txtCommon_6.BackColor = System.Drawing.SystemColors.Window
        Me._txtCommon_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtCommon_6.Enabled = False
        Me._txtCommon_6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtCommon_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCommon.SetIndex(Me._txtCommon_6, CType(6, Short))
        Me._txtCommon_6.Location = New System.Drawing.Point(980, 174)
        Me._txtCommon_6.MaxLength = 0
        Me._txtCommon_6.Name = "_txtCommon_6"
        Me._txtCommon_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtCommon_6.Size = New System.Drawing.Size(203, 22)
        Me._txtCommon_6.TabIndex = 184
        Me.ToolTip1.SetToolTip(Me._txtCommon_6, "HSNCODE")
        Me._txtCommon_6.Visible = False
        '
        'Text12
        '
        Me.Text12.AllowPromptAsInput = False
        Me.Text12.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text12.Location = New System.Drawing.Point(381, 37)
        Me.Text12.Mask = "##/####"
        Me.Text12.Name = "Text12"
        Me.Text12.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.Text12.Size = New System.Drawing.Size(72, 22)
        Me.Text12.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.Text12, "Expiry Date [MM/YYYY Format]")
        '
        'MaskEdBox1
        '
        Me.MaskEdBox1.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskEdBox1.Location = New System.Drawing.Point(474, 220)
        Me.MaskEdBox1.Mask = "##/##/####"
        Me.MaskEdBox1.Name = "MaskEdBox1"
        Me.MaskEdBox1.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskEdBox1.Size = New System.Drawing.Size(91, 21)
        Me.MaskEdBox1.TabIndex = 36
        Me.ToolTip1.SetToolTip(Me.MaskEdBox1, "Return Invoice date [DD/MM/YYYY} Format.")
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame1.Controls.Add(Me.PmsUCPatientDetail1)
        Me.Frame1.Controls.Add(Me.Label53)
        Me.Frame1.Controls.Add(Me.txtStripBoxLocation)
        Me.Frame1.Controls.Add(Me.Label36)
        Me.Frame1.Controls.Add(Me.Command14)
        Me.Frame1.Controls.Add(Me.txtAddress2)
        Me.Frame1.Controls.Add(Me.txtAddress1)
        Me.Frame1.Controls.Add(Me.Check2)
        Me.Frame1.Controls.Add(Me.txtreasonofreturn)
        Me.Frame1.Controls.Add(Me._txtCommon_4)
        Me.Frame1.Controls.Add(Me.Text58)
        Me.Frame1.Controls.Add(Me.txtSalesPerBill)
        Me.Frame1.Controls.Add(Me.Command8)
        Me.Frame1.Controls.Add(Me.Text42)
        Me.Frame1.Controls.Add(Me.Text41)
        Me.Frame1.Controls.Add(Me.Check1)
        Me.Frame1.Controls.Add(Me.Text22)
        Me.Frame1.Controls.Add(Me.Text2)
        Me.Frame1.Controls.Add(Me.Text49)
        Me.Frame1.Controls.Add(Me.Text19)
        Me.Frame1.Controls.Add(Me._txtCommon_5)
        Me.Frame1.Controls.Add(Me._LabelShow_0)
        Me.Frame1.Controls.Add(Me.Label34)
        Me.Frame1.Controls.Add(Me._LabelShow_33)
        Me.Frame1.Controls.Add(Me._LabelShow_34)
        Me.Frame1.Controls.Add(Me._LabelShow_35)
        Me.Frame1.Controls.Add(Me.Label65)
        Me.Frame1.Controls.Add(Me._LabelShow_36)
        Me.Frame1.Controls.Add(Me._LabelShow_32)
        Me.Frame1.Controls.Add(Me.Label51)
        Me.Frame1.Controls.Add(Me.Label40)
        Me.Frame1.Controls.Add(Me.Label28)
        Me.Frame1.Controls.Add(Me.Label26)
        Me.Frame1.Controls.Add(Me.Label25)
        Me.Frame1.Controls.Add(Me.Label24)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Location = New System.Drawing.Point(2, 37)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(931, 148)
        Me.Frame1.TabIndex = 1
        Me.Frame1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Frame1, "For Printing")
        '
        'PmsUCPatientDetail1
        '
        Me.PmsUCPatientDetail1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PmsUCPatientDetail1.Location = New System.Drawing.Point(9, 87)
        Me.PmsUCPatientDetail1.Name = "PmsUCPatientDetail1"
        Me.PmsUCPatientDetail1.Size = New System.Drawing.Size(504, 23)
        Me.PmsUCPatientDetail1.TabIndex = 6
        Me.PmsUCPatientDetail1.Visible = False
        '
        'Label53
        '
        Me.Label53.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label53.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label53.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label53.Location = New System.Drawing.Point(9, 63)
        Me.Label53.Name = "Label53"
        Me.Label53.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label53.Size = New System.Drawing.Size(87, 21)
        Me.Label53.TabIndex = 3904
        Me.Label53.Text = " Address 2"
        '
        'txtStripBoxLocation
        '
        Me.txtStripBoxLocation.AcceptsReturn = True
        Me.txtStripBoxLocation.BackColor = System.Drawing.SystemColors.Window
        Me.txtStripBoxLocation.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtStripBoxLocation.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStripBoxLocation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtStripBoxLocation.Location = New System.Drawing.Point(447, 98)
        Me.txtStripBoxLocation.MaxLength = 14
        Me.txtStripBoxLocation.Name = "txtStripBoxLocation"
        Me.txtStripBoxLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStripBoxLocation.Size = New System.Drawing.Size(21, 21)
        Me.txtStripBoxLocation.TabIndex = 3903
        Me.txtStripBoxLocation.TabStop = False
        Me.txtStripBoxLocation.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtStripBoxLocation, "In Trade Rate Calculation (Actual Rate)")
        Me.txtStripBoxLocation.Visible = False
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label36.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label36.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label36.Location = New System.Drawing.Point(8, -2)
        Me.Label36.Name = "Label36"
        Me.Label36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label36.Size = New System.Drawing.Size(143, 16)
        Me.Label36.TabIndex = 188
        Me.Label36.Text = "Credit Information"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Command14
        '
        Me.Command14.BackColor = System.Drawing.Color.Lime
        Me.Command14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command14.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command14.Font = New System.Drawing.Font("Webdings", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command14.Location = New System.Drawing.Point(331, 113)
        Me.Command14.Name = "Command14"
        Me.Command14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command14.Size = New System.Drawing.Size(23, 26)
        Me.Command14.TabIndex = 170
        Me.Command14.TabStop = False
        Me.Command14.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command14, "Create New S Person.")
        Me.Command14.UseVisualStyleBackColor = False
        '
        'txtAddress2
        '
        Me.txtAddress2.AcceptsReturn = True
        Me.txtAddress2.BackColor = System.Drawing.SystemColors.Window
        Me.txtAddress2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAddress2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddress2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAddress2.Location = New System.Drawing.Point(99, 63)
        Me.txtAddress2.MaxLength = 30
        Me.txtAddress2.Name = "txtAddress2"
        Me.txtAddress2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAddress2.Size = New System.Drawing.Size(255, 22)
        Me.txtAddress2.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.txtAddress2, "Party's Address2 Name.")
        '
        'txtAddress1
        '
        Me.txtAddress1.AcceptsReturn = True
        Me.txtAddress1.BackColor = System.Drawing.SystemColors.Window
        Me.txtAddress1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAddress1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddress1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAddress1.Location = New System.Drawing.Point(101, 40)
        Me.txtAddress1.MaxLength = 30
        Me.txtAddress1.Name = "txtAddress1"
        Me.txtAddress1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAddress1.Size = New System.Drawing.Size(250, 22)
        Me.txtAddress1.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtAddress1, "Party's Address1 Name.")
        '
        'Check2
        '
        Me.Check2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.Location = New System.Drawing.Point(826, 58)
        Me.Check2.Name = "Check2"
        Me.Check2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check2.Size = New System.Drawing.Size(99, 19)
        Me.Check2.TabIndex = 10
        Me.Check2.Text = "PRE-&GST"
        Me.ToolTip1.SetToolTip(Me.Check2, "PRE-&GST")
        Me.Check2.UseVisualStyleBackColor = False
        '
        'txtreasonofreturn
        '
        Me.txtreasonofreturn.AcceptsReturn = True
        Me.txtreasonofreturn.BackColor = System.Drawing.SystemColors.Window
        Me.txtreasonofreturn.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtreasonofreturn.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtreasonofreturn.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtreasonofreturn.Location = New System.Drawing.Point(656, 56)
        Me.txtreasonofreturn.MaxLength = 100
        Me.txtreasonofreturn.Name = "txtreasonofreturn"
        Me.txtreasonofreturn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtreasonofreturn.Size = New System.Drawing.Size(168, 22)
        Me.txtreasonofreturn.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.txtreasonofreturn, "Please Enter The Reason of Return")
        '
        '_txtCommon_4
        '
        Me._txtCommon_4.AcceptsReturn = True
        Me._txtCommon_4.BackColor = System.Drawing.SystemColors.Window
        Me._txtCommon_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtCommon_4.Enabled = False
        Me._txtCommon_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtCommon_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCommon.SetIndex(Me._txtCommon_4, CType(4, Short))
        Me._txtCommon_4.Location = New System.Drawing.Point(353, 16)
        Me._txtCommon_4.MaxLength = 0
        Me._txtCommon_4.Name = "_txtCommon_4"
        Me._txtCommon_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtCommon_4.Size = New System.Drawing.Size(158, 22)
        Me._txtCommon_4.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me._txtCommon_4, "State Name")
        '
        'Text58
        '
        Me.Text58.AcceptsReturn = True
        Me.Text58.BackColor = System.Drawing.SystemColors.Window
        Me.Text58.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text58.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text58.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text58.Location = New System.Drawing.Point(313, 132)
        Me.Text58.MaxLength = 0
        Me.Text58.Name = "Text58"
        Me.Text58.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text58.Size = New System.Drawing.Size(19, 20)
        Me.Text58.TabIndex = 166
        Me.Text58.Text = " "
        Me.Text58.Visible = False
        '
        'txtSalesPerBill
        '
        Me.txtSalesPerBill.AcceptsReturn = True
        Me.txtSalesPerBill.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtSalesPerBill.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSalesPerBill.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSalesPerBill.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSalesPerBill.Location = New System.Drawing.Point(101, 114)
        Me.txtSalesPerBill.MaxLength = 40
        Me.txtSalesPerBill.Name = "txtSalesPerBill"
        Me.txtSalesPerBill.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSalesPerBill.Size = New System.Drawing.Size(229, 22)
        Me.txtSalesPerBill.TabIndex = 8
        Me.txtSalesPerBill.Text = " "
        Me.ToolTip1.SetToolTip(Me.txtSalesPerBill, "Press Enter & Click " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To open list for Selection Sale Person.")
        '
        'Command8
        '
        Me.Command8.BackColor = System.Drawing.Color.Lime
        Me.Command8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command8.Font = New System.Drawing.Font("Webdings", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command8.Location = New System.Drawing.Point(328, 14)
        Me.Command8.Name = "Command8"
        Me.Command8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command8.Size = New System.Drawing.Size(23, 25)
        Me.Command8.TabIndex = 143
        Me.Command8.TabStop = False
        Me.Command8.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command8, "Create New Party.")
        Me.Command8.UseVisualStyleBackColor = False
        '
        'Text42
        '
        Me.Text42.AcceptsReturn = True
        Me.Text42.BackColor = System.Drawing.SystemColors.Window
        Me.Text42.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text42.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text42.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text42.Location = New System.Drawing.Point(318, 0)
        Me.Text42.MaxLength = 0
        Me.Text42.Name = "Text42"
        Me.Text42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text42.Size = New System.Drawing.Size(66, 20)
        Me.Text42.TabIndex = 142
        Me.Text42.TabStop = False
        Me.Text42.Text = " "
        Me.Text42.Visible = False
        '
        'Text41
        '
        Me.Text41.AcceptsReturn = True
        Me.Text41.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text41.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text41.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text41.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text41.Location = New System.Drawing.Point(101, 14)
        Me.Text41.MaxLength = 40
        Me.Text41.Name = "Text41"
        Me.Text41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text41.Size = New System.Drawing.Size(226, 22)
        Me.Text41.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.Text41, "Enter Or Double  Click:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "List for selection of party")
        '
        'Check1
        '
        Me.Check1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check1.Checked = True
        Me.Check1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.Location = New System.Drawing.Point(361, 63)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(150, 20)
        Me.Check1.TabIndex = 7
        Me.Check1.Text = "Posting In Account"
        Me.ToolTip1.SetToolTip(Me.Check1, "Posting in ")
        Me.Check1.UseVisualStyleBackColor = False
        '
        'Text22
        '
        Me.Text22.AcceptsReturn = True
        Me.Text22.BackColor = System.Drawing.SystemColors.Window
        Me.Text22.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text22.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text22.Location = New System.Drawing.Point(624, 80)
        Me.Text22.MaxLength = 100
        Me.Text22.Name = "Text22"
        Me.Text22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text22.Size = New System.Drawing.Size(134, 22)
        Me.Text22.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.Text22, "Write Refrence no & Date." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press Insert Key To Add In " & _
        "Word Master." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press Alt+F2 To See All Word Master." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "Ctrl+F2 To See Page Word." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press F2 To See Word Master" & _
        "." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press Shift+F2 To Show Existing Data.")
        '
        'Text2
        '
        Me.Text2.AcceptsReturn = True
        Me.Text2.BackColor = System.Drawing.SystemColors.Window
        Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text2.Location = New System.Drawing.Point(387, 40)
        Me.Text2.MaxLength = 30
        Me.Text2.Name = "Text2"
        Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text2.Size = New System.Drawing.Size(124, 22)
        Me.Text2.TabIndex = 6
        Me.Text2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Text2, "Party's City Name.")
        '
        'Text49
        '
        Me.Text49.AllowPromptAsInput = False
        Me.Text49.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text49.Location = New System.Drawing.Point(842, 81)
        Me.Text49.Mask = "##/##/####"
        Me.Text49.Name = "Text49"
        Me.Text49.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.Text49.Size = New System.Drawing.Size(83, 22)
        Me.Text49.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.Text49, "Claim Date")
        '
        'Text19
        '
        Me.Text19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text19.Location = New System.Drawing.Point(514, 103)
        Me.Text19.Name = "Text19"
        Me.Text19.Size = New System.Drawing.Size(411, 40)
        Me.Text19.TabIndex = 13
        Me.Text19.Text = ""
        Me.ToolTip1.SetToolTip(Me.Text19, resources.GetString("Text19.ToolTip"))
        '
        '_txtCommon_5
        '
        Me._txtCommon_5.AcceptsReturn = True
        Me._txtCommon_5.BackColor = System.Drawing.SystemColors.Window
        Me._txtCommon_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtCommon_5.Enabled = False
        Me._txtCommon_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtCommon_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCommon.SetIndex(Me._txtCommon_5, CType(5, Short))
        Me._txtCommon_5.Location = New System.Drawing.Point(262, 27)
        Me._txtCommon_5.MaxLength = 0
        Me._txtCommon_5.Name = "_txtCommon_5"
        Me._txtCommon_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtCommon_5.Size = New System.Drawing.Size(60, 20)
        Me._txtCommon_5.TabIndex = 180
        Me._txtCommon_5.TabStop = False
        Me._txtCommon_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me._txtCommon_5, "STATECODE")
        Me._txtCommon_5.Visible = False
        '
        '_LabelShow_0
        '
        Me._LabelShow_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LabelShow_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._LabelShow_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._LabelShow_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelShow.SetIndex(Me._LabelShow_0, CType(0, Short))
        Me._LabelShow_0.Location = New System.Drawing.Point(9, 40)
        Me._LabelShow_0.Name = "_LabelShow_0"
        Me._LabelShow_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LabelShow_0.Size = New System.Drawing.Size(89, 21)
        Me._LabelShow_0.TabIndex = 186
        Me._LabelShow_0.Text = " Address 1"
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label34.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label34.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.Black
        Me.Label34.Location = New System.Drawing.Point(514, 57)
        Me.Label34.Name = "Label34"
        Me.Label34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label34.Size = New System.Drawing.Size(140, 20)
        Me.Label34.TabIndex = 185
        Me.Label34.Text = "Reason of Return"
        '
        '_LabelShow_33
        '
        Me._LabelShow_33.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LabelShow_33.Cursor = System.Windows.Forms.Cursors.Default
        Me._LabelShow_33.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._LabelShow_33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelShow.SetIndex(Me._LabelShow_33, CType(33, Short))
        Me._LabelShow_33.Location = New System.Drawing.Point(514, 36)
        Me._LabelShow_33.Name = "_LabelShow_33"
        Me._LabelShow_33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LabelShow_33.Size = New System.Drawing.Size(92, 18)
        Me._LabelShow_33.TabIndex = 183
        Me._LabelShow_33.Text = "CDT Status:"
        '
        '_LabelShow_34
        '
        Me._LabelShow_34.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LabelShow_34.Cursor = System.Windows.Forms.Cursors.Default
        Me._LabelShow_34.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._LabelShow_34.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelShow.SetIndex(Me._LabelShow_34, CType(34, Short))
        Me._LabelShow_34.Location = New System.Drawing.Point(608, 37)
        Me._LabelShow_34.Name = "_LabelShow_34"
        Me._LabelShow_34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LabelShow_34.Size = New System.Drawing.Size(144, 18)
        Me._LabelShow_34.TabIndex = 182
        Me.ToolTip1.SetToolTip(Me._LabelShow_34, "CDT")
        '
        '_LabelShow_35
        '
        Me._LabelShow_35.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LabelShow_35.Cursor = System.Windows.Forms.Cursors.Default
        Me._LabelShow_35.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._LabelShow_35.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelShow.SetIndex(Me._LabelShow_35, CType(35, Short))
        Me._LabelShow_35.Location = New System.Drawing.Point(756, 36)
        Me._LabelShow_35.Name = "_LabelShow_35"
        Me._LabelShow_35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LabelShow_35.Size = New System.Drawing.Size(79, 18)
        Me._LabelShow_35.TabIndex = 181
        Me._LabelShow_35.Text = "CDT Type:"
        '
        'Label65
        '
        Me.Label65.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label65.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label65.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.ForeColor = System.Drawing.Color.Black
        Me.Label65.Location = New System.Drawing.Point(608, 15)
        Me.Label65.Name = "Label65"
        Me.Label65.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label65.Size = New System.Drawing.Size(144, 19)
        Me.Label65.TabIndex = 177
        Me.ToolTip1.SetToolTip(Me.Label65, "TIN-VAT number of the party.")
        '
        '_LabelShow_36
        '
        Me._LabelShow_36.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LabelShow_36.Cursor = System.Windows.Forms.Cursors.Default
        Me._LabelShow_36.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._LabelShow_36.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelShow.SetIndex(Me._LabelShow_36, CType(36, Short))
        Me._LabelShow_36.Location = New System.Drawing.Point(838, 36)
        Me._LabelShow_36.Name = "_LabelShow_36"
        Me._LabelShow_36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LabelShow_36.Size = New System.Drawing.Size(87, 18)
        Me._LabelShow_36.TabIndex = 179
        Me.ToolTip1.SetToolTip(Me._LabelShow_36, "CDT type ")
        '
        '_LabelShow_32
        '
        Me._LabelShow_32.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LabelShow_32.Cursor = System.Windows.Forms.Cursors.Default
        Me._LabelShow_32.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._LabelShow_32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelShow.SetIndex(Me._LabelShow_32, CType(32, Short))
        Me._LabelShow_32.Location = New System.Drawing.Point(514, 14)
        Me._LabelShow_32.Name = "_LabelShow_32"
        Me._LabelShow_32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LabelShow_32.Size = New System.Drawing.Size(92, 18)
        Me._LabelShow_32.TabIndex = 178
        Me._LabelShow_32.Text = "GSTIN:"
        '
        'Label51
        '
        Me.Label51.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label51.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label51.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label51.Location = New System.Drawing.Point(9, 113)
        Me.Label51.Name = "Label51"
        Me.Label51.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label51.Size = New System.Drawing.Size(89, 22)
        Me.Label51.TabIndex = 165
        Me.Label51.Text = "S Person"
        Me.Label51.UseMnemonic = False
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label40.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label40.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.Black
        Me.Label40.Location = New System.Drawing.Point(766, 81)
        Me.Label40.Name = "Label40"
        Me.Label40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label40.Size = New System.Drawing.Size(72, 23)
        Me.Label40.TabIndex = 123
        Me.Label40.Text = "Claim Date"
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Black
        Me.Label28.Location = New System.Drawing.Point(514, 81)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(111, 21)
        Me.Label28.TabIndex = 110
        Me.Label28.Text = "Ref. No. && Date"
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Black
        Me.Label26.Location = New System.Drawing.Point(824, 14)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(101, 19)
        Me.Label26.TabIndex = 107
        Me.ToolTip1.SetToolTip(Me.Label26, "Shows The Current Balance Of The Party.")
        Me.Label26.Visible = False
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Black
        Me.Label25.Location = New System.Drawing.Point(756, 14)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(65, 19)
        Me.Label25.TabIndex = 106
        Me.Label25.Text = "Curr.Bal"
        Me.Label25.Visible = False
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Black
        Me.Label24.Location = New System.Drawing.Point(361, 106)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(150, 34)
        Me.Label24.TabIndex = 68
        Me.Label24.Text = "Remarks"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(353, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(31, 21)
        Me.Label3.TabIndex = 67
        Me.Label3.Text = "City"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(10, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(89, 21)
        Me.Label1.TabIndex = 66
        Me.Label1.Text = "Party Name"
        '
        '_Command22_1
        '
        Me._Command22_1.BackColor = System.Drawing.Color.Lime
        Me._Command22_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command22_1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me._Command22_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Command22_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command22.SetIndex(Me._Command22_1, CType(1, Short))
        Me._Command22_1.Location = New System.Drawing.Point(793, 11)
        Me._Command22_1.Name = "_Command22_1"
        Me._Command22_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command22_1.Size = New System.Drawing.Size(127, 23)
        Me._Command22_1.TabIndex = 6
        Me._Command22_1.TabStop = False
        Me._Command22_1.Text = "Document &Info"
        Me.ToolTip1.SetToolTip(Me._Command22_1, "Click here to enter Document Related informations")
        Me._Command22_1.UseVisualStyleBackColor = False
        '
        'cmdAddlInfo
        '
        Me.cmdAddlInfo.BackColor = System.Drawing.Color.Lime
        Me.cmdAddlInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddlInfo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAddlInfo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddlInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAddlInfo.Location = New System.Drawing.Point(696, 11)
        Me.cmdAddlInfo.Name = "cmdAddlInfo"
        Me.cmdAddlInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddlInfo.Size = New System.Drawing.Size(94, 23)
        Me.cmdAddlInfo.TabIndex = 5
        Me.cmdAddlInfo.TabStop = False
        Me.cmdAddlInfo.Text = "Addl Info"
        Me.ToolTip1.SetToolTip(Me.cmdAddlInfo, "Press Enter & Click to open add information.")
        Me.cmdAddlInfo.UseVisualStyleBackColor = False
        '
        'Command12
        '
        Me.Command12.BackColor = System.Drawing.Color.Lime
        Me.Command12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command12.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command12.Font = New System.Drawing.Font("Webdings", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command12.Location = New System.Drawing.Point(75, 12)
        Me.Command12.Name = "Command12"
        Me.Command12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command12.Size = New System.Drawing.Size(23, 22)
        Me.Command12.TabIndex = 154
        Me.Command12.TabStop = False
        Me.Command12.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command12, "Create New Series")
        Me.Command12.UseVisualStyleBackColor = False
        Me.Command12.Visible = False
        '
        'Text55
        '
        Me.Text55.AcceptsReturn = True
        Me.Text55.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text55.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text55.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text55.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text55.Location = New System.Drawing.Point(7, 11)
        Me.Text55.MaxLength = 14
        Me.Text55.Name = "Text55"
        Me.Text55.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text55.Size = New System.Drawing.Size(66, 22)
        Me.Text55.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.Text55, "Select Series")
        Me.Text55.Visible = False
        '
        'Text6
        '
        Me.Text6.AcceptsReturn = True
        Me.Text6.BackColor = System.Drawing.SystemColors.Window
        Me.Text6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text6.Location = New System.Drawing.Point(88, 2)
        Me.Text6.MaxLength = 10
        Me.Text6.Name = "Text6"
        Me.Text6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text6.Size = New System.Drawing.Size(88, 22)
        Me.Text6.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.Text6, "Press Insert Key To new Credit  No" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "F2 To See Data List." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
        "Page Up:-View of Prev.Record." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "PageDown:-view of Next  Rec" & _
        "ord.")
        '
        'Command11
        '
        Me.Command11.BackColor = System.Drawing.Color.Lime
        Me.Command11.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.Command11.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command11.Location = New System.Drawing.Point(3, 30)
        Me.Command11.Name = "Command11"
        Me.Command11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command11.Size = New System.Drawing.Size(85, 25)
        Me.Command11.TabIndex = 151
        Me.Command11.Text = "&Delete"
        Me.ToolTip1.SetToolTip(Me.Command11, "Press Alt+D For Delete & Mouse Click.")
        Me.Command11.UseVisualStyleBackColor = False
        '
        'Command5
        '
        Me.Command5.BackColor = System.Drawing.SystemColors.Control
        Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command5.Location = New System.Drawing.Point(92, 30)
        Me.Command5.Name = "Command5"
        Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command5.Size = New System.Drawing.Size(132, 25)
        Me.Command5.TabIndex = 61
        Me.Command5.Text = "Ad&Justment"
        Me.ToolTip1.SetToolTip(Me.Command5, "Press Alt+J To Sale Adjustment")
        Me.Command5.UseVisualStyleBackColor = False
        Me.Command5.Visible = False
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.Color.Lime
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(3, 3)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(85, 25)
        Me.Command2.TabIndex = 57
        Me.Command2.Text = "&Accept"
        Me.ToolTip1.SetToolTip(Me.Command2, "Press Alt+A For Accept & Mouse Click." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press Alt+M For Modify & Mou" & _
        "se Click.")
        Me.Command2.UseVisualStyleBackColor = False
        '
        'Command4
        '
        Me.Command4.BackColor = System.Drawing.Color.Lime
        Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command4.Location = New System.Drawing.Point(92, 3)
        Me.Command4.Name = "Command4"
        Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command4.Size = New System.Drawing.Size(132, 25)
        Me.Command4.TabIndex = 58
        Me.Command4.Text = "Accept &Print"
        Me.ToolTip1.SetToolTip(Me.Command4, "Press Alt +P For Accept & Print." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press Alt +P For Modify & Pr" & _
        "int.")
        Me.Command4.UseVisualStyleBackColor = False
        '
        'Command3
        '
        Me.Command3.BackColor = System.Drawing.Color.Lime
        Me.Command3.CausesValidation = False
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Location = New System.Drawing.Point(227, 3)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(76, 25)
        Me.Command3.TabIndex = 59
        Me.Command3.Text = "&Close"
        Me.ToolTip1.SetToolTip(Me.Command3, "Press Alt+C or Alt+R for Reject " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "The Form Page.")
        Me.Command3.UseVisualStyleBackColor = False
        '
        'Command13
        '
        Me.Command13.BackColor = System.Drawing.Color.Lime
        Me.Command13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command13.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command13.Font = New System.Drawing.Font("Webdings", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command13.Location = New System.Drawing.Point(646, 194)
        Me.Command13.Name = "Command13"
        Me.Command13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command13.Size = New System.Drawing.Size(23, 25)
        Me.Command13.TabIndex = 169
        Me.Command13.TabStop = False
        Me.Command13.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command13, "Create New Sales Person.")
        Me.Command13.UseVisualStyleBackColor = False
        Me.Command13.Visible = False
        '
        'txtSalesPer
        '
        Me.txtSalesPer.AcceptsReturn = True
        Me.txtSalesPer.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtSalesPer.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSalesPer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSalesPer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSalesPer.Location = New System.Drawing.Point(541, 195)
        Me.txtSalesPer.MaxLength = 40
        Me.txtSalesPer.Name = "txtSalesPer"
        Me.txtSalesPer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSalesPer.Size = New System.Drawing.Size(128, 22)
        Me.txtSalesPer.TabIndex = 37
        Me.ToolTip1.SetToolTip(Me.txtSalesPer, "Press Enter & Click " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To Open list of Sales Person for Selec" & _
        "tion.")
        '
        'txtRpl
        '
        Me.txtRpl.AcceptsReturn = True
        Me.txtRpl.BackColor = System.Drawing.SystemColors.Window
        Me.txtRpl.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRpl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRpl.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRpl.Location = New System.Drawing.Point(793, 37)
        Me.txtRpl.MaxLength = 0
        Me.txtRpl.Name = "txtRpl"
        Me.txtRpl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRpl.Size = New System.Drawing.Size(45, 22)
        Me.txtRpl.TabIndex = 25
        Me.ToolTip1.SetToolTip(Me.txtRpl, "Enter Rpl.(Numerical Only)")
        '
        'Command10
        '
        Me.Command10.BackColor = System.Drawing.Color.Lime
        Me.Command10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command10.Font = New System.Drawing.Font("Webdings", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command10.Location = New System.Drawing.Point(517, 195)
        Me.Command10.Name = "Command10"
        Me.Command10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command10.Size = New System.Drawing.Size(23, 25)
        Me.Command10.TabIndex = 34
        Me.Command10.TabStop = False
        Me.Command10.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command10, "Create New Godown")
        Me.Command10.UseVisualStyleBackColor = False
        Me.Command10.Visible = False
        '
        'Text52
        '
        Me.Text52.AcceptsReturn = True
        Me.Text52.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text52.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text52.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text52.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text52.Location = New System.Drawing.Point(465, 195)
        Me.Text52.MaxLength = 40
        Me.Text52.Name = "Text52"
        Me.Text52.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text52.Size = New System.Drawing.Size(74, 22)
        Me.Text52.TabIndex = 33
        Me.ToolTip1.SetToolTip(Me.Text52, "Enter Or Double  Click:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "List for selection of Godown ")
        Me.Text52.Visible = False
        '
        'Command9
        '
        Me.Command9.BackColor = System.Drawing.Color.Lime
        Me.Command9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command9.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command9.Font = New System.Drawing.Font("Webdings", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command9.Location = New System.Drawing.Point(273, 195)
        Me.Command9.Name = "Command9"
        Me.Command9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command9.Size = New System.Drawing.Size(23, 25)
        Me.Command9.TabIndex = 147
        Me.Command9.TabStop = False
        Me.Command9.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command9, "Create New Tax plan")
        Me.Command9.UseVisualStyleBackColor = False
        '
        'Text50
        '
        Me.Text50.AcceptsReturn = True
        Me.Text50.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text50.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text50.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text50.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text50.Location = New System.Drawing.Point(226, 195)
        Me.Text50.MaxLength = 40
        Me.Text50.Name = "Text50"
        Me.Text50.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text50.Size = New System.Drawing.Size(70, 22)
        Me.Text50.TabIndex = 30
        Me.ToolTip1.SetToolTip(Me.Text50, "Enter Or Double  Click:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "List for selection of taxplan.")
        '
        'Command7
        '
        Me.Command7.BackColor = System.Drawing.Color.Lime
        Me.Command7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command7.Font = New System.Drawing.Font("Webdings", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command7.Location = New System.Drawing.Point(280, 35)
        Me.Command7.Name = "Command7"
        Me.Command7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command7.Size = New System.Drawing.Size(22, 25)
        Me.Command7.TabIndex = 145
        Me.Command7.TabStop = False
        Me.Command7.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command7, "Create New Product")
        Me.Command7.UseVisualStyleBackColor = False
        '
        'Text44
        '
        Me.Text44.AcceptsReturn = True
        Me.Text44.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text44.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text44.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text44.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text44.Location = New System.Drawing.Point(113, 37)
        Me.Text44.MaxLength = 40
        Me.Text44.Name = "Text44"
        Me.Text44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text44.Size = New System.Drawing.Size(189, 22)
        Me.Text44.TabIndex = 16
        Me.ToolTip1.SetToolTip(Me.Text44, "1.Enter Or Double  Click" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "List for selection of produc" & _
        "t." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2. Press Ctrl+D To View Previous Credit Detail Of" & _
        " Selected Product.")
        '
        'Text43
        '
        Me.Text43.AcceptsReturn = True
        Me.Text43.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text43.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text43.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text43.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text43.Location = New System.Drawing.Point(9, 37)
        Me.Text43.MaxLength = 40
        Me.Text43.Name = "Text43"
        Me.Text43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text43.Size = New System.Drawing.Size(102, 22)
        Me.Text43.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.Text43, "Enter Or Double  Click" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "List for selection of Product S" & _
        "tatus")
        '
        'Text40
        '
        Me.Text40.AcceptsReturn = True
        Me.Text40.BackColor = System.Drawing.SystemColors.Window
        Me.Text40.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text40.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text40.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text40.Location = New System.Drawing.Point(331, 220)
        Me.Text40.MaxLength = 20
        Me.Text40.Name = "Text40"
        Me.Text40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text40.Size = New System.Drawing.Size(62, 22)
        Me.Text40.TabIndex = 35
        Me.ToolTip1.SetToolTip(Me.Text40, "Return Invoice No")
        '
        'Text39
        '
        Me.Text39.AcceptsReturn = True
        Me.Text39.BackColor = System.Drawing.SystemColors.Window
        Me.Text39.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text39.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text39.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text39.Location = New System.Drawing.Point(212, 220)
        Me.Text39.MaxLength = 10
        Me.Text39.Name = "Text39"
        Me.Text39.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text39.Size = New System.Drawing.Size(53, 22)
        Me.Text39.TabIndex = 39
        Me.Text39.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text39, "CTRL - D To Calculate The Sale Rate")
        '
        'Text38
        '
        Me.Text38.AcceptsReturn = True
        Me.Text38.BackColor = System.Drawing.SystemColors.Window
        Me.Text38.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text38.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text38.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text38.Location = New System.Drawing.Point(827, 272)
        Me.Text38.MaxLength = 12
        Me.Text38.Name = "Text38"
        Me.Text38.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text38.Size = New System.Drawing.Size(95, 22)
        Me.Text38.TabIndex = 46
        Me.Text38.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text38, "Other Adjustment / Frieght.")
        '
        'Text37
        '
        Me.Text37.AcceptsReturn = True
        Me.Text37.BackColor = System.Drawing.SystemColors.Window
        Me.Text37.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text37.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text37.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text37.Location = New System.Drawing.Point(741, 248)
        Me.Text37.MaxLength = 12
        Me.Text37.Name = "Text37"
        Me.Text37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text37.Size = New System.Drawing.Size(62, 22)
        Me.Text37.TabIndex = 43
        Me.Text37.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text37, "Cash Discount Given On.")
        '
        'Text36
        '
        Me.Text36.AcceptsReturn = True
        Me.Text36.BackColor = System.Drawing.SystemColors.Window
        Me.Text36.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text36.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text36.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text36.Location = New System.Drawing.Point(805, 248)
        Me.Text36.MaxLength = 12
        Me.Text36.Name = "Text36"
        Me.Text36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text36.Size = New System.Drawing.Size(33, 22)
        Me.Text36.TabIndex = 44
        Me.Text36.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text36, "Cash Discount %.")
        '
        'Text35
        '
        Me.Text35.AcceptsReturn = True
        Me.Text35.BackColor = System.Drawing.SystemColors.Window
        Me.Text35.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text35.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text35.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text35.Location = New System.Drawing.Point(863, 248)
        Me.Text35.MaxLength = 12
        Me.Text35.Name = "Text35"
        Me.Text35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text35.Size = New System.Drawing.Size(59, 22)
        Me.Text35.TabIndex = 45
        Me.Text35.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text35, "Cash Discount Amount.")
        '
        'Text26
        '
        Me.Text26.AcceptsReturn = True
        Me.Text26.BackColor = System.Drawing.SystemColors.Window
        Me.Text26.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text26.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text26.Location = New System.Drawing.Point(569, 37)
        Me.Text26.MaxLength = 10
        Me.Text26.Name = "Text26"
        Me.Text26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text26.Size = New System.Drawing.Size(45, 22)
        Me.Text26.TabIndex = 21
        Me.Text26.Text = "0"
        Me.Text26.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.Text26, "Enter Returning Free Quantity.(Numerical Only)")
        '
        'Text25
        '
        Me.Text25.AcceptsReturn = True
        Me.Text25.BackColor = System.Drawing.SystemColors.Window
        Me.Text25.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text25.ForeColor = System.Drawing.Color.Red
        Me.Text25.Location = New System.Drawing.Point(827, 296)
        Me.Text25.MaxLength = 12
        Me.Text25.Name = "Text25"
        Me.Text25.ReadOnly = True
        Me.Text25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text25.Size = New System.Drawing.Size(95, 22)
        Me.Text25.TabIndex = 47
        Me.Text25.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text25, "Rounded off Value.")
        '
        'Text24
        '
        Me.Text24.AcceptsReturn = True
        Me.Text24.BackColor = System.Drawing.SystemColors.Window
        Me.Text24.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text24.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text24.Location = New System.Drawing.Point(80, 195)
        Me.Text24.MaxLength = 10
        Me.Text24.Name = "Text24"
        Me.Text24.ReadOnly = True
        Me.Text24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text24.Size = New System.Drawing.Size(74, 22)
        Me.Text24.TabIndex = 28
        Me.ToolTip1.SetToolTip(Me.Text24, "Shows The Packing Of The Product.")
        '
        'Text23
        '
        Me.Text23.AcceptsReturn = True
        Me.Text23.BackColor = System.Drawing.SystemColors.Window
        Me.Text23.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text23.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text23.Location = New System.Drawing.Point(376, 196)
        Me.Text23.MaxLength = 12
        Me.Text23.Name = "Text23"
        Me.Text23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text23.Size = New System.Drawing.Size(87, 22)
        Me.Text23.TabIndex = 32
        Me.ToolTip1.SetToolTip(Me.Text23, "Batch To Print Is " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To Print On The Paper Not In The " & _
        "DataBase.")
        '
        'Text21
        '
        Me.Text21.AcceptsReturn = True
        Me.Text21.BackColor = System.Drawing.SystemColors.Window
        Me.Text21.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text21.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text21.Location = New System.Drawing.Point(454, 37)
        Me.Text21.MaxLength = 10
        Me.Text21.Name = "Text21"
        Me.Text21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text21.Size = New System.Drawing.Size(56, 22)
        Me.Text21.TabIndex = 19
        Me.Text21.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text21, "CTRL - D To Calculate The Sale Rate.")
        '
        'Text5
        '
        Me.Text5.AcceptsReturn = True
        Me.Text5.BackColor = System.Drawing.SystemColors.Window
        Me.Text5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text5.Location = New System.Drawing.Point(827, 176)
        Me.Text5.MaxLength = 12
        Me.Text5.Name = "Text5"
        Me.Text5.ReadOnly = True
        Me.Text5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text5.Size = New System.Drawing.Size(95, 22)
        Me.Text5.TabIndex = 40
        Me.Text5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text5, "Amount")
        '
        'Text16
        '
        Me.Text16.AcceptsReturn = True
        Me.Text16.BackColor = System.Drawing.SystemColors.Window
        Me.Text16.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text16.ForeColor = System.Drawing.Color.Red
        Me.Text16.Location = New System.Drawing.Point(827, 320)
        Me.Text16.MaxLength = 12
        Me.Text16.Name = "Text16"
        Me.Text16.ReadOnly = True
        Me.Text16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text16.Size = New System.Drawing.Size(95, 22)
        Me.Text16.TabIndex = 48
        Me.Text16.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text16, "Gross Credit Amount.")
        '
        'Text17
        '
        Me.Text17.AcceptsReturn = True
        Me.Text17.BackColor = System.Drawing.SystemColors.Window
        Me.Text17.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text17.Location = New System.Drawing.Point(827, 223)
        Me.Text17.MaxLength = 12
        Me.Text17.Name = "Text17"
        Me.Text17.ReadOnly = True
        Me.Text17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text17.Size = New System.Drawing.Size(95, 22)
        Me.Text17.TabIndex = 42
        Me.Text17.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text17, "Prod. Disc")
        '
        'Text18
        '
        Me.Text18.AcceptsReturn = True
        Me.Text18.BackColor = System.Drawing.SystemColors.Window
        Me.Text18.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text18.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text18.Location = New System.Drawing.Point(827, 200)
        Me.Text18.MaxLength = 12
        Me.Text18.Name = "Text18"
        Me.Text18.ReadOnly = True
        Me.Text18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text18.Size = New System.Drawing.Size(95, 22)
        Me.Text18.TabIndex = 41
        Me.Text18.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text18, "Prod. Tax")
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.Color.Lime
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(679, 193)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(37, 25)
        Me.Command1.TabIndex = 38
        Me.Command1.Text = "&OK"
        Me.ToolTip1.SetToolTip(Me.Command1, "Press Enter & Click & Alt+O " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To Add Record.")
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Text7
        '
        Me.Text7.AcceptsReturn = True
        Me.Text7.BackColor = System.Drawing.SystemColors.Window
        Me.Text7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text7.Enabled = False
        Me.Text7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text7.Location = New System.Drawing.Point(90, 220)
        Me.Text7.MaxLength = 0
        Me.Text7.Name = "Text7"
        Me.Text7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text7.Size = New System.Drawing.Size(47, 22)
        Me.Text7.TabIndex = 93
        Me.Text7.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Text7, "No. Of Quantity In Credit Note.")
        '
        'Text8
        '
        Me.Text8.AcceptsReturn = True
        Me.Text8.BackColor = System.Drawing.SystemColors.Window
        Me.Text8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text8.Location = New System.Drawing.Point(840, 37)
        Me.Text8.MaxLength = 12
        Me.Text8.Name = "Text8"
        Me.Text8.ReadOnly = True
        Me.Text8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text8.Size = New System.Drawing.Size(82, 22)
        Me.Text8.TabIndex = 26
        Me.Text8.TabStop = False
        Me.Text8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text8, "Total Amount of Product.")
        '
        'Text4
        '
        Me.Text4.AcceptsReturn = True
        Me.Text4.BackColor = System.Drawing.SystemColors.Window
        Me.Text4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text4.Location = New System.Drawing.Point(299, 196)
        Me.Text4.MaxLength = 12
        Me.Text4.Name = "Text4"
        Me.Text4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text4.Size = New System.Drawing.Size(75, 22)
        Me.Text4.TabIndex = 31
        Me.Text4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text4, "According To Tax Plan Amount Will Be Calculated.")
        '
        'Text13
        '
        Me.Text13.AcceptsReturn = True
        Me.Text13.BackColor = System.Drawing.SystemColors.Window
        Me.Text13.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text13.Location = New System.Drawing.Point(304, 37)
        Me.Text13.MaxLength = 20
        Me.Text13.Name = "Text13"
        Me.Text13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text13.Size = New System.Drawing.Size(75, 22)
        Me.Text13.TabIndex = 17
        Me.ToolTip1.SetToolTip(Me.Text13, resources.GetString("Text13.ToolTip"))
        '
        'Text14
        '
        Me.Text14.AcceptsReturn = True
        Me.Text14.BackColor = System.Drawing.SystemColors.Window
        Me.Text14.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text14.Location = New System.Drawing.Point(746, 37)
        Me.Text14.MaxLength = 10
        Me.Text14.Name = "Text14"
        Me.Text14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text14.Size = New System.Drawing.Size(46, 22)
        Me.Text14.TabIndex = 24
        Me.Text14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text14, "Enter Discount In %.(Numerical Only)")
        '
        'Text20
        '
        Me.Text20.AcceptsReturn = True
        Me.Text20.BackColor = System.Drawing.SystemColors.Window
        Me.Text20.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text20.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text20.Location = New System.Drawing.Point(156, 195)
        Me.Text20.MaxLength = 12
        Me.Text20.Name = "Text20"
        Me.Text20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text20.Size = New System.Drawing.Size(68, 22)
        Me.Text20.TabIndex = 29
        Me.Text20.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text20, "Shows The Discount Amount Of The Product.")
        '
        'Text3
        '
        Me.Text3.AcceptsReturn = True
        Me.Text3.BackColor = System.Drawing.SystemColors.Window
        Me.Text3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text3.Location = New System.Drawing.Point(512, 37)
        Me.Text3.MaxLength = 10
        Me.Text3.Name = "Text3"
        Me.Text3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text3.Size = New System.Drawing.Size(55, 22)
        Me.Text3.TabIndex = 20
        Me.Text3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.Text3, "Enter Returning Quantity.(Numerical Only)")
        '
        'Text9
        '
        Me.Text9.AcceptsReturn = True
        Me.Text9.BackColor = System.Drawing.SystemColors.Window
        Me.Text9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text9.Location = New System.Drawing.Point(9, 195)
        Me.Text9.MaxLength = 12
        Me.Text9.Name = "Text9"
        Me.Text9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text9.Size = New System.Drawing.Size(68, 22)
        Me.Text9.TabIndex = 27
        Me.Text9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text9, "Rate On Which Goods Has Been Sold In Invoice.")
        '
        'Text10
        '
        Me.Text10.AcceptsReturn = True
        Me.Text10.BackColor = System.Drawing.SystemColors.Window
        Me.Text10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text10.Location = New System.Drawing.Point(681, 37)
        Me.Text10.MaxLength = 12
        Me.Text10.Name = "Text10"
        Me.Text10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text10.Size = New System.Drawing.Size(63, 22)
        Me.Text10.TabIndex = 23
        Me.Text10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text10, "Rate On Which Goods Return In Credit Note.")
        '
        'Text11
        '
        Me.Text11.AcceptsReturn = True
        Me.Text11.BackColor = System.Drawing.SystemColors.Window
        Me.Text11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text11.Location = New System.Drawing.Point(616, 37)
        Me.Text11.MaxLength = 15
        Me.Text11.Name = "Text11"
        Me.Text11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text11.Size = New System.Drawing.Size(63, 22)
        Me.Text11.TabIndex = 22
        Me.ToolTip1.SetToolTip(Me.Text11, "Enter The Scheme In Following Format " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "i.e. (10+1 or 20+4)")
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Lime
        Me.Button1.CausesValidation = False
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button1.Location = New System.Drawing.Point(232, 5)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(69, 19)
        Me.Button1.TabIndex = 152
        Me.Button1.Text = "&Reject"
        Me.ToolTip1.SetToolTip(Me.Button1, "Press Alt+C or Alt+R for Reject " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "The Form Page.")
        Me.Button1.UseVisualStyleBackColor = False
        '
        'txtOrgRate
        '
        Me.txtOrgRate.AcceptsReturn = True
        Me.txtOrgRate.BackColor = System.Drawing.SystemColors.Window
        Me.txtOrgRate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOrgRate.Enabled = False
        Me.txtOrgRate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOrgRate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOrgRate.Location = New System.Drawing.Point(638, 220)
        Me.txtOrgRate.MaxLength = 10
        Me.txtOrgRate.Name = "txtOrgRate"
        Me.txtOrgRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOrgRate.Size = New System.Drawing.Size(69, 22)
        Me.txtOrgRate.TabIndex = 185
        Me.txtOrgRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtOrgRate, "CTRL - D To Calculate The Sale Rate")
        '
        'chkMakeJrnl
        '
        Me.chkMakeJrnl.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkMakeJrnl.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkMakeJrnl.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMakeJrnl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMakeJrnl.Location = New System.Drawing.Point(495, 539)
        Me.chkMakeJrnl.Name = "chkMakeJrnl"
        Me.chkMakeJrnl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMakeJrnl.Size = New System.Drawing.Size(126, 19)
        Me.chkMakeJrnl.TabIndex = 172
        Me.chkMakeJrnl.TabStop = False
        Me.chkMakeJrnl.Text = "Make Journa&L"
        Me.chkMakeJrnl.UseVisualStyleBackColor = False
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame6.Controls.Add(Me.lbldisQty)
        Me.Frame6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame6.Location = New System.Drawing.Point(367, 560)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(256, 27)
        Me.Frame6.TabIndex = 167
        '
        'lbldisQty
        '
        Me.lbldisQty.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldisQty.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbldisQty.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldisQty.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldisQty.Location = New System.Drawing.Point(3, 2)
        Me.lbldisQty.Name = "lbldisQty"
        Me.lbldisQty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbldisQty.Size = New System.Drawing.Size(250, 22)
        Me.lbldisQty.TabIndex = 168
        Me.lbldisQty.Visible = False
        '
        'frameAddedQty
        '
        Me.frameAddedQty.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.frameAddedQty.Controls.Add(Me.lblInvNo)
        Me.frameAddedQty.Controls.Add(Me.lblQtyInfo)
        Me.frameAddedQty.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameAddedQty.Location = New System.Drawing.Point(3, 536)
        Me.frameAddedQty.Name = "frameAddedQty"
        Me.frameAddedQty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameAddedQty.Size = New System.Drawing.Size(364, 53)
        Me.frameAddedQty.TabIndex = 158
        Me.frameAddedQty.TabStop = False
        Me.frameAddedQty.Text = "Credit Note Added Qty Information"
        Me.frameAddedQty.Visible = False
        '
        'lblInvNo
        '
        Me.lblInvNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblInvNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblInvNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInvNo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInvNo.Location = New System.Drawing.Point(7, 17)
        Me.lblInvNo.Name = "lblInvNo"
        Me.lblInvNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInvNo.Size = New System.Drawing.Size(353, 15)
        Me.lblInvNo.TabIndex = 160
        '
        'lblQtyInfo
        '
        Me.lblQtyInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblQtyInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblQtyInfo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQtyInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblQtyInfo.Location = New System.Drawing.Point(7, 34)
        Me.lblQtyInfo.Name = "lblQtyInfo"
        Me.lblQtyInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblQtyInfo.Size = New System.Drawing.Size(353, 17)
        Me.lblQtyInfo.TabIndex = 159
        '
        'DFrame2
        '
        Me.DFrame2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.DFrame2.Controls.Add(Me.DText2)
        Me.DFrame2.Controls.Add(Me.DGrid)
        Me.DFrame2.Location = New System.Drawing.Point(1225, 8)
        Me.DFrame2.Name = "DFrame2"
        Me.DFrame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DFrame2.Size = New System.Drawing.Size(393, 123)
        Me.DFrame2.TabIndex = 131
        Me.DFrame2.TabStop = False
        Me.DFrame2.Visible = False
        '
        'DText2
        '
        Me.DText2.AcceptsReturn = True
        Me.DText2.BackColor = System.Drawing.SystemColors.Window
        Me.DText2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DText2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DText2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DText2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DText2.Location = New System.Drawing.Point(149, 65)
        Me.DText2.MaxLength = 0
        Me.DText2.Name = "DText2"
        Me.DText2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DText2.Size = New System.Drawing.Size(94, 13)
        Me.DText2.TabIndex = 132
        Me.DText2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DGrid
        '
        Me.DGrid.DataSource = Nothing
        Me.DGrid.Location = New System.Drawing.Point(9, 18)
        Me.DGrid.Name = "DGrid"
        Me.DGrid.OcxState = CType(resources.GetObject("DGrid.OcxState"), System.Windows.Forms.AxHost.State)
        Me.DGrid.Size = New System.Drawing.Size(375, 92)
        Me.DGrid.TabIndex = 133
        '
        'DFrame4
        '
        Me.DFrame4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DFrame4.Controls.Add(Me.DGrid1)
        Me.DFrame4.Location = New System.Drawing.Point(7, 241)
        Me.DFrame4.Name = "DFrame4"
        Me.DFrame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DFrame4.Size = New System.Drawing.Size(386, 102)
        Me.DFrame4.TabIndex = 129
        Me.DFrame4.TabStop = False
        Me.DFrame4.Visible = False
        '
        'DGrid1
        '
        Me.DGrid1.CausesValidation = False
        Me.DGrid1.DataSource = Nothing
        Me.DGrid1.Location = New System.Drawing.Point(4, 11)
        Me.DGrid1.Name = "DGrid1"
        Me.DGrid1.OcxState = CType(resources.GetObject("DGrid1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.DGrid1.Size = New System.Drawing.Size(375, 87)
        Me.DGrid1.TabIndex = 130
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame5.Controls.Add(Me.pnlCreditHead)
        Me.Frame5.Controls.Add(Me._Command22_1)
        Me.Frame5.Controls.Add(Me.cmdAddlInfo)
        Me.Frame5.Controls.Add(Me.Command12)
        Me.Frame5.Controls.Add(Me.Text56)
        Me.Frame5.Controls.Add(Me.Text55)
        Me.Frame5.Controls.Add(Me.Text78)
        Me.Frame5.Location = New System.Drawing.Point(3, -3)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(930, 39)
        Me.Frame5.TabIndex = 0
        Me.Frame5.TabStop = False
        '
        'pnlCreditHead
        '
        Me.pnlCreditHead.Controls.Add(Me.Label39)
        Me.pnlCreditHead.Controls.Add(Me.Label2)
        Me.pnlCreditHead.Controls.Add(Me.Label11)
        Me.pnlCreditHead.Controls.Add(Me.Text6)
        Me.pnlCreditHead.Controls.Add(Me.Text33)
        Me.pnlCreditHead.Controls.Add(Me.Text1)
        Me.pnlCreditHead.Location = New System.Drawing.Point(102, 11)
        Me.pnlCreditHead.Name = "pnlCreditHead"
        Me.pnlCreditHead.Size = New System.Drawing.Size(453, 26)
        Me.pnlCreditHead.TabIndex = 155
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label39.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label39.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label39.Location = New System.Drawing.Point(334, 3)
        Me.Label39.Name = "Label39"
        Me.Label39.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label39.Size = New System.Drawing.Size(40, 21)
        Me.Label39.TabIndex = 122
        Me.Label39.Text = "No"
        Me.Label39.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(183, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(42, 21)
        Me.Label2.TabIndex = 112
        Me.Label2.Text = "Date"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(1, 2)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(85, 20)
        Me.Label11.TabIndex = 113
        Me.Label11.Text = "Credit Note No"
        '
        'Text56
        '
        Me.Text56.AcceptsReturn = True
        Me.Text56.BackColor = System.Drawing.SystemColors.Window
        Me.Text56.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text56.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text56.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text56.Location = New System.Drawing.Point(103, 0)
        Me.Text56.MaxLength = 0
        Me.Text56.Name = "Text56"
        Me.Text56.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text56.Size = New System.Drawing.Size(19, 20)
        Me.Text56.TabIndex = 153
        Me.Text56.Text = " "
        Me.Text56.Visible = False
        '
        'Text78
        '
        Me.Text78.AcceptsReturn = True
        Me.Text78.BackColor = System.Drawing.SystemColors.Window
        Me.Text78.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text78.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text78.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text78.Location = New System.Drawing.Point(317, 0)
        Me.Text78.MaxLength = 0
        Me.Text78.Name = "Text78"
        Me.Text78.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text78.Size = New System.Drawing.Size(19, 20)
        Me.Text78.TabIndex = 134
        Me.Text78.TabStop = False
        Me.Text78.Text = " "
        Me.Text78.Visible = False
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.Frame4.CausesValidation = False
        Me.Frame4.Controls.Add(Me.Command3)
        Me.Frame4.Controls.Add(Me.Button1)
        Me.Frame4.Controls.Add(Me.Command11)
        Me.Frame4.Controls.Add(Me.Command5)
        Me.Frame4.Controls.Add(Me.Command2)
        Me.Frame4.Controls.Add(Me.Command4)
        Me.Frame4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame4.Location = New System.Drawing.Point(623, 539)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(309, 58)
        Me.Frame4.TabIndex = 103
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame3.CausesValidation = False
        Me.Frame3.Controls.Add(Me.Label52)
        Me.Frame3.Controls.Add(Me.txtOrgRate)
        Me.Frame3.Controls.Add(Me.Label35)
        Me.Frame3.Controls.Add(Me._txtCommon_6)
        Me.Frame3.Controls.Add(Me.Frame15)
        Me.Frame3.Controls.Add(Me.Command13)
        Me.Frame3.Controls.Add(Me.Text57)
        Me.Frame3.Controls.Add(Me.DFrame4)
        Me.Frame3.Controls.Add(Me.txtSalesPer)
        Me.Frame3.Controls.Add(Me.txtRpl)
        Me.Frame3.Controls.Add(Me.Text54)
        Me.Frame3.Controls.Add(Me.Command10)
        Me.Frame3.Controls.Add(Me.Text53)
        Me.Frame3.Controls.Add(Me.Text52)
        Me.Frame3.Controls.Add(Me.Command9)
        Me.Frame3.Controls.Add(Me.Text51)
        Me.Frame3.Controls.Add(Me.Text50)
        Me.Frame3.Controls.Add(Me.Command7)
        Me.Frame3.Controls.Add(Me.Text45)
        Me.Frame3.Controls.Add(Me.Text44)
        Me.Frame3.Controls.Add(Me.Text43)
        Me.Frame3.Controls.Add(Me.Text40)
        Me.Frame3.Controls.Add(Me.List23)
        Me.Frame3.Controls.Add(Me.List22)
        Me.Frame3.Controls.Add(Me.List21)
        Me.Frame3.Controls.Add(Me.Text39)
        Me.Frame3.Controls.Add(Me.List18)
        Me.Frame3.Controls.Add(Me.Text38)
        Me.Frame3.Controls.Add(Me.Text37)
        Me.Frame3.Controls.Add(Me.Text36)
        Me.Frame3.Controls.Add(Me.Text35)
        Me.Frame3.Controls.Add(Me.Text12)
        Me.Frame3.Controls.Add(Me.Text26)
        Me.Frame3.Controls.Add(Me.Text25)
        Me.Frame3.Controls.Add(Me.Text24)
        Me.Frame3.Controls.Add(Me.Text23)
        Me.Frame3.Controls.Add(Me.List15)
        Me.Frame3.Controls.Add(Me.Text21)
        Me.Frame3.Controls.Add(Me.Text5)
        Me.Frame3.Controls.Add(Me.Text16)
        Me.Frame3.Controls.Add(Me.Text17)
        Me.Frame3.Controls.Add(Me.Text18)
        Me.Frame3.Controls.Add(Me.Command1)
        Me.Frame3.Controls.Add(Me.Text7)
        Me.Frame3.Controls.Add(Me.List4)
        Me.Frame3.Controls.Add(Me.Text8)
        Me.Frame3.Controls.Add(Me.List3)
        Me.Frame3.Controls.Add(Me.Text4)
        Me.Frame3.Controls.Add(Me.List13)
        Me.Frame3.Controls.Add(Me.Text13)
        Me.Frame3.Controls.Add(Me.Text14)
        Me.Frame3.Controls.Add(Me.Text20)
        Me.Frame3.Controls.Add(Me.Text3)
        Me.Frame3.Controls.Add(Me.Text9)
        Me.Frame3.Controls.Add(Me.List7)
        Me.Frame3.Controls.Add(Me.Text10)
        Me.Frame3.Controls.Add(Me.Text11)
        Me.Frame3.Controls.Add(Me.List16)
        Me.Frame3.Controls.Add(Me.MaskEdBox1)
        Me.Frame3.Controls.Add(Me.Sk_AdjustGrid)
        Me.Frame3.Controls.Add(Me.Grid1)
        Me.Frame3.Controls.Add(Me.MSHFlexGrid1)
        Me.Frame3.Controls.Add(Me.ListGrid3)
        Me.Frame3.Controls.Add(Me.List5)
        Me.Frame3.Controls.Add(Me.List1)
        Me.Frame3.Controls.Add(Me.List11)
        Me.Frame3.Controls.Add(Me.List10)
        Me.Frame3.Controls.Add(Me.List12)
        Me.Frame3.Controls.Add(Me.List2)
        Me.Frame3.Controls.Add(Me.List17)
        Me.Frame3.Controls.Add(Me.List9)
        Me.Frame3.Controls.Add(Me.List8)
        Me.Frame3.Controls.Add(Me.List6)
        Me.Frame3.Controls.Add(Me.List14)
        Me.Frame3.Controls.Add(Me.lblQtyDesc)
        Me.Frame3.Controls.Add(Me.Label50)
        Me.Frame3.Controls.Add(Me.Label48)
        Me.Frame3.Controls.Add(Me.LabelAdj1)
        Me.Frame3.Controls.Add(Me.Label47)
        Me.Frame3.Controls.Add(Me.Label46)
        Me.Frame3.Controls.Add(Me.Label45)
        Me.Frame3.Controls.Add(Me.Label44)
        Me.Frame3.Controls.Add(Me.Label43)
        Me.Frame3.Controls.Add(Me.Label42)
        Me.Frame3.Controls.Add(Me.Label41)
        Me.Frame3.Controls.Add(Me.Label33)
        Me.Frame3.Controls.Add(Me.Label32)
        Me.Frame3.Controls.Add(Me.Label30)
        Me.Frame3.Controls.Add(Me.Label29)
        Me.Frame3.Controls.Add(Me.Label27)
        Me.Frame3.Controls.Add(Me.Label8)
        Me.Frame3.Controls.Add(Me.Label21)
        Me.Frame3.Controls.Add(Me.Label22)
        Me.Frame3.Controls.Add(Me.Label23)
        Me.Frame3.Controls.Add(Me.Label13)
        Me.Frame3.Controls.Add(Me.Label7)
        Me.Frame3.Controls.Add(Me.Label14)
        Me.Frame3.Controls.Add(Me.Label6)
        Me.Frame3.Controls.Add(Me.Label18)
        Me.Frame3.Controls.Add(Me.Label19)
        Me.Frame3.Controls.Add(Me.Label15)
        Me.Frame3.Controls.Add(Me.Label20)
        Me.Frame3.Controls.Add(Me.Label5)
        Me.Frame3.Controls.Add(Me.Label10)
        Me.Frame3.Controls.Add(Me.Label16)
        Me.Frame3.Controls.Add(Me.Label17)
        Me.Frame3.Controls.Add(Me.Label4)
        Me.Frame3.Controls.Add(Me.Label12)
        Me.Frame3.Location = New System.Drawing.Point(3, 187)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(930, 349)
        Me.Frame3.TabIndex = 69
        Me.Frame3.TabStop = False
        '
        'Label52
        '
        Me.Label52.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label52.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label52.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label52.Location = New System.Drawing.Point(568, 221)
        Me.Label52.Name = "Label52"
        Me.Label52.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label52.Size = New System.Drawing.Size(67, 22)
        Me.Label52.TabIndex = 186
        Me.Label52.Text = "Org.Rate"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label35.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label35.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label35.Location = New System.Drawing.Point(7, -2)
        Me.Label35.Name = "Label35"
        Me.Label35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label35.Size = New System.Drawing.Size(156, 16)
        Me.Label35.TabIndex = 173
        Me.Label35.Text = "Product Information"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Frame15
        '
        Me.Frame15.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame15.Controls.Add(Me.txtPrdDisc)
        Me.Frame15.Location = New System.Drawing.Point(420, 242)
        Me.Frame15.Name = "Frame15"
        Me.Frame15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame15.Size = New System.Drawing.Size(234, 95)
        Me.Frame15.TabIndex = 173
        Me.Frame15.TabStop = False
        Me.Frame15.Text = "Product Description"
        Me.Frame15.Visible = False
        '
        'txtPrdDisc
        '
        Me.txtPrdDisc.AcceptsReturn = True
        Me.txtPrdDisc.BackColor = System.Drawing.SystemColors.Window
        Me.txtPrdDisc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPrdDisc.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrdDisc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPrdDisc.Location = New System.Drawing.Point(3, 15)
        Me.txtPrdDisc.MaxLength = 255
        Me.txtPrdDisc.Multiline = True
        Me.txtPrdDisc.Name = "txtPrdDisc"
        Me.txtPrdDisc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPrdDisc.Size = New System.Drawing.Size(226, 75)
        Me.txtPrdDisc.TabIndex = 174
        '
        'Text57
        '
        Me.Text57.AcceptsReturn = True
        Me.Text57.BackColor = System.Drawing.SystemColors.Window
        Me.Text57.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text57.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text57.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text57.Location = New System.Drawing.Point(639, 193)
        Me.Text57.MaxLength = 0
        Me.Text57.Name = "Text57"
        Me.Text57.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text57.Size = New System.Drawing.Size(38, 20)
        Me.Text57.TabIndex = 164
        Me.Text57.Text = " "
        Me.Text57.Visible = False
        '
        'Text54
        '
        Me.Text54.AcceptsReturn = True
        Me.Text54.BackColor = System.Drawing.SystemColors.Window
        Me.Text54.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text54.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text54.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text54.Location = New System.Drawing.Point(532, 338)
        Me.Text54.MaxLength = 0
        Me.Text54.Name = "Text54"
        Me.Text54.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text54.Size = New System.Drawing.Size(28, 20)
        Me.Text54.TabIndex = 150
        Me.Text54.Visible = False
        '
        'Text53
        '
        Me.Text53.AcceptsReturn = True
        Me.Text53.BackColor = System.Drawing.SystemColors.Window
        Me.Text53.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text53.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text53.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text53.Location = New System.Drawing.Point(495, 166)
        Me.Text53.MaxLength = 0
        Me.Text53.Name = "Text53"
        Me.Text53.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text53.Size = New System.Drawing.Size(19, 20)
        Me.Text53.TabIndex = 148
        Me.Text53.Text = " "
        Me.Text53.Visible = False
        '
        'Text51
        '
        Me.Text51.AcceptsReturn = True
        Me.Text51.BackColor = System.Drawing.SystemColors.Window
        Me.Text51.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text51.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text51.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text51.Location = New System.Drawing.Point(259, 171)
        Me.Text51.MaxLength = 0
        Me.Text51.Name = "Text51"
        Me.Text51.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text51.Size = New System.Drawing.Size(19, 20)
        Me.Text51.TabIndex = 146
        Me.Text51.Text = " "
        Me.Text51.Visible = False
        '
        'Text45
        '
        Me.Text45.AcceptsReturn = True
        Me.Text45.BackColor = System.Drawing.SystemColors.Window
        Me.Text45.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text45.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text45.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text45.Location = New System.Drawing.Point(231, 18)
        Me.Text45.MaxLength = 0
        Me.Text45.Name = "Text45"
        Me.Text45.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text45.Size = New System.Drawing.Size(49, 20)
        Me.Text45.TabIndex = 144
        Me.Text45.TabStop = False
        Me.Text45.Text = " "
        Me.Text45.Visible = False
        '
        'List23
        '
        Me.List23.BackColor = System.Drawing.SystemColors.Window
        Me.List23.Cursor = System.Windows.Forms.Cursors.Default
        Me.List23.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List23.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List23.ItemHeight = 14
        Me.List23.Location = New System.Drawing.Point(560, 357)
        Me.List23.Name = "List23"
        Me.List23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List23.Size = New System.Drawing.Size(66, 18)
        Me.List23.TabIndex = 139
        Me.List23.TabStop = False
        Me.List23.Visible = False
        '
        'List22
        '
        Me.List22.BackColor = System.Drawing.SystemColors.Window
        Me.List22.Cursor = System.Windows.Forms.Cursors.Default
        Me.List22.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List22.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List22.ItemHeight = 14
        Me.List22.Location = New System.Drawing.Point(775, 357)
        Me.List22.Name = "List22"
        Me.List22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List22.Size = New System.Drawing.Size(66, 18)
        Me.List22.TabIndex = 138
        Me.List22.TabStop = False
        Me.List22.Visible = False
        '
        'List21
        '
        Me.List21.BackColor = System.Drawing.SystemColors.Window
        Me.List21.Cursor = System.Windows.Forms.Cursors.Default
        Me.List21.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List21.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List21.ItemHeight = 14
        Me.List21.Location = New System.Drawing.Point(280, 366)
        Me.List21.Name = "List21"
        Me.List21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List21.Size = New System.Drawing.Size(56, 18)
        Me.List21.TabIndex = 136
        Me.List21.TabStop = False
        Me.List21.Visible = False
        '
        'List18
        '
        Me.List18.BackColor = System.Drawing.SystemColors.Window
        Me.List18.Cursor = System.Windows.Forms.Cursors.Default
        Me.List18.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List18.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List18.ItemHeight = 14
        Me.List18.Location = New System.Drawing.Point(467, 366)
        Me.List18.Name = "List18"
        Me.List18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List18.Size = New System.Drawing.Size(66, 88)
        Me.List18.TabIndex = 127
        Me.List18.TabStop = False
        Me.List18.Visible = False
        '
        'List15
        '
        Me.List15.BackColor = System.Drawing.SystemColors.Window
        Me.List15.Cursor = System.Windows.Forms.Cursors.Default
        Me.List15.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List15.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List15.ItemHeight = 14
        Me.List15.Location = New System.Drawing.Point(392, 366)
        Me.List15.Name = "List15"
        Me.List15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List15.Size = New System.Drawing.Size(84, 88)
        Me.List15.TabIndex = 114
        Me.List15.TabStop = False
        Me.List15.Visible = False
        '
        'List4
        '
        Me.List4.BackColor = System.Drawing.SystemColors.Window
        Me.List4.Cursor = System.Windows.Forms.Cursors.Default
        Me.List4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List4.ItemHeight = 14
        Me.List4.Location = New System.Drawing.Point(215, 366)
        Me.List4.Name = "List4"
        Me.List4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List4.Size = New System.Drawing.Size(66, 88)
        Me.List4.TabIndex = 92
        Me.List4.TabStop = False
        Me.List4.Visible = False
        '
        'List3
        '
        Me.List3.BackColor = System.Drawing.SystemColors.Window
        Me.List3.Cursor = System.Windows.Forms.Cursors.Default
        Me.List3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List3.ItemHeight = 14
        Me.List3.Location = New System.Drawing.Point(280, 366)
        Me.List3.Name = "List3"
        Me.List3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List3.Size = New System.Drawing.Size(75, 88)
        Me.List3.TabIndex = 90
        Me.List3.TabStop = False
        Me.List3.Visible = False
        '
        'List13
        '
        Me.List13.BackColor = System.Drawing.SystemColors.Window
        Me.List13.Cursor = System.Windows.Forms.Cursors.Default
        Me.List13.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List13.ItemHeight = 14
        Me.List13.Location = New System.Drawing.Point(168, 366)
        Me.List13.Name = "List13"
        Me.List13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List13.Size = New System.Drawing.Size(56, 88)
        Me.List13.TabIndex = 84
        Me.List13.TabStop = False
        Me.List13.Visible = False
        '
        'List7
        '
        Me.List7.BackColor = System.Drawing.SystemColors.Window
        Me.List7.Cursor = System.Windows.Forms.Cursors.Default
        Me.List7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List7.ItemHeight = 14
        Me.List7.Location = New System.Drawing.Point(47, 366)
        Me.List7.Name = "List7"
        Me.List7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List7.Size = New System.Drawing.Size(66, 88)
        Me.List7.TabIndex = 76
        Me.List7.TabStop = False
        Me.List7.Visible = False
        '
        'List16
        '
        Me.List16.BackColor = System.Drawing.SystemColors.Window
        Me.List16.Cursor = System.Windows.Forms.Cursors.Default
        Me.List16.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List16.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List16.ItemHeight = 14
        Me.List16.Location = New System.Drawing.Point(112, 366)
        Me.List16.Name = "List16"
        Me.List16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List16.Size = New System.Drawing.Size(66, 88)
        Me.List16.TabIndex = 116
        Me.List16.TabStop = False
        Me.List16.Visible = False
        '
        'Sk_AdjustGrid
        '
        Me.Sk_AdjustGrid.DataSource = Nothing
        Me.Sk_AdjustGrid.Location = New System.Drawing.Point(9, 247)
        Me.Sk_AdjustGrid.Name = "Sk_AdjustGrid"
        Me.Sk_AdjustGrid.OcxState = CType(resources.GetObject("Sk_AdjustGrid.OcxState"), System.Windows.Forms.AxHost.State)
        Me.Sk_AdjustGrid.Size = New System.Drawing.Size(532, 99)
        Me.Sk_AdjustGrid.TabIndex = 156
        Me.Sk_AdjustGrid.Visible = False
        '
        'Grid1
        '
        Me.Grid1.CausesValidation = False
        Me.Grid1.DataSource = Nothing
        Me.Grid1.Location = New System.Drawing.Point(8, 65)
        Me.Grid1.Name = "Grid1"
        Me.Grid1.OcxState = CType(resources.GetObject("Grid1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.Grid1.Size = New System.Drawing.Size(914, 106)
        Me.Grid1.TabIndex = 102
        Me.Grid1.Visible = False
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.CausesValidation = False
        Me.MSHFlexGrid1.DataSource = Nothing
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(9, 67)
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.OcxState = CType(resources.GetObject("MSHFlexGrid1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(913, 106)
        Me.MSHFlexGrid1.TabIndex = 121
        Me.MSHFlexGrid1.Visible = False
        '
        'ListGrid3
        '
        Me.ListGrid3.CausesValidation = False
        Me.ListGrid3.DataSource = Nothing
        Me.ListGrid3.Location = New System.Drawing.Point(10, 64)
        Me.ListGrid3.Name = "ListGrid3"
        Me.ListGrid3.OcxState = CType(resources.GetObject("ListGrid3.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ListGrid3.Size = New System.Drawing.Size(912, 108)
        Me.ListGrid3.TabIndex = 149
        '
        'List5
        '
        Me.List5.BackColor = System.Drawing.SystemColors.Window
        Me.List5.Cursor = System.Windows.Forms.Cursors.Default
        Me.List5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List5.ItemHeight = 14
        Me.List5.Location = New System.Drawing.Point(65, 67)
        Me.List5.Name = "List5"
        Me.List5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List5.Size = New System.Drawing.Size(98, 88)
        Me.List5.TabIndex = 70
        Me.List5.TabStop = False
        Me.List5.Visible = False
        '
        'List1
        '
        Me.List1.BackColor = System.Drawing.SystemColors.Window
        Me.List1.Cursor = System.Windows.Forms.Cursors.Default
        Me.List1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List1.ItemHeight = 14
        Me.List1.Location = New System.Drawing.Point(117, 65)
        Me.List1.Name = "List1"
        Me.List1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List1.Size = New System.Drawing.Size(182, 88)
        Me.List1.TabIndex = 71
        Me.List1.TabStop = False
        Me.List1.Visible = False
        '
        'List11
        '
        Me.List11.BackColor = System.Drawing.SystemColors.Window
        Me.List11.Cursor = System.Windows.Forms.Cursors.Default
        Me.List11.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List11.ItemHeight = 14
        Me.List11.Location = New System.Drawing.Point(308, 64)
        Me.List11.Name = "List11"
        Me.List11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List11.Size = New System.Drawing.Size(75, 88)
        Me.List11.TabIndex = 82
        Me.List11.TabStop = False
        Me.List11.Visible = False
        '
        'List10
        '
        Me.List10.BackColor = System.Drawing.SystemColors.Window
        Me.List10.Cursor = System.Windows.Forms.Cursors.Default
        Me.List10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List10.IntegralHeight = False
        Me.List10.ItemHeight = 14
        Me.List10.Location = New System.Drawing.Point(392, 64)
        Me.List10.Name = "List10"
        Me.List10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List10.Size = New System.Drawing.Size(75, 106)
        Me.List10.TabIndex = 83
        Me.List10.TabStop = False
        Me.List10.Visible = False
        '
        'List12
        '
        Me.List12.BackColor = System.Drawing.SystemColors.Window
        Me.List12.Cursor = System.Windows.Forms.Cursors.Default
        Me.List12.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List12.ItemHeight = 14
        Me.List12.Location = New System.Drawing.Point(476, 64)
        Me.List12.Name = "List12"
        Me.List12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List12.Size = New System.Drawing.Size(56, 88)
        Me.List12.TabIndex = 108
        Me.List12.TabStop = False
        Me.List12.Visible = False
        '
        'List2
        '
        Me.List2.BackColor = System.Drawing.SystemColors.Window
        Me.List2.Cursor = System.Windows.Forms.Cursors.Default
        Me.List2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List2.ItemHeight = 14
        Me.List2.Location = New System.Drawing.Point(541, 64)
        Me.List2.Name = "List2"
        Me.List2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List2.Size = New System.Drawing.Size(56, 88)
        Me.List2.TabIndex = 77
        Me.List2.TabStop = False
        Me.List2.Visible = False
        '
        'List17
        '
        Me.List17.BackColor = System.Drawing.SystemColors.Window
        Me.List17.Cursor = System.Windows.Forms.Cursors.Default
        Me.List17.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List17.ItemHeight = 14
        Me.List17.Location = New System.Drawing.Point(607, 64)
        Me.List17.Name = "List17"
        Me.List17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List17.Size = New System.Drawing.Size(47, 88)
        Me.List17.TabIndex = 119
        Me.List17.TabStop = False
        Me.List17.Visible = False
        '
        'List9
        '
        Me.List9.BackColor = System.Drawing.SystemColors.Window
        Me.List9.Cursor = System.Windows.Forms.Cursors.Default
        Me.List9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List9.ItemHeight = 14
        Me.List9.Location = New System.Drawing.Point(663, 64)
        Me.List9.Name = "List9"
        Me.List9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List9.Size = New System.Drawing.Size(66, 88)
        Me.List9.TabIndex = 74
        Me.List9.TabStop = False
        Me.List9.Visible = False
        '
        'List8
        '
        Me.List8.BackColor = System.Drawing.SystemColors.Window
        Me.List8.Cursor = System.Windows.Forms.Cursors.Default
        Me.List8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List8.ItemHeight = 14
        Me.List8.Location = New System.Drawing.Point(737, 64)
        Me.List8.Name = "List8"
        Me.List8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List8.Size = New System.Drawing.Size(56, 88)
        Me.List8.TabIndex = 75
        Me.List8.TabStop = False
        Me.List8.Visible = False
        '
        'List6
        '
        Me.List6.BackColor = System.Drawing.SystemColors.Window
        Me.List6.Cursor = System.Windows.Forms.Cursors.Default
        Me.List6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List6.ItemHeight = 14
        Me.List6.Location = New System.Drawing.Point(812, 64)
        Me.List6.Name = "List6"
        Me.List6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List6.Size = New System.Drawing.Size(66, 88)
        Me.List6.TabIndex = 91
        Me.List6.TabStop = False
        Me.List6.Visible = False
        '
        'List14
        '
        Me.List14.BackColor = System.Drawing.SystemColors.Window
        Me.List14.Cursor = System.Windows.Forms.Cursors.Default
        Me.List14.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List14.ItemHeight = 14
        Me.List14.Location = New System.Drawing.Point(803, 64)
        Me.List14.Name = "List14"
        Me.List14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List14.Size = New System.Drawing.Size(38, 88)
        Me.List14.TabIndex = 85
        Me.List14.TabStop = False
        Me.List14.Visible = False
        '
        'lblQtyDesc
        '
        Me.lblQtyDesc.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblQtyDesc.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblQtyDesc.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQtyDesc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblQtyDesc.Location = New System.Drawing.Point(485, 320)
        Me.lblQtyDesc.Name = "lblQtyDesc"
        Me.lblQtyDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblQtyDesc.Size = New System.Drawing.Size(231, 25)
        Me.lblQtyDesc.TabIndex = 171
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label50.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label50.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label50.Location = New System.Drawing.Point(541, 174)
        Me.Label50.Name = "Label50"
        Me.Label50.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label50.Size = New System.Drawing.Size(127, 19)
        Me.Label50.TabIndex = 163
        Me.Label50.Text = "Sales Person"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label50.UseMnemonic = False
        '
        'Label48
        '
        Me.Label48.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label48.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label48.Location = New System.Drawing.Point(794, 16)
        Me.Label48.Name = "Label48"
        Me.Label48.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label48.Size = New System.Drawing.Size(44, 19)
        Me.Label48.TabIndex = 157
        Me.Label48.Text = "Rpl"
        '
        'LabelAdj1
        '
        Me.LabelAdj1.BackColor = System.Drawing.SystemColors.Control
        Me.LabelAdj1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelAdj1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAdj1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelAdj1.Location = New System.Drawing.Point(401, 357)
        Me.LabelAdj1.Name = "LabelAdj1"
        Me.LabelAdj1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelAdj1.Size = New System.Drawing.Size(104, 29)
        Me.LabelAdj1.TabIndex = 155
        Me.LabelAdj1.Visible = False
        '
        'Label47
        '
        Me.Label47.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label47.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label47.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label47.Location = New System.Drawing.Point(267, 222)
        Me.Label47.Name = "Label47"
        Me.Label47.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label47.Size = New System.Drawing.Size(62, 22)
        Me.Label47.TabIndex = 141
        Me.Label47.Text = "RInv. No"
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label46.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label46.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label46.Location = New System.Drawing.Point(394, 221)
        Me.Label46.Name = "Label46"
        Me.Label46.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label46.Size = New System.Drawing.Size(78, 22)
        Me.Label46.TabIndex = 140
        Me.Label46.Text = "RInv. Date"
        '
        'Label45
        '
        Me.Label45.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label45.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label45.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label45.Location = New System.Drawing.Point(140, 221)
        Me.Label45.Name = "Label45"
        Me.Label45.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label45.Size = New System.Drawing.Size(70, 22)
        Me.Label45.TabIndex = 137
        Me.Label45.Text = "Org. Mrp"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label44
        '
        Me.Label44.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label44.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label44.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label44.Location = New System.Drawing.Point(465, 174)
        Me.Label44.Name = "Label44"
        Me.Label44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label44.Size = New System.Drawing.Size(72, 19)
        Me.Label44.TabIndex = 128
        Me.Label44.Text = "Godown"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label44.Visible = False
        '
        'Label43
        '
        Me.Label43.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label43.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label43.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label43.Location = New System.Drawing.Point(720, 274)
        Me.Label43.Name = "Label43"
        Me.Label43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label43.Size = New System.Drawing.Size(104, 21)
        Me.Label43.TabIndex = 126
        Me.Label43.Text = "Other Adj"
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label42.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label42.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label42.Location = New System.Drawing.Point(840, 250)
        Me.Label42.Name = "Label42"
        Me.Label42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label42.Size = New System.Drawing.Size(22, 19)
        Me.Label42.TabIndex = 125
        Me.Label42.Text = "%"
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label41.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label41.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label41.Location = New System.Drawing.Point(658, 250)
        Me.Label41.Name = "Label41"
        Me.Label41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label41.Size = New System.Drawing.Size(80, 20)
        Me.Label41.TabIndex = 124
        Me.Label41.Text = "Cash Disc"
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label33.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label33.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label33.Location = New System.Drawing.Point(569, 16)
        Me.Label33.Name = "Label33"
        Me.Label33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label33.Size = New System.Drawing.Size(45, 19)
        Me.Label33.TabIndex = 120
        Me.Label33.Text = "Free"
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label32.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label32.Location = New System.Drawing.Point(720, 298)
        Me.Label32.Name = "Label32"
        Me.Label32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label32.Size = New System.Drawing.Size(104, 21)
        Me.Label32.TabIndex = 118
        Me.Label32.Text = "Rounded Off"
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label30.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label30.Location = New System.Drawing.Point(80, 174)
        Me.Label30.Name = "Label30"
        Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label30.Size = New System.Drawing.Size(75, 19)
        Me.Label30.TabIndex = 117
        Me.Label30.Text = "Case Qty"
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.Location = New System.Drawing.Point(376, 174)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label29.Size = New System.Drawing.Size(87, 19)
        Me.Label29.TabIndex = 115
        Me.Label29.Text = "Batch Print"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(455, 16)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(55, 19)
        Me.Label27.TabIndex = 109
        Me.Label27.Text = "Mrp"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(719, 177)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(104, 22)
        Me.Label8.TabIndex = 101
        Me.Label8.Text = " Amt"
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(719, 321)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(104, 22)
        Me.Label21.TabIndex = 100
        Me.Label21.Text = "Credit Amt"
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(719, 225)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(104, 21)
        Me.Label22.TabIndex = 99
        Me.Label22.Text = "Prod. Disc"
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(719, 202)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(104, 20)
        Me.Label23.TabIndex = 98
        Me.Label23.Text = "Prod. Tax"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(9, 221)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(79, 23)
        Me.Label13.TabIndex = 97
        Me.Label13.Text = "No. Of Items"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(227, 174)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(69, 19)
        Me.Label7.TabIndex = 96
        Me.Label7.Text = "Tax Plan"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(841, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(81, 19)
        Me.Label14.TabIndex = 95
        Me.Label14.Text = "Amt"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(299, 174)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(76, 19)
        Me.Label6.TabIndex = 94
        Me.Label6.Text = "Tax Amt"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(381, 16)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(72, 19)
        Me.Label18.TabIndex = 89
        Me.Label18.Text = "Exp. Date"
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(304, 16)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(74, 19)
        Me.Label19.TabIndex = 88
        Me.Label19.Text = "Batch No"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(746, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(46, 19)
        Me.Label15.TabIndex = 87
        Me.Label15.Text = "Dis %"
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(157, 174)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(68, 19)
        Me.Label20.TabIndex = 86
        Me.Label20.Text = "Dis. Amt"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(512, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(55, 19)
        Me.Label5.TabIndex = 81
        Me.Label5.Text = "Qty"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(9, 174)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(69, 19)
        Me.Label10.TabIndex = 80
        Me.Label10.Text = "Inv. Rate"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(681, 16)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(62, 19)
        Me.Label16.TabIndex = 79
        Me.Label16.Text = "Cur. Rate"
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(616, 16)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(63, 19)
        Me.Label17.TabIndex = 78
        Me.Label17.Text = "Scheme"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(114, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(187, 19)
        Me.Label4.TabIndex = 73
        Me.Label4.Text = "Description"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(9, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(103, 19)
        Me.Label12.TabIndex = 72
        Me.Label12.Text = "Product Status"
        '
        'lblRemainigQty
        '
        Me.lblRemainigQty.BackColor = System.Drawing.SystemColors.Control
        Me.lblRemainigQty.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRemainigQty.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRemainigQty.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRemainigQty.Location = New System.Drawing.Point(140, 645)
        Me.lblRemainigQty.Name = "lblRemainigQty"
        Me.lblRemainigQty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRemainigQty.Size = New System.Drawing.Size(141, 29)
        Me.lblRemainigQty.TabIndex = 162
        Me.lblRemainigQty.Visible = False
        '
        'Label49
        '
        Me.Label49.BackColor = System.Drawing.SystemColors.Control
        Me.Label49.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label49.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label49.Location = New System.Drawing.Point(420, 320)
        Me.Label49.Name = "Label49"
        Me.Label49.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label49.Size = New System.Drawing.Size(94, 38)
        Me.Label49.TabIndex = 161
        Me.Label49.Text = "Label49"
        '
        'LabelAdj
        '
        Me.LabelAdj.BackColor = System.Drawing.SystemColors.Control
        Me.LabelAdj.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelAdj.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAdj.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelAdj.Location = New System.Drawing.Point(999, 567)
        Me.LabelAdj.Name = "LabelAdj"
        Me.LabelAdj.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelAdj.Size = New System.Drawing.Size(57, 29)
        Me.LabelAdj.TabIndex = 135
        Me.LabelAdj.Visible = False
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(495, 616)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(45, 14)
        Me.Label37.TabIndex = 173
        Me.Label37.Text = "Label37"
        Me.Label37.Visible = False
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(554, 621)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(45, 14)
        Me.Label38.TabIndex = 174
        Me.Label38.Text = "Label38"
        Me.Label38.Visible = False
        '
        'txtProdPos
        '
        Me.txtProdPos.AcceptsReturn = True
        Me.txtProdPos.BackColor = System.Drawing.SystemColors.Window
        Me.txtProdPos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtProdPos.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProdPos.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtProdPos.Location = New System.Drawing.Point(498, 585)
        Me.txtProdPos.MaxLength = 11
        Me.txtProdPos.Name = "txtProdPos"
        Me.txtProdPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtProdPos.Size = New System.Drawing.Size(97, 22)
        Me.txtProdPos.TabIndex = 417
        Me.txtProdPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtProdPos.Visible = False
        '
        'lblUnitNo
        '
        Me.lblUnitNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblUnitNo.Location = New System.Drawing.Point(980, 185)
        Me.lblUnitNo.Name = "lblUnitNo"
        Me.lblUnitNo.Size = New System.Drawing.Size(61, 17)
        Me.lblUnitNo.TabIndex = 3904
        Me.lblUnitNo.Text = "0"
        Me.lblUnitNo.Visible = False
        '
        'PmsUCMultiUnit1
        '
        Me.PmsUCMultiUnit1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PmsUCMultiUnit1.Location = New System.Drawing.Point(937, 355)
        Me.PmsUCMultiUnit1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.PmsUCMultiUnit1.Name = "PmsUCMultiUnit1"
        Me.PmsUCMultiUnit1.Size = New System.Drawing.Size(566, 341)
        Me.PmsUCMultiUnit1.TabIndex = 21
        Me.PmsUCMultiUnit1.Visible = False
        '
        'lblpack
        '
        Me.lblpack.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblpack.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblpack.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpack.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblpack.Location = New System.Drawing.Point(999, 162)
        Me.lblpack.Name = "lblpack"
        Me.lblpack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblpack.Size = New System.Drawing.Size(79, 19)
        Me.lblpack.TabIndex = 3905
        Me.lblpack.Text = "0"
        Me.lblpack.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblpack.Visible = False
        '
        'instrateTextBox
        '
        Me.instrateTextBox.AcceptsReturn = True
        Me.instrateTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.instrateTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.instrateTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.instrateTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.instrateTextBox.Location = New System.Drawing.Point(940, 254)
        Me.instrateTextBox.MaxLength = 10
        Me.instrateTextBox.Name = "instrateTextBox"
        Me.instrateTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.instrateTextBox.Size = New System.Drawing.Size(56, 22)
        Me.instrateTextBox.TabIndex = 19
        Me.instrateTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.instrateTextBox.Visible = False
        '
        'traderateTextBox
        '
        Me.traderateTextBox.AcceptsReturn = True
        Me.traderateTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.traderateTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.traderateTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.traderateTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.traderateTextBox.Location = New System.Drawing.Point(940, 282)
        Me.traderateTextBox.MaxLength = 10
        Me.traderateTextBox.Name = "traderateTextBox"
        Me.traderateTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.traderateTextBox.Size = New System.Drawing.Size(56, 22)
        Me.traderateTextBox.TabIndex = 19
        Me.traderateTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.traderateTextBox.Visible = False
        '
        'Form12
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1014, 717)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblpack)
        Me.Controls.Add(Me.PmsUCMultiUnit1)
        Me.Controls.Add(Me.lblUnitNo)
        Me.Controls.Add(Me.txtProdPos)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.chkMakeJrnl)
        Me.Controls.Add(Me.Frame6)
        Me.Controls.Add(Me.frameAddedQty)
        Me.Controls.Add(Me.DFrame2)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.lblRemainigQty)
        Me.Controls.Add(Me.Label49)
        Me.Controls.Add(Me.LabelAdj)
        Me.Controls.Add(Me.traderateTextBox)
        Me.Controls.Add(Me.instrateTextBox)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(4, 27)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form12"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "CREDIT NOTE"
        Me.ToolTip1.SetToolTip(Me, "Click or Alt+L To Make Journal")
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.Frame6.ResumeLayout(False)
        Me.frameAddedQty.ResumeLayout(False)
        Me.DFrame2.ResumeLayout(False)
        Me.DFrame2.PerformLayout()
        CType(Me.DGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DFrame4.ResumeLayout(False)
        CType(Me.DGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame5.ResumeLayout(False)
        Me.Frame5.PerformLayout()
        Me.pnlCreditHead.ResumeLayout(False)
        Me.pnlCreditHead.PerformLayout()
        Me.Frame4.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.Frame15.ResumeLayout(False)
        Me.Frame15.PerformLayout()
        CType(Me.Sk_AdjustGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ListGrid3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Command22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelShow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCommon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Sk_AdjustGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
End Class
