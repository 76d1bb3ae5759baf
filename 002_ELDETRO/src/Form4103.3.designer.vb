Partial Class Form4103
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form4103))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.Combo12 = New System.Windows.Forms.ComboBox
		Me.Combo11 = New System.Windows.Forms.ComboBox
		Me.Combo4 = New System.Windows.Forms.ComboBox
		Me.Text6 = New System.Windows.Forms.MaskedTextBox
		Me.Combo5 = New System.Windows.Forms.ComboBox
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label42 = New System.Windows.Forms.Label
		Me.Label43 = New System.Windows.Forms.Label
		Me.Command5 = New System.Windows.Forms.Button
		Me.Command7 = New System.Windows.Forms.Button
		Me.Combo7 = New System.Windows.Forms.ComboBox
		Me.Text18 = New System.Windows.Forms.MaskedTextBox
		Me.Text30 = New System.Windows.Forms.MaskedTextBox
		Me.Text22 = New System.Windows.Forms.MaskedTextBox
		Me.Text17 = New System.Windows.Forms.MaskedTextBox
		Me.Combo9 = New System.Windows.Forms.ComboBox
		Me.Combo3 = New System.Windows.Forms.ComboBox
		Me.Text21 = New System.Windows.Forms.MaskedTextBox
		Me.Combo10 = New System.Windows.Forms.ComboBox
		Me.Label46 = New System.Windows.Forms.Label
		Me.Label44 = New System.Windows.Forms.Label
		Me.Text37 = New System.Windows.Forms.RichTextBox
		Me.Text29 = New System.Windows.Forms.TextBox
		Me.Text16 = New System.Windows.Forms.TextBox
		Me.Text7 = New System.Windows.Forms.TextBox
		Me.Text2 = New System.Windows.Forms.TextBox
		Me.Text3 = New System.Windows.Forms.TextBox
		Me.Command6 = New System.Windows.Forms.Button
		Me.Text44 = New System.Windows.Forms.TextBox
		Me.Text25 = New System.Windows.Forms.TextBox
		Me.Text26 = New System.Windows.Forms.TextBox
		Me.Command8 = New System.Windows.Forms.Button
		Me.Text51 = New System.Windows.Forms.TextBox
		Me.Text13 = New System.Windows.Forms.TextBox
		Me.Text43 = New System.Windows.Forms.TextBox
		Me.Text23 = New System.Windows.Forms.TextBox
		Me.Text8 = New System.Windows.Forms.TextBox
		Me.Text19 = New System.Windows.Forms.TextBox
		Me.Text32 = New System.Windows.Forms.TextBox
		Me.Text9 = New System.Windows.Forms.TextBox
		Me.Text33 = New System.Windows.Forms.TextBox
		Me.Command9 = New System.Windows.Forms.Button
		Me.Text35 = New System.Windows.Forms.TextBox
		Me.Text41 = New System.Windows.Forms.TextBox
		Me.Text42 = New System.Windows.Forms.TextBox
		Me.Text1 = New System.Windows.Forms.TextBox
		Me.Command10 = New System.Windows.Forms.Button
		Me.Text20 = New System.Windows.Forms.TextBox
		Me.Command2 = New System.Windows.Forms.Button
		Me.Command3 = New System.Windows.Forms.Button
		Me.Command4 = New System.Windows.Forms.Button
		Me.Text12 = New System.Windows.Forms.TextBox
		Me.Text40 = New System.Windows.Forms.TextBox
		Me.Text4 = New System.Windows.Forms.TextBox
		Me.Text10 = New System.Windows.Forms.TextBox
		Me.Text31 = New System.Windows.Forms.TextBox
		Me.Text52 = New System.Windows.Forms.TextBox
		Me.Text14 = New System.Windows.Forms.TextBox
		Me.Command1 = New System.Windows.Forms.Button
		Me.Command11 = New System.Windows.Forms.Button
		Me.txtStripBoxLocation = New System.Windows.Forms.TextBox
		Me.txtPrd = New System.Windows.Forms.TextBox
		Me.txtParty = New System.Windows.Forms.TextBox
		Me.Frame3 = New System.Windows.Forms.GroupBox
		Me.Label36 = New System.Windows.Forms.Label
		Me.Label34 = New System.Windows.Forms.Label
		Me.Label22 = New System.Windows.Forms.Label
		Me.Frame9 = New System.Windows.Forms.GroupBox
		Me.Text5 = New System.Windows.Forms.TextBox
		Me.Label5 = New System.Windows.Forms.Label
		Me.TextBox2 = New System.Windows.Forms.TextBox
		Me.Frame4 = New System.Windows.Forms.GroupBox
		Me.text5_1 = New System.Windows.Forms.TextBox
		Me.txtPcode = New System.Windows.Forms.TextBox
		Me.Label45 = New System.Windows.Forms.Label
		Me.Label41 = New System.Windows.Forms.Label
		Me.Label12 = New System.Windows.Forms.Label
		Me.Frame7 = New System.Windows.Forms.GroupBox
		Me.Check2 = New System.Windows.Forms.CheckBox
		Me.Check1 = New System.Windows.Forms.CheckBox
		Me.Frame6 = New System.Windows.Forms.Panel
		Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.txtMUnitShow = New System.Windows.Forms.TextBox
		Me.Text24 = New System.Windows.Forms.TextBox
		Me.Label11 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.Label33 = New System.Windows.Forms.Label
		Me.Label32 = New System.Windows.Forms.Label
		Me.Label29 = New System.Windows.Forms.Label
		Me.Label24 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.Label25 = New System.Windows.Forms.Label
		Me.Label26 = New System.Windows.Forms.Label
		Me.Label20 = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Frame5 = New System.Windows.Forms.GroupBox
		Me.txtPno = New System.Windows.Forms.TextBox
		Me.listposition = New System.Windows.Forms.ListBox
		Me.List13 = New System.Windows.Forms.ListBox
		Me.Label9 = New System.Windows.Forms.Label
		Me.List12 = New System.Windows.Forms.ListBox
		Me.Text11 = New System.Windows.Forms.TextBox
		Me.List15 = New System.Windows.Forms.ListBox
		Me.List16 = New System.Windows.Forms.ListBox
		Me.List11 = New System.Windows.Forms.ListBox
		Me.List10 = New System.Windows.Forms.ListBox
		Me.List9 = New System.Windows.Forms.ListBox
		Me.List8 = New System.Windows.Forms.ListBox
		Me.List5 = New System.Windows.Forms.ListBox
		Me.List2 = New System.Windows.Forms.ListBox
		Me.List4 = New System.Windows.Forms.ListBox
		Me.List17 = New System.Windows.Forms.ListBox
		Me.List7 = New System.Windows.Forms.ListBox
		Me.List3 = New System.Windows.Forms.ListBox
		Me.List1 = New System.Windows.Forms.ListBox
		Me.List21 = New System.Windows.Forms.ListBox
		Me.List6 = New System.Windows.Forms.ListBox
		Me.Label19 = New System.Windows.Forms.Label
		Me.Label55 = New System.Windows.Forms.Label
		Me.Label53 = New System.Windows.Forms.Label
		Me.Label47 = New System.Windows.Forms.Label
		Me.Label27 = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.Label35 = New System.Windows.Forms.Label
		Me.Label30 = New System.Windows.Forms.Label
		Me.Label49 = New System.Windows.Forms.Label
		Me.Label23 = New System.Windows.Forms.Label
		Me.Label10 = New System.Windows.Forms.Label
		Me.Label18 = New System.Windows.Forms.Label
		Me.Label50 = New System.Windows.Forms.Label
		Me.Label51 = New System.Windows.Forms.Label
		Me.Label37 = New System.Windows.Forms.Label
		Me.Label38 = New System.Windows.Forms.Label
		Me.Label39 = New System.Windows.Forms.Label
		Me.Label40 = New System.Windows.Forms.Label
		Me.Label17 = New System.Windows.Forms.Label
		Me.Label14 = New System.Windows.Forms.Label
		Me.Label16 = New System.Windows.Forms.Label
		Me.Label28 = New System.Windows.Forms.Label
		Me.Label21 = New System.Windows.Forms.Label
		Me.Label15 = New System.Windows.Forms.Label
		Me.Label13 = New System.Windows.Forms.Label
		Me.Grid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
		Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
		Me.cd1Font = New System.Windows.Forms.FontDialog
		Me.cd1Color = New System.Windows.Forms.ColorDialog
		Me.lblpack = New System.Windows.Forms.Label
		Me.lblUnitNo = New System.Windows.Forms.Label
		Me.txtProdPos = New System.Windows.Forms.TextBox
		Me.txtProdCode = New System.Windows.Forms.TextBox
		Me.PmsUCMultiUnit1 = New pmsUCMultiUnit
		Me.Frame3.SuspendLayout()
		Me.Frame9.SuspendLayout()
		Me.Frame4.SuspendLayout()
		Me.Frame7.SuspendLayout()
		Me.Frame6.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me.Frame5.SuspendLayout()
		CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'ToolTip1
		'
		Me.ToolTip1.IsBalloon = True
		Me.ToolTip1.ToolTipTitle = "Replace Out"
		'
		'Combo12
		'
		Me.Combo12.BackColor = System.Drawing.SystemColors.Window
		Me.Combo12.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo12.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Combo12.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo12.Location = New System.Drawing.Point(84, 72)
		Me.Combo12.Name = "Combo12"
		Me.Combo12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo12.Size = New System.Drawing.Size(206, 22)
		Me.Combo12.Sorted = True
		Me.Combo12.TabIndex = 69
		Me.ToolTip1.SetToolTip(Me.Combo12, "Select The Composition For Limited Product Description")
		'
		'Combo11
		'
		Me.Combo11.BackColor = System.Drawing.SystemColors.Window
		Me.Combo11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo11.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Combo11.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo11.Location = New System.Drawing.Point(84, 45)
		Me.Combo11.Name = "Combo11"
		Me.Combo11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo11.Size = New System.Drawing.Size(206, 22)
		Me.Combo11.Sorted = True
		Me.Combo11.TabIndex = 67
		Me.ToolTip1.SetToolTip(Me.Combo11, "Select The Company For Limited Product Description")
		'
		'Combo4
		'
		Me.Combo4.BackColor = System.Drawing.SystemColors.Window
		Me.Combo4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Combo4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo4.Location = New System.Drawing.Point(84, 18)
		Me.Combo4.Name = "Combo4"
		Me.Combo4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo4.Size = New System.Drawing.Size(206, 22)
		Me.Combo4.Sorted = True
		Me.Combo4.TabIndex = 65
		Me.ToolTip1.SetToolTip(Me.Combo4, "Select The Group For Limited Product Description")
		'
		'Text6
		'
		Me.Text6.AllowPromptAsInput = False
		Me.Text6.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text6.Location = New System.Drawing.Point(217, 11)
		Me.Text6.Mask = "##/##/####"
		Me.Text6.Name = "Text6"
		Me.Text6.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
		Me.Text6.Size = New System.Drawing.Size(103, 22)
		Me.Text6.TabIndex = 4
		Me.ToolTip1.SetToolTip(Me.Text6, "Enter Date [DD/MM/YYYY Format]")
		'
		'Combo5
		'
		Me.Combo5.BackColor = System.Drawing.SystemColors.Window
		Me.Combo5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Combo5.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo5.Location = New System.Drawing.Point(124, 37)
		Me.Combo5.Name = "Combo5"
		Me.Combo5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo5.Size = New System.Drawing.Size(94, 22)
		Me.Combo5.TabIndex = 1
		Me.Combo5.Text = " "
		Me.ToolTip1.SetToolTip(Me.Combo5, "Select Rpl Out serial No")
		Me.Combo5.Visible = False
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(9, 13)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(66, 21)
		Me.Label4.TabIndex = 0
		Me.Label4.Text = "No."
		Me.ToolTip1.SetToolTip(Me.Label4, "Distribution Invoice No.")
		'
		'Label42
		'
		Me.Label42.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label42.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label42.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label42.Location = New System.Drawing.Point(6, 101)
		Me.Label42.Name = "Label42"
		Me.Label42.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label42.Size = New System.Drawing.Size(82, 23)
		Me.Label42.TabIndex = 76
		Me.Label42.Text = "Cur. Bal."
		Me.ToolTip1.SetToolTip(Me.Label42, "Current Balance For Party")
		'
		'Label43
		'
		Me.Label43.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label43.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label43.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label43.Location = New System.Drawing.Point(89, 101)
		Me.Label43.Name = "Label43"
		Me.Label43.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label43.Size = New System.Drawing.Size(234, 23)
		Me.Label43.TabIndex = 75
		Me.ToolTip1.SetToolTip(Me.Label43, "Current Balance For Party. Red Color For  Exceeding The Limit.")
		'
		'Command5
		'
		Me.Command5.BackColor = System.Drawing.SystemColors.Control
		Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command5.Location = New System.Drawing.Point(7, 35)
		Me.Command5.Name = "Command5"
		Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command5.Size = New System.Drawing.Size(86, 29)
		Me.Command5.TabIndex = 52
		Me.Command5.Text = "&Credit Adjust"
		Me.ToolTip1.SetToolTip(Me.Command5, "Credit Adjustment Through Invoice (All Not Adjusted Credit Note Will be Listed)." & _
				"")
		Me.Command5.UseVisualStyleBackColor = False
		Me.Command5.Visible = False
		'
		'Command7
		'
		Me.Command7.BackColor = System.Drawing.SystemColors.Control
		Me.Command7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command7.Location = New System.Drawing.Point(100, 34)
		Me.Command7.Name = "Command7"
		Me.Command7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command7.Size = New System.Drawing.Size(131, 29)
		Me.Command7.TabIndex = 53
		Me.Command7.Text = "&Payment Adjust"
		Me.ToolTip1.SetToolTip(Me.Command7, "Payment Adjustment Through Invoice (All Outstanding Invoice Will Be Shown).")
		Me.Command7.UseVisualStyleBackColor = False
		Me.Command7.Visible = False
		'
		'Combo7
		'
		Me.Combo7.BackColor = System.Drawing.SystemColors.Window
		Me.Combo7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Combo7.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo7.Location = New System.Drawing.Point(140, 128)
		Me.Combo7.Name = "Combo7"
		Me.Combo7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo7.Size = New System.Drawing.Size(308, 24)
		Me.Combo7.TabIndex = 137
		Me.ToolTip1.SetToolTip(Me.Combo7, "Write Remarks ")
		Me.Combo7.Visible = False
		'
		'Text18
		'
		Me.Text18.AllowPromptAsInput = False
		Me.Text18.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text18.Location = New System.Drawing.Point(288, 96)
		Me.Text18.Mask = "##/##/####"
		Me.Text18.Name = "Text18"
		Me.Text18.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
		Me.Text18.Size = New System.Drawing.Size(103, 22)
		Me.Text18.TabIndex = 17
		Me.ToolTip1.SetToolTip(Me.Text18, "Due Date[DD/MM/YYYYY]")
		'
		'Text30
		'
		Me.Text30.AllowPromptAsInput = False
		Me.Text30.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text30.Location = New System.Drawing.Point(475, 70)
		Me.Text30.Mask = "##/##/####"
		Me.Text30.Name = "Text30"
		Me.Text30.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
		Me.Text30.Size = New System.Drawing.Size(103, 22)
		Me.Text30.TabIndex = 16
		Me.ToolTip1.SetToolTip(Me.Text30, "Date[DD/MM/YYYYY]")
		'
		'Text22
		'
		Me.Text22.AllowPromptAsInput = False
		Me.Text22.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text22.Location = New System.Drawing.Point(475, 43)
		Me.Text22.Mask = "##/##/####"
		Me.Text22.Name = "Text22"
		Me.Text22.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
		Me.Text22.Size = New System.Drawing.Size(103, 22)
		Me.Text22.TabIndex = 14
		Me.ToolTip1.SetToolTip(Me.Text22, "Order Date[DD/MM/YYYYY]")
		'
		'Text17
		'
		Me.Text17.AllowPromptAsInput = False
		Me.Text17.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text17.Location = New System.Drawing.Point(475, 18)
		Me.Text17.Mask = "##/##/####"
		Me.Text17.Name = "Text17"
		Me.Text17.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
		Me.Text17.Size = New System.Drawing.Size(103, 22)
		Me.Text17.TabIndex = 12
		Me.ToolTip1.SetToolTip(Me.Text17, "Challan Date[DD/MM/YYYY]")
		'
		'Combo9
		'
		Me.Combo9.BackColor = System.Drawing.SystemColors.Window
		Me.Combo9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo9.DropDownHeight = 80
		Me.Combo9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Combo9.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo9.IntegralHeight = False
		Me.Combo9.Location = New System.Drawing.Point(475, 96)
		Me.Combo9.Name = "Combo9"
		Me.Combo9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo9.Size = New System.Drawing.Size(102, 24)
		Me.Combo9.TabIndex = 18
		Me.ToolTip1.SetToolTip(Me.Combo9, "What Type Of Invoice i. e. Cash / Credit")
		Me.Combo9.Visible = False
		'
		'Combo3
		'
		Me.Combo3.BackColor = System.Drawing.SystemColors.Window
		Me.Combo3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo3.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.Combo3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Combo3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo3.Location = New System.Drawing.Point(573, 192)
		Me.Combo3.Name = "Combo3"
		Me.Combo3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo3.Size = New System.Drawing.Size(69, 23)
		Me.Combo3.TabIndex = 38
		Me.ToolTip1.SetToolTip(Me.Combo3, "Select The Name Of Godown")
		'
		'Text21
		'
		Me.Text21.AllowPromptAsInput = False
		Me.Text21.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text21.Location = New System.Drawing.Point(9, 192)
		Me.Text21.Mask = "##/####"
		Me.Text21.Name = "Text21"
		Me.Text21.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
		Me.Text21.Size = New System.Drawing.Size(77, 22)
		Me.Text21.TabIndex = 30
		Me.ToolTip1.SetToolTip(Me.Text21, "Expire Date Of Product[DD/MM/YYYYY Format]")
		'
		'Combo10
		'
		Me.Combo10.BackColor = System.Drawing.SystemColors.Window
		Me.Combo10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo10.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.Combo10.DropDownHeight = 150
		Me.Combo10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Combo10.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo10.IntegralHeight = False
		Me.Combo10.Location = New System.Drawing.Point(153, 192)
		Me.Combo10.Name = "Combo10"
		Me.Combo10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo10.Size = New System.Drawing.Size(69, 23)
		Me.Combo10.TabIndex = 32
		Me.Combo10.TabStop = False
		Me.ToolTip1.SetToolTip(Me.Combo10, "Tax Plan ( CTRL - D For Clarifictaion Of Tax Plan).")
		'
		'Label46
		'
		Me.Label46.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.Label46.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label46.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label46.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label46.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label46.Location = New System.Drawing.Point(364, 330)
		Me.Label46.Name = "Label46"
		Me.Label46.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label46.Size = New System.Drawing.Size(66, 19)
		Me.Label46.TabIndex = 122
		Me.ToolTip1.SetToolTip(Me.Label46, "Shows The Quantity of Product Of The Free Scheme.")
		'
		'Label44
		'
		Me.Label44.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.Label44.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label44.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label44.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label44.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label44.Location = New System.Drawing.Point(159, 330)
		Me.Label44.Name = "Label44"
		Me.Label44.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label44.Size = New System.Drawing.Size(197, 19)
		Me.Label44.TabIndex = 121
		Me.ToolTip1.SetToolTip(Me.Label44, "Shows The Product Of The Free Scheme.")
		'
		'Text37
		'
		Me.Text37.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text37.Location = New System.Drawing.Point(101, 125)
		Me.Text37.Name = "Text37"
		Me.Text37.Size = New System.Drawing.Size(476, 53)
		Me.Text37.TabIndex = 19
		Me.Text37.Text = ""
		Me.ToolTip1.SetToolTip(Me.Text37, resources.GetString("Text37.ToolTip"))
		'
		'Text29
		'
		Me.Text29.AcceptsReturn = True
		Me.Text29.BackColor = System.Drawing.SystemColors.Window
		Me.Text29.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text29.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text29.Location = New System.Drawing.Point(103, 18)
		Me.Text29.MaxLength = 30
		Me.Text29.Name = "Text29"
		Me.Text29.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text29.Size = New System.Drawing.Size(110, 22)
		Me.Text29.TabIndex = 7
		Me.ToolTip1.SetToolTip(Me.Text29, "Enter Transporters Name & Press Insert Key To Add In Word Master" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press Alt+F2 " & _
				"To See All Word Master" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ctrl+F2 To See Page Word" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press F2 To See" & _
				" Word Master" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press Shift+F2 To Show Existing Data")
		'
		'Text16
		'
		Me.Text16.AcceptsReturn = True
		Me.Text16.BackColor = System.Drawing.SystemColors.Window
		Me.Text16.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text16.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text16.Location = New System.Drawing.Point(103, 43)
		Me.Text16.MaxLength = 30
		Me.Text16.Name = "Text16"
		Me.Text16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text16.Size = New System.Drawing.Size(110, 22)
		Me.Text16.TabIndex = 8
		Me.ToolTip1.SetToolTip(Me.Text16, "Enter Bank Name For Party  & Press Insert Key To Add In Word Master" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press Alt+F2 To " & _
				"See All Word Master" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ctrl+F2 To See Page Word" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press F2 To See W" & _
				"ord Master" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press Shift+F2 To Show Existing Data")
		'
		'Text7
		'
		Me.Text7.AcceptsReturn = True
		Me.Text7.BackColor = System.Drawing.SystemColors.Window
		Me.Text7.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text7.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text7.Location = New System.Drawing.Point(288, 18)
		Me.Text7.MaxLength = 15
		Me.Text7.Name = "Text7"
		Me.Text7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text7.Size = New System.Drawing.Size(103, 22)
		Me.Text7.TabIndex = 11
		Me.ToolTip1.SetToolTip(Me.Text7, "Please Enter Challan No")
		'
		'Text2
		'
		Me.Text2.AcceptsReturn = True
		Me.Text2.BackColor = System.Drawing.SystemColors.Window
		Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text2.Location = New System.Drawing.Point(89, 45)
		Me.Text2.MaxLength = 50
		Me.Text2.Name = "Text2"
		Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text2.Size = New System.Drawing.Size(234, 22)
		Me.Text2.TabIndex = 5
		Me.Text2.TabStop = False
		Me.ToolTip1.SetToolTip(Me.Text2, "Addess From Master Or Can Change The Address For Printing")
		'
		'Text3
		'
		Me.Text3.AcceptsReturn = True
		Me.Text3.BackColor = System.Drawing.SystemColors.Window
		Me.Text3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text3.Location = New System.Drawing.Point(89, 73)
		Me.Text3.MaxLength = 50
		Me.Text3.Name = "Text3"
		Me.Text3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text3.Size = New System.Drawing.Size(234, 22)
		Me.Text3.TabIndex = 6
		Me.Text3.TabStop = False
		Me.ToolTip1.SetToolTip(Me.Text3, "City From Master Or Can Change For Printing")
		'
		'Command6
		'
		Me.Command6.BackColor = System.Drawing.Color.Lime
		Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command6.Font = New System.Drawing.Font("Webdings", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
		Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command6.Location = New System.Drawing.Point(300, 14)
		Me.Command6.Name = "Command6"
		Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command6.Size = New System.Drawing.Size(24, 29)
		Me.Command6.TabIndex = 4
		Me.Command6.TabStop = False
		Me.Command6.Text = "2"
		Me.ToolTip1.SetToolTip(Me.Command6, "Create New Party")
		Me.Command6.UseVisualStyleBackColor = False
		'
		'Text44
		'
		Me.Text44.AcceptsReturn = True
		Me.Text44.BackColor = System.Drawing.SystemColors.Window
		Me.Text44.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text44.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text44.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text44.Location = New System.Drawing.Point(103, 70)
		Me.Text44.MaxLength = 30
		Me.Text44.Name = "Text44"
		Me.Text44.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text44.Size = New System.Drawing.Size(110, 22)
		Me.Text44.TabIndex = 9
		Me.ToolTip1.SetToolTip(Me.Text44, "Enter Road Permit No & Press Insert Key To Add In Word Master" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press Alt+F2 To See A" & _
				"ll Word Master Or Ctrl+F2 To See Page Word" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press F2 To See Word Master" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Pres" & _
				"s Shift+F2 To Show Existing Data" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
		'
		'Text25
		'
		Me.Text25.AcceptsReturn = True
		Me.Text25.BackColor = System.Drawing.SystemColors.Window
		Me.Text25.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text25.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text25.Location = New System.Drawing.Point(103, 96)
		Me.Text25.MaxLength = 5
		Me.Text25.Name = "Text25"
		Me.Text25.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text25.Size = New System.Drawing.Size(110, 22)
		Me.Text25.TabIndex = 10
		Me.ToolTip1.SetToolTip(Me.Text25, "No Of Cases To Be Sent")
		'
		'Text26
		'
		Me.Text26.AcceptsReturn = True
		Me.Text26.BackColor = System.Drawing.SystemColors.Window
		Me.Text26.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text26.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text26.Location = New System.Drawing.Point(288, 70)
		Me.Text26.MaxLength = 15
		Me.Text26.Name = "Text26"
		Me.Text26.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text26.Size = New System.Drawing.Size(103, 22)
		Me.Text26.TabIndex = 15
		Me.ToolTip1.SetToolTip(Me.Text26, "Please Enter Lori Number")
		'
		'Command8
		'
		Me.Command8.BackColor = System.Drawing.Color.Lime
		Me.Command8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command8.Font = New System.Drawing.Font("Webdings", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
		Me.Command8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command8.Location = New System.Drawing.Point(223, 35)
		Me.Command8.Name = "Command8"
		Me.Command8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command8.Size = New System.Drawing.Size(24, 29)
		Me.Command8.TabIndex = 21
		Me.Command8.TabStop = False
		Me.Command8.Text = "2"
		Me.ToolTip1.SetToolTip(Me.Command8, "Create New Product")
		Me.Command8.UseVisualStyleBackColor = False
		'
		'Text51
		'
		Me.Text51.AcceptsReturn = True
		Me.Text51.BackColor = System.Drawing.SystemColors.Window
		Me.Text51.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text51.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text51.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text51.Location = New System.Drawing.Point(248, 39)
		Me.Text51.MaxLength = 20
		Me.Text51.Name = "Text51"
		Me.Text51.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text51.Size = New System.Drawing.Size(77, 22)
		Me.Text51.TabIndex = 22
		Me.Text51.TabStop = False
		Me.ToolTip1.SetToolTip(Me.Text51, "Packing of Product")
		'
		'Text13
		'
		Me.Text13.AcceptsReturn = True
		Me.Text13.BackColor = System.Drawing.SystemColors.Window
		Me.Text13.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text13.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text13.Location = New System.Drawing.Point(332, 38)
		Me.Text13.MaxLength = 20
		Me.Text13.Name = "Text13"
		Me.Text13.ReadOnly = True
		Me.Text13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text13.Size = New System.Drawing.Size(79, 22)
		Me.Text13.TabIndex = 23
		Me.Text13.TabStop = False
		Me.ToolTip1.SetToolTip(Me.Text13, "Batch No. Is Essential")
		'
		'Text43
		'
		Me.Text43.AcceptsReturn = True
		Me.Text43.BackColor = System.Drawing.SystemColors.Window
		Me.Text43.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text43.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text43.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text43.Location = New System.Drawing.Point(418, 38)
		Me.Text43.MaxLength = 10
		Me.Text43.Name = "Text43"
		Me.Text43.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text43.Size = New System.Drawing.Size(79, 22)
		Me.Text43.TabIndex = 24
		Me.Text43.TabStop = False
		Me.Text43.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me.Text43, "CTRL - D To Calculate Sale Rate")
		'
		'Text23
		'
		Me.Text23.AcceptsReturn = True
		Me.Text23.BackColor = System.Drawing.SystemColors.Window
		Me.Text23.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text23.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text23.Location = New System.Drawing.Point(504, 37)
		Me.Text23.MaxLength = 10
		Me.Text23.Name = "Text23"
		Me.Text23.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text23.Size = New System.Drawing.Size(79, 22)
		Me.Text23.TabIndex = 25
		Me.Text23.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.ToolTip1.SetToolTip(Me.Text23, "CTRL - D For Sale On Trade Rate")
		'
		'Text8
		'
		Me.Text8.AcceptsReturn = True
		Me.Text8.BackColor = System.Drawing.SystemColors.Window
		Me.Text8.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text8.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text8.Location = New System.Drawing.Point(661, 37)
		Me.Text8.MaxLength = 10
		Me.Text8.Name = "Text8"
		Me.Text8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text8.Size = New System.Drawing.Size(73, 22)
		Me.Text8.TabIndex = 27
		Me.Text8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.ToolTip1.SetToolTip(Me.Text8, "CTRL D For Last Rate For Party")
		'
		'Text19
		'
		Me.Text19.AcceptsReturn = True
		Me.Text19.BackColor = System.Drawing.SystemColors.Window
		Me.Text19.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text19.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text19.Location = New System.Drawing.Point(590, 37)
		Me.Text19.MaxLength = 10
		Me.Text19.Name = "Text19"
		Me.Text19.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text19.Size = New System.Drawing.Size(63, 22)
		Me.Text19.TabIndex = 26
		Me.Text19.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.ToolTip1.SetToolTip(Me.Text19, "CTRL + D For Fraction Management")
		'
		'Text32
		'
		Me.Text32.AcceptsReturn = True
		Me.Text32.BackColor = System.Drawing.SystemColors.Window
		Me.Text32.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text32.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text32.Location = New System.Drawing.Point(741, 37)
		Me.Text32.MaxLength = 10
		Me.Text32.Name = "Text32"
		Me.Text32.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text32.Size = New System.Drawing.Size(58, 22)
		Me.Text32.TabIndex = 28
		Me.Text32.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.ToolTip1.SetToolTip(Me.Text32, "Discount Percentage From The Master Or User Can Modify. (For Discount See The Dis" & _
				"count Master)")
		'
		'Text9
		'
		Me.Text9.AcceptsReturn = True
		Me.Text9.BackColor = System.Drawing.SystemColors.Window
		Me.Text9.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text9.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text9.Location = New System.Drawing.Point(806, 37)
		Me.Text9.MaxLength = 14
		Me.Text9.Name = "Text9"
		Me.Text9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text9.Size = New System.Drawing.Size(84, 22)
		Me.Text9.TabIndex = 29
		Me.Text9.TabStop = False
		Me.ToolTip1.SetToolTip(Me.Text9, "Amount For This Product (With Out Tax Discount)")
		'
		'Text33
		'
		Me.Text33.AcceptsReturn = True
		Me.Text33.BackColor = System.Drawing.SystemColors.Window
		Me.Text33.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text33.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text33.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text33.Location = New System.Drawing.Point(90, 192)
		Me.Text33.MaxLength = 10
		Me.Text33.Name = "Text33"
		Me.Text33.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text33.Size = New System.Drawing.Size(59, 22)
		Me.Text33.TabIndex = 31
		Me.Text33.TabStop = False
		Me.Text33.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me.Text33, "Discount Total On This Product")
		'
		'Command9
		'
		Me.Command9.BackColor = System.Drawing.Color.Lime
		Me.Command9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command9.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command9.Font = New System.Drawing.Font("Webdings", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
		Me.Command9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command9.Location = New System.Drawing.Point(204, 192)
		Me.Command9.Name = "Command9"
		Me.Command9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command9.Size = New System.Drawing.Size(24, 29)
		Me.Command9.TabIndex = 33
		Me.Command9.TabStop = False
		Me.Command9.Text = "2"
		Me.ToolTip1.SetToolTip(Me.Command9, "Create New Tax Plan")
		Me.Command9.UseVisualStyleBackColor = False
		'
		'Text35
		'
		Me.Text35.AcceptsReturn = True
		Me.Text35.BackColor = System.Drawing.SystemColors.Window
		Me.Text35.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text35.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text35.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text35.Location = New System.Drawing.Point(226, 192)
		Me.Text35.MaxLength = 10
		Me.Text35.Name = "Text35"
		Me.Text35.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text35.Size = New System.Drawing.Size(72, 22)
		Me.Text35.TabIndex = 34
		Me.Text35.TabStop = False
		Me.Text35.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me.Text35, "Please Enter Tax Amount")
		'
		'Text41
		'
		Me.Text41.AcceptsReturn = True
		Me.Text41.BackColor = System.Drawing.SystemColors.Window
		Me.Text41.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text41.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text41.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text41.Location = New System.Drawing.Point(374, 192)
		Me.Text41.MaxLength = 14
		Me.Text41.Name = "Text41"
		Me.Text41.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text41.Size = New System.Drawing.Size(90, 22)
		Me.Text41.TabIndex = 36
		Me.Text41.TabStop = False
		Me.Text41.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me.Text41, "In Trade Rate Calculation (Actual Rate)")
		'
		'Text42
		'
		Me.Text42.AcceptsReturn = True
		Me.Text42.BackColor = System.Drawing.SystemColors.Window
		Me.Text42.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text42.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text42.Location = New System.Drawing.Point(302, 192)
		Me.Text42.MaxLength = 15
		Me.Text42.Name = "Text42"
		Me.Text42.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text42.Size = New System.Drawing.Size(69, 22)
		Me.Text42.TabIndex = 35
		Me.Text42.TabStop = False
		Me.ToolTip1.SetToolTip(Me.Text42, "CTRL - D To Calculate The Rate By Inclusive Free Quantity")
		'
		'Text1
		'
		Me.Text1.AcceptsReturn = True
		Me.Text1.BackColor = System.Drawing.SystemColors.Window
		Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text1.Location = New System.Drawing.Point(469, 192)
		Me.Text1.MaxLength = 20
		Me.Text1.Name = "Text1"
		Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text1.Size = New System.Drawing.Size(100, 22)
		Me.Text1.TabIndex = 37
		Me.ToolTip1.SetToolTip(Me.Text1, "Batch To Print Is For To Change The Batch No. In Printing Not In DataBase")
		'
		'Command10
		'
		Me.Command10.BackColor = System.Drawing.Color.Lime
		Me.Command10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command10.Font = New System.Drawing.Font("Webdings", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
		Me.Command10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command10.Location = New System.Drawing.Point(622, 192)
		Me.Command10.Name = "Command10"
		Me.Command10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command10.Size = New System.Drawing.Size(24, 29)
		Me.Command10.TabIndex = 39
		Me.Command10.TabStop = False
		Me.Command10.Text = "2"
		Me.ToolTip1.SetToolTip(Me.Command10, "Create New Godown")
		Me.Command10.UseVisualStyleBackColor = False
		'
		'Text20
		'
		Me.Text20.AcceptsReturn = True
		Me.Text20.BackColor = System.Drawing.SystemColors.Window
		Me.Text20.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text20.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text20.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text20.Location = New System.Drawing.Point(97, 328)
		Me.Text20.MaxLength = 10
		Me.Text20.Name = "Text20"
		Me.Text20.ReadOnly = True
		Me.Text20.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text20.Size = New System.Drawing.Size(56, 20)
		Me.Text20.TabIndex = 112
		Me.Text20.TabStop = False
		Me.ToolTip1.SetToolTip(Me.Text20, "No. Of Product Has Been Selected In Invoice")
		'
		'Command2
		'
		Me.Command2.BackColor = System.Drawing.Color.Lime
		Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command2.Location = New System.Drawing.Point(7, 1)
		Me.Command2.Name = "Command2"
		Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command2.Size = New System.Drawing.Size(85, 29)
		Me.Command2.TabIndex = 0
		Me.Command2.Text = "&Accept"
		Me.ToolTip1.SetToolTip(Me.Command2, "Press Alt +A To Accept To Invoice")
		Me.Command2.UseVisualStyleBackColor = False
		'
		'Command3
		'
		Me.Command3.BackColor = System.Drawing.Color.Lime
		Me.Command3.CausesValidation = False
		Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command3.Location = New System.Drawing.Point(328, 1)
		Me.Command3.Name = "Command3"
		Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command3.Size = New System.Drawing.Size(90, 29)
		Me.Command3.TabIndex = 3
		Me.Command3.Text = "&Close"
		Me.ToolTip1.SetToolTip(Me.Command3, "Press Alt+C/R To Close")
		Me.Command3.UseVisualStyleBackColor = False
		'
		'Command4
		'
		Me.Command4.BackColor = System.Drawing.Color.Lime
		Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command4.Location = New System.Drawing.Point(97, 1)
		Me.Command4.Name = "Command4"
		Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command4.Size = New System.Drawing.Size(132, 29)
		Me.Command4.TabIndex = 1
		Me.Command4.Text = "Accept &Print"
		Me.ToolTip1.SetToolTip(Me.Command4, "Press Alt +P To Accept & Print")
		Me.Command4.UseVisualStyleBackColor = False
		'
		'Text12
		'
		Me.Text12.AcceptsReturn = True
		Me.Text12.BackColor = System.Drawing.SystemColors.Window
		Me.Text12.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text12.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text12.Location = New System.Drawing.Point(805, 165)
		Me.Text12.MaxLength = 14
		Me.Text12.Name = "Text12"
		Me.Text12.ReadOnly = True
		Me.Text12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text12.Size = New System.Drawing.Size(98, 22)
		Me.Text12.TabIndex = 41
		Me.Text12.TabStop = False
		Me.Text12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me.Text12, "Total Net Amount[Without Tax]")
		'
		'Text40
		'
		Me.Text40.AcceptsReturn = True
		Me.Text40.BackColor = System.Drawing.SystemColors.Window
		Me.Text40.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text40.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text40.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text40.Location = New System.Drawing.Point(805, 192)
		Me.Text40.MaxLength = 14
		Me.Text40.Name = "Text40"
		Me.Text40.ReadOnly = True
		Me.Text40.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text40.Size = New System.Drawing.Size(98, 22)
		Me.Text40.TabIndex = 42
		Me.Text40.TabStop = False
		Me.Text40.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me.Text40, "Total Tax Amount By Product")
		'
		'Text4
		'
		Me.Text4.AcceptsReturn = True
		Me.Text4.BackColor = System.Drawing.SystemColors.Window
		Me.Text4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text4.Location = New System.Drawing.Point(805, 219)
		Me.Text4.MaxLength = 14
		Me.Text4.Name = "Text4"
		Me.Text4.ReadOnly = True
		Me.Text4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text4.Size = New System.Drawing.Size(98, 22)
		Me.Text4.TabIndex = 43
		Me.Text4.TabStop = False
		Me.Text4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me.Text4, "Total Discount By Product")
		'
		'Text10
		'
		Me.Text10.AcceptsReturn = True
		Me.Text10.BackColor = System.Drawing.SystemColors.Window
		Me.Text10.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text10.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text10.Location = New System.Drawing.Point(805, 247)
		Me.Text10.MaxLength = 14
		Me.Text10.Name = "Text10"
		Me.Text10.ReadOnly = True
		Me.Text10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text10.Size = New System.Drawing.Size(98, 22)
		Me.Text10.TabIndex = 45
		Me.Text10.TabStop = False
		Me.Text10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me.Text10, "Total Cash Discount")
		'
		'Text31
		'
		Me.Text31.AcceptsReturn = True
		Me.Text31.BackColor = System.Drawing.SystemColors.Window
		Me.Text31.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text31.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text31.Location = New System.Drawing.Point(805, 274)
		Me.Text31.MaxLength = 14
		Me.Text31.Name = "Text31"
		Me.Text31.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text31.Size = New System.Drawing.Size(98, 22)
		Me.Text31.TabIndex = 46
		Me.Text31.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me.Text31, "Other Adjustment In")
		'
		'Text52
		'
		Me.Text52.AcceptsReturn = True
		Me.Text52.BackColor = System.Drawing.SystemColors.Window
		Me.Text52.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text52.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text52.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.Text52.Location = New System.Drawing.Point(805, 302)
		Me.Text52.MaxLength = 14
		Me.Text52.Name = "Text52"
		Me.Text52.ReadOnly = True
		Me.Text52.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text52.Size = New System.Drawing.Size(98, 22)
		Me.Text52.TabIndex = 133
		Me.Text52.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me.Text52, "Rounded Difference")
		'
		'Text14
		'
		Me.Text14.AcceptsReturn = True
		Me.Text14.BackColor = System.Drawing.SystemColors.Window
		Me.Text14.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.Text14.Location = New System.Drawing.Point(805, 329)
		Me.Text14.MaxLength = 14
		Me.Text14.Name = "Text14"
		Me.Text14.ReadOnly = True
		Me.Text14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text14.Size = New System.Drawing.Size(98, 22)
		Me.Text14.TabIndex = 47
		Me.Text14.Text = "00"
		Me.Text14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me.Text14, "Gross Value Of Invoice")
		'
		'Command1
		'
		Me.Command1.BackColor = System.Drawing.Color.Lime
		Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command1.Location = New System.Drawing.Point(647, 191)
		Me.Command1.Name = "Command1"
		Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command1.Size = New System.Drawing.Size(41, 29)
		Me.Command1.TabIndex = 40
		Me.Command1.Text = "&Ok"
		Me.ToolTip1.SetToolTip(Me.Command1, "Press OK Button To Accept This Product Selection")
		Me.Command1.UseVisualStyleBackColor = False
		'
		'Command11
		'
		Me.Command11.BackColor = System.Drawing.Color.Lime
		Me.Command11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command11.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command11.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command11.Location = New System.Drawing.Point(233, 1)
		Me.Command11.Name = "Command11"
		Me.Command11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command11.Size = New System.Drawing.Size(90, 29)
		Me.Command11.TabIndex = 2
		Me.Command11.Text = "&Delete"
		Me.ToolTip1.SetToolTip(Me.Command11, "Press Alt+D to Delete")
		Me.Command11.UseVisualStyleBackColor = False
		'
		'txtStripBoxLocation
		'
		Me.txtStripBoxLocation.AcceptsReturn = True
		Me.txtStripBoxLocation.BackColor = System.Drawing.SystemColors.Window
		Me.txtStripBoxLocation.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtStripBoxLocation.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtStripBoxLocation.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtStripBoxLocation.Location = New System.Drawing.Point(194, 131)
		Me.txtStripBoxLocation.MaxLength = 14
		Me.txtStripBoxLocation.Name = "txtStripBoxLocation"
		Me.txtStripBoxLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtStripBoxLocation.Size = New System.Drawing.Size(21, 21)
		Me.txtStripBoxLocation.TabIndex = 3908
		Me.txtStripBoxLocation.TabStop = False
		Me.txtStripBoxLocation.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me.txtStripBoxLocation, "In Trade Rate Calculation (Actual Rate)")
		Me.txtStripBoxLocation.Visible = False
		'
		'txtPrd
		'
		Me.txtPrd.AcceptsReturn = True
		Me.txtPrd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.txtPrd.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPrd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtPrd.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPrd.Location = New System.Drawing.Point(10, 37)
		Me.txtPrd.MaxLength = 40
		Me.txtPrd.Name = "txtPrd"
		Me.txtPrd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPrd.Size = New System.Drawing.Size(210, 22)
		Me.txtPrd.TabIndex = 20
		Me.ToolTip1.SetToolTip(Me.txtPrd, "1.Enter Or Double  Click" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "List for selection of prod" & _
				"uct." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2. Press Ctrl+D To View Previous Credit Detail Of Selected Product.")
		'
		'txtParty
		'
		Me.txtParty.AcceptsReturn = True
		Me.txtParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.txtParty.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtParty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtParty.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtParty.Location = New System.Drawing.Point(89, 17)
		Me.txtParty.MaxLength = 40
		Me.txtParty.Name = "txtParty"
		Me.txtParty.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtParty.Size = New System.Drawing.Size(214, 22)
		Me.txtParty.TabIndex = 3
		Me.ToolTip1.SetToolTip(Me.txtParty, "Enter Or Double  Click:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "List for selection of party")
		'
		'Frame3
		'
		Me.Frame3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.Frame3.Controls.Add(Me.Combo12)
		Me.Frame3.Controls.Add(Me.Combo11)
		Me.Frame3.Controls.Add(Me.Combo4)
		Me.Frame3.Controls.Add(Me.Label36)
		Me.Frame3.Controls.Add(Me.Label34)
		Me.Frame3.Controls.Add(Me.Label22)
		Me.Frame3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame3.Location = New System.Drawing.Point(0, 49)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame3.Size = New System.Drawing.Size(300, 102)
		Me.Frame3.TabIndex = 64
		Me.Frame3.TabStop = False
		Me.Frame3.Text = "Selection For Product"
		Me.Frame3.Visible = False
		'
		'Label36
		'
		Me.Label36.BackColor = System.Drawing.SystemColors.Control
		Me.Label36.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label36.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label36.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label36.Location = New System.Drawing.Point(9, 72)
		Me.Label36.Name = "Label36"
		Me.Label36.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label36.Size = New System.Drawing.Size(73, 22)
		Me.Label36.TabIndex = 70
		Me.Label36.Text = "Composition"
		'
		'Label34
		'
		Me.Label34.BackColor = System.Drawing.SystemColors.Control
		Me.Label34.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label34.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label34.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label34.Location = New System.Drawing.Point(9, 45)
		Me.Label34.Name = "Label34"
		Me.Label34.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label34.Size = New System.Drawing.Size(73, 22)
		Me.Label34.TabIndex = 68
		Me.Label34.Text = "Company"
		'
		'Label22
		'
		Me.Label22.BackColor = System.Drawing.SystemColors.Control
		Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label22.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label22.Location = New System.Drawing.Point(9, 18)
		Me.Label22.Name = "Label22"
		Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label22.Size = New System.Drawing.Size(73, 22)
		Me.Label22.TabIndex = 66
		Me.Label22.Text = "Group"
		'
		'Frame9
		'
		Me.Frame9.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.Frame9.Controls.Add(Me.Text6)
		Me.Frame9.Controls.Add(Me.Combo5)
		Me.Frame9.Controls.Add(Me.Label4)
		Me.Frame9.Controls.Add(Me.Text5)
		Me.Frame9.Controls.Add(Me.Label5)
		Me.Frame9.Controls.Add(Me.TextBox2)
		Me.Frame9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame9.Location = New System.Drawing.Point(9, 0)
		Me.Frame9.Name = "Frame9"
		Me.Frame9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame9.Size = New System.Drawing.Size(328, 38)
		Me.Frame9.TabIndex = 0
		Me.Frame9.TabStop = False
		'
		'Text5
		'
		Me.Text5.AcceptsReturn = True
		Me.Text5.BackColor = System.Drawing.SystemColors.Window
		Me.Text5.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text5.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text5.Location = New System.Drawing.Point(78, 11)
		Me.Text5.MaxLength = 10
		Me.Text5.Name = "Text5"
		Me.Text5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text5.Size = New System.Drawing.Size(75, 22)
		Me.Text5.TabIndex = 2
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(157, 13)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(57, 21)
		Me.Label5.TabIndex = 3
		Me.Label5.Text = "Date"
		'
		'TextBox2
		'
		Me.TextBox2.Location = New System.Drawing.Point(85, 15)
		Me.TextBox2.Multiline = True
		Me.TextBox2.Name = "TextBox2"
		Me.TextBox2.Size = New System.Drawing.Size(26, 12)
		Me.TextBox2.TabIndex = 1
		'
		'Frame4
		'
		Me.Frame4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.Frame4.Controls.Add(Me.Frame3)
		Me.Frame4.Controls.Add(Me.text5_1)
		Me.Frame4.Controls.Add(Me.txtPcode)
		Me.Frame4.Controls.Add(Me.Command6)
		Me.Frame4.Controls.Add(Me.txtParty)
		Me.Frame4.Controls.Add(Me.Text3)
		Me.Frame4.Controls.Add(Me.Text2)
		Me.Frame4.Controls.Add(Me.Label42)
		Me.Frame4.Controls.Add(Me.Label43)
		Me.Frame4.Controls.Add(Me.Label45)
		Me.Frame4.Controls.Add(Me.Label41)
		Me.Frame4.Controls.Add(Me.Label12)
		Me.Frame4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame4.Location = New System.Drawing.Point(9, 37)
		Me.Frame4.Name = "Frame4"
		Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame4.Size = New System.Drawing.Size(328, 146)
		Me.Frame4.TabIndex = 1
		Me.Frame4.TabStop = False
		Me.Frame4.Text = "Party Information"
		'
		'text5_1
		'
		Me.text5_1.AcceptsReturn = True
		Me.text5_1.BackColor = System.Drawing.SystemColors.Window
		Me.text5_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.text5_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.text5_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.text5_1.Location = New System.Drawing.Point(161, 120)
		Me.text5_1.MaxLength = 10
		Me.text5_1.Name = "text5_1"
		Me.text5_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.text5_1.Size = New System.Drawing.Size(25, 20)
		Me.text5_1.TabIndex = 138
		Me.text5_1.Visible = False
		'
		'txtPcode
		'
		Me.txtPcode.AcceptsReturn = True
		Me.txtPcode.BackColor = System.Drawing.SystemColors.Window
		Me.txtPcode.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPcode.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtPcode.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPcode.Location = New System.Drawing.Point(57, 11)
		Me.txtPcode.MaxLength = 0
		Me.txtPcode.Name = "txtPcode"
		Me.txtPcode.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPcode.Size = New System.Drawing.Size(24, 20)
		Me.txtPcode.TabIndex = 3913
		Me.txtPcode.TabStop = False
		Me.txtPcode.Text = " "
		Me.txtPcode.Visible = False
		'
		'Label45
		'
		Me.Label45.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label45.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label45.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label45.Location = New System.Drawing.Point(6, 73)
		Me.Label45.Name = "Label45"
		Me.Label45.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label45.Size = New System.Drawing.Size(82, 22)
		Me.Label45.TabIndex = 74
		Me.Label45.Text = "City"
		'
		'Label41
		'
		Me.Label41.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label41.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label41.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label41.Location = New System.Drawing.Point(6, 45)
		Me.Label41.Name = "Label41"
		Me.Label41.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label41.Size = New System.Drawing.Size(82, 22)
		Me.Label41.TabIndex = 73
		Me.Label41.Text = "Party Add."
		'
		'Label12
		'
		Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label12.Location = New System.Drawing.Point(6, 17)
		Me.Label12.Name = "Label12"
		Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label12.Size = New System.Drawing.Size(82, 22)
		Me.Label12.TabIndex = 72
		Me.Label12.Text = "Party"
		'
		'Frame7
		'
		Me.Frame7.BackColor = System.Drawing.Color.Red
		Me.Frame7.Controls.Add(Me.Check2)
		Me.Frame7.Controls.Add(Me.Check1)
		Me.Frame7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame7.Location = New System.Drawing.Point(472, 472)
		Me.Frame7.Name = "Frame7"
		Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame7.Size = New System.Drawing.Size(118, 65)
		Me.Frame7.TabIndex = 125
		Me.Frame7.TabStop = False
		Me.Frame7.Visible = False
		'
		'Check2
		'
		Me.Check2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.Check2.Checked = True
		Me.Check2.CheckState = System.Windows.Forms.CheckState.Checked
		Me.Check2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Check2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check2.Location = New System.Drawing.Point(3, 37)
		Me.Check2.Name = "Check2"
		Me.Check2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check2.Size = New System.Drawing.Size(107, 19)
		Me.Check2.TabIndex = 128
		Me.Check2.Text = "In Report"
		Me.Check2.UseVisualStyleBackColor = False
		'
		'Check1
		'
		Me.Check1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check1.Location = New System.Drawing.Point(3, 15)
		Me.Check1.Name = "Check1"
		Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check1.Size = New System.Drawing.Size(107, 19)
		Me.Check1.TabIndex = 127
		Me.Check1.Text = "Posting In A/C"
		Me.Check1.UseVisualStyleBackColor = False
		'
		'Frame6
		'
		Me.Frame6.BackColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(214, Byte), Integer))
		Me.Frame6.CausesValidation = False
		Me.Frame6.Controls.Add(Me.Command11)
		Me.Frame6.Controls.Add(Me.Command5)
		Me.Frame6.Controls.Add(Me.Command7)
		Me.Frame6.Controls.Add(Me.Command3)
		Me.Frame6.Controls.Add(Me.Command4)
		Me.Frame6.Controls.Add(Me.Command2)
		Me.Frame6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Frame6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame6.Location = New System.Drawing.Point(502, 549)
		Me.Frame6.Name = "Frame6"
		Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame6.Size = New System.Drawing.Size(423, 66)
		Me.Frame6.TabIndex = 4
		'
		'Timer1
		'
		Me.Timer1.Interval = 500
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.Frame2.Controls.Add(Me.txtMUnitShow)
		Me.Frame2.Controls.Add(Me.txtStripBoxLocation)
		Me.Frame2.Controls.Add(Me.Text37)
		Me.Frame2.Controls.Add(Me.Combo7)
		Me.Frame2.Controls.Add(Me.Text18)
		Me.Frame2.Controls.Add(Me.Text30)
		Me.Frame2.Controls.Add(Me.Text22)
		Me.Frame2.Controls.Add(Me.Text17)
		Me.Frame2.Controls.Add(Me.Combo9)
		Me.Frame2.Controls.Add(Me.Text24)
		Me.Frame2.Controls.Add(Me.Text7)
		Me.Frame2.Controls.Add(Me.Text25)
		Me.Frame2.Controls.Add(Me.Text44)
		Me.Frame2.Controls.Add(Me.Text16)
		Me.Frame2.Controls.Add(Me.Text29)
		Me.Frame2.Controls.Add(Me.Text26)
		Me.Frame2.Controls.Add(Me.Label11)
		Me.Frame2.Controls.Add(Me.Label2)
		Me.Frame2.Controls.Add(Me.Label1)
		Me.Frame2.Controls.Add(Me.Label33)
		Me.Frame2.Controls.Add(Me.Label32)
		Me.Frame2.Controls.Add(Me.Label29)
		Me.Frame2.Controls.Add(Me.Label24)
		Me.Frame2.Controls.Add(Me.Label6)
		Me.Frame2.Controls.Add(Me.Label25)
		Me.Frame2.Controls.Add(Me.Label26)
		Me.Frame2.Controls.Add(Me.Label20)
		Me.Frame2.Controls.Add(Me.Label7)
		Me.Frame2.Controls.Add(Me.Label3)
		Me.Frame2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(339, 0)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(587, 184)
		Me.Frame2.TabIndex = 2
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "Replacement Out Information"
		'
		'txtMUnitShow
		'
		Me.txtMUnitShow.AcceptsReturn = True
		Me.txtMUnitShow.BackColor = System.Drawing.SystemColors.Window
		Me.txtMUnitShow.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtMUnitShow.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtMUnitShow.Location = New System.Drawing.Point(10, 37)
		Me.txtMUnitShow.MaxLength = 0
		Me.txtMUnitShow.Name = "txtMUnitShow"
		Me.txtMUnitShow.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtMUnitShow.Size = New System.Drawing.Size(21, 22)
		Me.txtMUnitShow.TabIndex = 3910
		Me.txtMUnitShow.Text = " "
		Me.txtMUnitShow.Visible = False
		'
		'Text24
		'
		Me.Text24.AcceptsReturn = True
		Me.Text24.BackColor = System.Drawing.SystemColors.Window
		Me.Text24.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text24.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text24.Location = New System.Drawing.Point(288, 43)
		Me.Text24.MaxLength = 15
		Me.Text24.Name = "Text24"
		Me.Text24.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text24.Size = New System.Drawing.Size(103, 22)
		Me.Text24.TabIndex = 13
		'
		'Label11
		'
		Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label11.Location = New System.Drawing.Point(7, 127)
		Me.Label11.Name = "Label11"
		Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label11.Size = New System.Drawing.Size(93, 22)
		Me.Label11.TabIndex = 79
		Me.Label11.Text = "Remarks"
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(393, 96)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(79, 22)
		Me.Label2.TabIndex = 78
		Me.Label2.Text = "Tran..Type"
		Me.Label2.Visible = False
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(215, 96)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(71, 22)
		Me.Label1.TabIndex = 77
		Me.Label1.Text = "&Due Date"
		'
		'Label33
		'
		Me.Label33.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label33.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label33.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label33.Location = New System.Drawing.Point(393, 70)
		Me.Label33.Name = "Label33"
		Me.Label33.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label33.Size = New System.Drawing.Size(79, 22)
		Me.Label33.TabIndex = 63
		Me.Label33.Text = "Date"
		'
		'Label32
		'
		Me.Label32.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label32.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label32.Location = New System.Drawing.Point(393, 43)
		Me.Label32.Name = "Label32"
		Me.Label32.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label32.Size = New System.Drawing.Size(79, 22)
		Me.Label32.TabIndex = 62
		Me.Label32.Text = "Date"
		'
		'Label29
		'
		Me.Label29.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label29.Location = New System.Drawing.Point(393, 18)
		Me.Label29.Name = "Label29"
		Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label29.Size = New System.Drawing.Size(79, 22)
		Me.Label29.TabIndex = 61
		Me.Label29.Text = "Date"
		'
		'Label24
		'
		Me.Label24.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label24.Location = New System.Drawing.Point(215, 43)
		Me.Label24.Name = "Label24"
		Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label24.Size = New System.Drawing.Size(71, 22)
		Me.Label24.TabIndex = 60
		Me.Label24.Text = "Order No."
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(215, 18)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(71, 22)
		Me.Label6.TabIndex = 59
		Me.Label6.Text = "Challan No."
		'
		'Label25
		'
		Me.Label25.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label25.Location = New System.Drawing.Point(215, 70)
		Me.Label25.Name = "Label25"
		Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label25.Size = New System.Drawing.Size(71, 22)
		Me.Label25.TabIndex = 58
		Me.Label25.Text = "Lr No."
		'
		'Label26
		'
		Me.Label26.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label26.Location = New System.Drawing.Point(7, 96)
		Me.Label26.Name = "Label26"
		Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label26.Size = New System.Drawing.Size(94, 22)
		Me.Label26.TabIndex = 57
		Me.Label26.Text = "No.of Cases"
		'
		'Label20
		'
		Me.Label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label20.Location = New System.Drawing.Point(7, 70)
		Me.Label20.Name = "Label20"
		Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label20.Size = New System.Drawing.Size(94, 22)
		Me.Label20.TabIndex = 56
		Me.Label20.Text = "Rd. Permit"
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label7.Location = New System.Drawing.Point(7, 43)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(94, 22)
		Me.Label7.TabIndex = 55
		Me.Label7.Text = "Bank"
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(7, 18)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(94, 22)
		Me.Label3.TabIndex = 54
		Me.Label3.Text = "Through"
		'
		'Frame5
		'
		Me.Frame5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.Frame5.Controls.Add(Me.txtPno)
		Me.Frame5.Controls.Add(Me.listposition)
		Me.Frame5.Controls.Add(Me.txtPrd)
		Me.Frame5.Controls.Add(Me.Command8)
		Me.Frame5.Controls.Add(Me.Command10)
		Me.Frame5.Controls.Add(Me.Command9)
		Me.Frame5.Controls.Add(Me.Combo3)
		Me.Frame5.Controls.Add(Me.List13)
		Me.Frame5.Controls.Add(Me.Text21)
		Me.Frame5.Controls.Add(Me.Label9)
		Me.Frame5.Controls.Add(Me.Text52)
		Me.Frame5.Controls.Add(Me.Text51)
		Me.Frame5.Controls.Add(Me.List12)
		Me.Frame5.Controls.Add(Me.Text1)
		Me.Frame5.Controls.Add(Me.Text14)
		Me.Frame5.Controls.Add(Me.Text10)
		Me.Frame5.Controls.Add(Me.Text11)
		Me.Frame5.Controls.Add(Me.Text31)
		Me.Frame5.Controls.Add(Me.Text4)
		Me.Frame5.Controls.Add(Me.Text40)
		Me.Frame5.Controls.Add(Me.Text12)
		Me.Frame5.Controls.Add(Me.Text20)
		Me.Frame5.Controls.Add(Me.Command1)
		Me.Frame5.Controls.Add(Me.Text9)
		Me.Frame5.Controls.Add(Me.List15)
		Me.Frame5.Controls.Add(Me.Text41)
		Me.Frame5.Controls.Add(Me.List16)
		Me.Frame5.Controls.Add(Me.Text42)
		Me.Frame5.Controls.Add(Me.List11)
		Me.Frame5.Controls.Add(Me.Text35)
		Me.Frame5.Controls.Add(Me.List10)
		Me.Frame5.Controls.Add(Me.Combo10)
		Me.Frame5.Controls.Add(Me.List9)
		Me.Frame5.Controls.Add(Me.List8)
		Me.Frame5.Controls.Add(Me.List5)
		Me.Frame5.Controls.Add(Me.List2)
		Me.Frame5.Controls.Add(Me.List4)
		Me.Frame5.Controls.Add(Me.List17)
		Me.Frame5.Controls.Add(Me.List7)
		Me.Frame5.Controls.Add(Me.List3)
		Me.Frame5.Controls.Add(Me.List1)
		Me.Frame5.Controls.Add(Me.Text33)
		Me.Frame5.Controls.Add(Me.Text32)
		Me.Frame5.Controls.Add(Me.Text8)
		Me.Frame5.Controls.Add(Me.Text43)
		Me.Frame5.Controls.Add(Me.Text19)
		Me.Frame5.Controls.Add(Me.Text13)
		Me.Frame5.Controls.Add(Me.Text23)
		Me.Frame5.Controls.Add(Me.List21)
		Me.Frame5.Controls.Add(Me.List6)
		Me.Frame5.Controls.Add(Me.Label19)
		Me.Frame5.Controls.Add(Me.Label55)
		Me.Frame5.Controls.Add(Me.Label53)
		Me.Frame5.Controls.Add(Me.Label47)
		Me.Frame5.Controls.Add(Me.Label46)
		Me.Frame5.Controls.Add(Me.Label44)
		Me.Frame5.Controls.Add(Me.Label27)
		Me.Frame5.Controls.Add(Me.Label8)
		Me.Frame5.Controls.Add(Me.Label35)
		Me.Frame5.Controls.Add(Me.Label30)
		Me.Frame5.Controls.Add(Me.Label49)
		Me.Frame5.Controls.Add(Me.Label23)
		Me.Frame5.Controls.Add(Me.Label10)
		Me.Frame5.Controls.Add(Me.Label18)
		Me.Frame5.Controls.Add(Me.Label50)
		Me.Frame5.Controls.Add(Me.Label51)
		Me.Frame5.Controls.Add(Me.Label37)
		Me.Frame5.Controls.Add(Me.Label38)
		Me.Frame5.Controls.Add(Me.Label39)
		Me.Frame5.Controls.Add(Me.Label40)
		Me.Frame5.Controls.Add(Me.Label17)
		Me.Frame5.Controls.Add(Me.Label14)
		Me.Frame5.Controls.Add(Me.Label16)
		Me.Frame5.Controls.Add(Me.Label28)
		Me.Frame5.Controls.Add(Me.Label21)
		Me.Frame5.Controls.Add(Me.Label15)
		Me.Frame5.Controls.Add(Me.Label13)
		Me.Frame5.Controls.Add(Me.Grid1)
		Me.Frame5.Controls.Add(Me.MSHFlexGrid1)
		Me.Frame5.Location = New System.Drawing.Point(10, 182)
		Me.Frame5.Name = "Frame5"
		Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame5.Size = New System.Drawing.Size(916, 363)
		Me.Frame5.TabIndex = 3
		Me.Frame5.TabStop = False
		Me.Frame5.Text = "Product Information"
		'
		'txtPno
		'
		Me.txtPno.AcceptsReturn = True
		Me.txtPno.BackColor = System.Drawing.SystemColors.Window
		Me.txtPno.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPno.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtPno.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPno.Location = New System.Drawing.Point(204, 8)
		Me.txtPno.MaxLength = 0
		Me.txtPno.Name = "txtPno"
		Me.txtPno.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPno.Size = New System.Drawing.Size(24, 20)
		Me.txtPno.TabIndex = 3913
		Me.txtPno.TabStop = False
		Me.txtPno.Text = " "
		Me.txtPno.Visible = False
		'
		'listposition
		'
		Me.listposition.BackColor = System.Drawing.SystemColors.Window
		Me.listposition.Cursor = System.Windows.Forms.Cursors.Default
		Me.listposition.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.listposition.ForeColor = System.Drawing.SystemColors.WindowText
		Me.listposition.ItemHeight = 16
		Me.listposition.Location = New System.Drawing.Point(895, 64)
		Me.listposition.Name = "listposition"
		Me.listposition.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.listposition.Size = New System.Drawing.Size(84, 84)
		Me.listposition.TabIndex = 137
		Me.listposition.TabStop = False
		Me.listposition.Visible = False
		'
		'List13
		'
		Me.List13.BackColor = System.Drawing.SystemColors.Window
		Me.List13.Cursor = System.Windows.Forms.Cursors.Default
		Me.List13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.List13.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List13.ItemHeight = 16
		Me.List13.Location = New System.Drawing.Point(573, 218)
		Me.List13.Name = "List13"
		Me.List13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List13.Size = New System.Drawing.Size(69, 84)
		Me.List13.TabIndex = 135
		Me.List13.TabStop = False
		'
		'Label9
		'
		Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.Enabled = False
		Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label9.Location = New System.Drawing.Point(782, 246)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(19, 24)
		Me.Label9.TabIndex = 117
		Me.Label9.Text = "%"
		Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'List12
		'
		Me.List12.BackColor = System.Drawing.SystemColors.Window
		Me.List12.Cursor = System.Windows.Forms.Cursors.Default
		Me.List12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.List12.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List12.ItemHeight = 16
		Me.List12.Location = New System.Drawing.Point(469, 218)
		Me.List12.Name = "List12"
		Me.List12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List12.Size = New System.Drawing.Size(100, 84)
		Me.List12.TabIndex = 124
		Me.List12.TabStop = False
		'
		'Text11
		'
		Me.Text11.AcceptsReturn = True
		Me.Text11.BackColor = System.Drawing.SystemColors.Window
		Me.Text11.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text11.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text11.Location = New System.Drawing.Point(734, 245)
		Me.Text11.MaxLength = 14
		Me.Text11.Name = "Text11"
		Me.Text11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text11.Size = New System.Drawing.Size(45, 22)
		Me.Text11.TabIndex = 44
		Me.Text11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'List15
		'
		Me.List15.BackColor = System.Drawing.SystemColors.Window
		Me.List15.Cursor = System.Windows.Forms.Cursors.Default
		Me.List15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.List15.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List15.ItemHeight = 16
		Me.List15.Location = New System.Drawing.Point(374, 218)
		Me.List15.Name = "List15"
		Me.List15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List15.Size = New System.Drawing.Size(90, 84)
		Me.List15.TabIndex = 108
		Me.List15.TabStop = False
		'
		'List16
		'
		Me.List16.BackColor = System.Drawing.SystemColors.Window
		Me.List16.Cursor = System.Windows.Forms.Cursors.Default
		Me.List16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.List16.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List16.ItemHeight = 16
		Me.List16.Location = New System.Drawing.Point(302, 218)
		Me.List16.Name = "List16"
		Me.List16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List16.Size = New System.Drawing.Size(69, 84)
		Me.List16.TabIndex = 106
		Me.List16.TabStop = False
		'
		'List11
		'
		Me.List11.BackColor = System.Drawing.SystemColors.Window
		Me.List11.Cursor = System.Windows.Forms.Cursors.Default
		Me.List11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.List11.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List11.ItemHeight = 16
		Me.List11.Location = New System.Drawing.Point(226, 218)
		Me.List11.Name = "List11"
		Me.List11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List11.Size = New System.Drawing.Size(72, 84)
		Me.List11.TabIndex = 104
		Me.List11.TabStop = False
		'
		'List10
		'
		Me.List10.BackColor = System.Drawing.SystemColors.Window
		Me.List10.Cursor = System.Windows.Forms.Cursors.Default
		Me.List10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.List10.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List10.ItemHeight = 16
		Me.List10.Location = New System.Drawing.Point(153, 218)
		Me.List10.Name = "List10"
		Me.List10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List10.Size = New System.Drawing.Size(69, 84)
		Me.List10.TabIndex = 102
		Me.List10.TabStop = False
		'
		'List9
		'
		Me.List9.BackColor = System.Drawing.SystemColors.Window
		Me.List9.Cursor = System.Windows.Forms.Cursors.Default
		Me.List9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.List9.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List9.ItemHeight = 16
		Me.List9.Location = New System.Drawing.Point(90, 218)
		Me.List9.Name = "List9"
		Me.List9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List9.Size = New System.Drawing.Size(59, 84)
		Me.List9.TabIndex = 100
		Me.List9.TabStop = False
		'
		'List8
		'
		Me.List8.BackColor = System.Drawing.SystemColors.Window
		Me.List8.Cursor = System.Windows.Forms.Cursors.Default
		Me.List8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.List8.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List8.ItemHeight = 16
		Me.List8.Location = New System.Drawing.Point(741, 64)
		Me.List8.Name = "List8"
		Me.List8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List8.Size = New System.Drawing.Size(58, 84)
		Me.List8.TabIndex = 99
		Me.List8.TabStop = False
		'
		'List5
		'
		Me.List5.BackColor = System.Drawing.SystemColors.Window
		Me.List5.Cursor = System.Windows.Forms.Cursors.Default
		Me.List5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.List5.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List5.ItemHeight = 16
		Me.List5.Location = New System.Drawing.Point(661, 64)
		Me.List5.Name = "List5"
		Me.List5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List5.Size = New System.Drawing.Size(73, 84)
		Me.List5.TabIndex = 98
		Me.List5.TabStop = False
		'
		'List2
		'
		Me.List2.BackColor = System.Drawing.SystemColors.Window
		Me.List2.Cursor = System.Windows.Forms.Cursors.Default
		Me.List2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.List2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List2.ItemHeight = 16
		Me.List2.Location = New System.Drawing.Point(590, 64)
		Me.List2.Name = "List2"
		Me.List2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List2.Size = New System.Drawing.Size(63, 84)
		Me.List2.TabIndex = 97
		Me.List2.TabStop = False
		'
		'List4
		'
		Me.List4.BackColor = System.Drawing.SystemColors.Window
		Me.List4.Cursor = System.Windows.Forms.Cursors.Default
		Me.List4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.List4.ForeColor = System.Drawing.Color.Black
		Me.List4.ItemHeight = 16
		Me.List4.Location = New System.Drawing.Point(504, 64)
		Me.List4.Name = "List4"
		Me.List4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List4.Size = New System.Drawing.Size(79, 84)
		Me.List4.TabIndex = 96
		Me.List4.TabStop = False
		'
		'List17
		'
		Me.List17.BackColor = System.Drawing.SystemColors.Window
		Me.List17.Cursor = System.Windows.Forms.Cursors.Default
		Me.List17.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.List17.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List17.ItemHeight = 16
		Me.List17.Location = New System.Drawing.Point(418, 64)
		Me.List17.Name = "List17"
		Me.List17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List17.Size = New System.Drawing.Size(79, 84)
		Me.List17.TabIndex = 95
		Me.List17.TabStop = False
		'
		'List7
		'
		Me.List7.BackColor = System.Drawing.SystemColors.Window
		Me.List7.Cursor = System.Windows.Forms.Cursors.Default
		Me.List7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.List7.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List7.IntegralHeight = False
		Me.List7.ItemHeight = 16
		Me.List7.Location = New System.Drawing.Point(9, 218)
		Me.List7.Name = "List7"
		Me.List7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List7.Size = New System.Drawing.Size(77, 84)
		Me.List7.TabIndex = 94
		Me.List7.TabStop = False
		'
		'List3
		'
		Me.List3.BackColor = System.Drawing.SystemColors.Window
		Me.List3.Cursor = System.Windows.Forms.Cursors.Default
		Me.List3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.List3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List3.ItemHeight = 16
		Me.List3.Location = New System.Drawing.Point(332, 64)
		Me.List3.Name = "List3"
		Me.List3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List3.Size = New System.Drawing.Size(79, 84)
		Me.List3.TabIndex = 93
		Me.List3.TabStop = False
		'
		'List1
		'
		Me.List1.BackColor = System.Drawing.SystemColors.Window
		Me.List1.Cursor = System.Windows.Forms.Cursors.Default
		Me.List1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.List1.ForeColor = System.Drawing.Color.Black
		Me.List1.ItemHeight = 16
		Me.List1.Location = New System.Drawing.Point(10, 64)
		Me.List1.Name = "List1"
		Me.List1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List1.Size = New System.Drawing.Size(231, 84)
		Me.List1.TabIndex = 92
		Me.List1.TabStop = False
		'
		'List21
		'
		Me.List21.BackColor = System.Drawing.SystemColors.Window
		Me.List21.Cursor = System.Windows.Forms.Cursors.Default
		Me.List21.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.List21.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List21.ItemHeight = 16
		Me.List21.Location = New System.Drawing.Point(248, 64)
		Me.List21.Name = "List21"
		Me.List21.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List21.Size = New System.Drawing.Size(77, 84)
		Me.List21.TabIndex = 131
		Me.List21.TabStop = False
		'
		'List6
		'
		Me.List6.BackColor = System.Drawing.SystemColors.Window
		Me.List6.Cursor = System.Windows.Forms.Cursors.Default
		Me.List6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.List6.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List6.ItemHeight = 16
		Me.List6.Location = New System.Drawing.Point(806, 64)
		Me.List6.Name = "List6"
		Me.List6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List6.Size = New System.Drawing.Size(84, 84)
		Me.List6.TabIndex = 110
		Me.List6.TabStop = False
		'
		'Label19
		'
		Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label19.Location = New System.Drawing.Point(573, 171)
		Me.Label19.Name = "Label19"
		Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label19.Size = New System.Drawing.Size(69, 19)
		Me.Label19.TabIndex = 136
		Me.Label19.Text = "Godown"
		Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label55
		'
		Me.Label55.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label55.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label55.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label55.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label55.Location = New System.Drawing.Point(689, 303)
		Me.Label55.Name = "Label55"
		Me.Label55.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label55.Size = New System.Drawing.Size(111, 24)
		Me.Label55.TabIndex = 134
		Me.Label55.Text = "Rounded Off."
		'
		'Label53
		'
		Me.Label53.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label53.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label53.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label53.Location = New System.Drawing.Point(248, 16)
		Me.Label53.Name = "Label53"
		Me.Label53.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label53.Size = New System.Drawing.Size(77, 19)
		Me.Label53.TabIndex = 132
		Me.Label53.Text = "Packing"
		'
		'Label47
		'
		Me.Label47.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label47.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label47.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label47.Location = New System.Drawing.Point(469, 171)
		Me.Label47.Name = "Label47"
		Me.Label47.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label47.Size = New System.Drawing.Size(100, 19)
		Me.Label47.TabIndex = 123
		Me.Label47.Text = "Batch  Print"
		Me.Label47.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label27
		'
		Me.Label27.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label27.Location = New System.Drawing.Point(688, 330)
		Me.Label27.Name = "Label27"
		Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label27.Size = New System.Drawing.Size(112, 23)
		Me.Label27.TabIndex = 119
		Me.Label27.Text = "Grand Total"
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label8.Location = New System.Drawing.Point(688, 246)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(44, 24)
		Me.Label8.TabIndex = 118
		Me.Label8.Text = "Disc"
		'
		'Label35
		'
		Me.Label35.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label35.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label35.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label35.Location = New System.Drawing.Point(689, 277)
		Me.Label35.Name = "Label35"
		Me.Label35.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label35.Size = New System.Drawing.Size(111, 23)
		Me.Label35.TabIndex = 116
		Me.Label35.Text = "Other Adj."
		'
		'Label30
		'
		Me.Label30.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label30.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label30.Location = New System.Drawing.Point(689, 219)
		Me.Label30.Name = "Label30"
		Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label30.Size = New System.Drawing.Size(112, 23)
		Me.Label30.TabIndex = 115
		Me.Label30.Text = "Disc  By Prod."
		'
		'Label49
		'
		Me.Label49.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label49.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label49.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label49.Location = New System.Drawing.Point(689, 193)
		Me.Label49.Name = "Label49"
		Me.Label49.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label49.Size = New System.Drawing.Size(112, 23)
		Me.Label49.TabIndex = 114
		Me.Label49.Text = "Tax  Prod Wise"
		'
		'Label23
		'
		Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label23.Location = New System.Drawing.Point(689, 166)
		Me.Label23.Name = "Label23"
		Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label23.Size = New System.Drawing.Size(112, 24)
		Me.Label23.TabIndex = 113
		Me.Label23.Text = "Amount"
		'
		'Label10
		'
		Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.Enabled = False
		Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label10.Location = New System.Drawing.Point(9, 329)
		Me.Label10.Name = "Label10"
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(85, 19)
		Me.Label10.TabIndex = 111
		Me.Label10.Text = "No. of Item"
		Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label18
		'
		Me.Label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label18.Location = New System.Drawing.Point(806, 16)
		Me.Label18.Name = "Label18"
		Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label18.Size = New System.Drawing.Size(85, 19)
		Me.Label18.TabIndex = 109
		Me.Label18.Text = "Amount"
		Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label50
		'
		Me.Label50.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label50.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label50.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label50.Location = New System.Drawing.Point(374, 171)
		Me.Label50.Name = "Label50"
		Me.Label50.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label50.Size = New System.Drawing.Size(90, 19)
		Me.Label50.TabIndex = 107
		Me.Label50.Text = "Actual Rate"
		Me.Label50.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label51
		'
		Me.Label51.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label51.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label51.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label51.Location = New System.Drawing.Point(302, 171)
		Me.Label51.Name = "Label51"
		Me.Label51.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label51.Size = New System.Drawing.Size(69, 19)
		Me.Label51.TabIndex = 105
		Me.Label51.Text = "Scheme"
		Me.Label51.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label37
		'
		Me.Label37.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label37.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label37.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label37.Location = New System.Drawing.Point(226, 171)
		Me.Label37.Name = "Label37"
		Me.Label37.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label37.Size = New System.Drawing.Size(72, 19)
		Me.Label37.TabIndex = 103
		Me.Label37.Text = "Tax Amt."
		Me.Label37.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label38
		'
		Me.Label38.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label38.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label38.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label38.Location = New System.Drawing.Point(153, 171)
		Me.Label38.Name = "Label38"
		Me.Label38.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label38.Size = New System.Drawing.Size(69, 19)
		Me.Label38.TabIndex = 101
		Me.Label38.Text = "Tax"
		Me.Label38.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label39
		'
		Me.Label39.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label39.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label39.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label39.Location = New System.Drawing.Point(90, 171)
		Me.Label39.Name = "Label39"
		Me.Label39.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label39.Size = New System.Drawing.Size(59, 19)
		Me.Label39.TabIndex = 91
		Me.Label39.Text = "Disc."
		Me.Label39.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label40
		'
		Me.Label40.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label40.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label40.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label40.Location = New System.Drawing.Point(741, 16)
		Me.Label40.Name = "Label40"
		Me.Label40.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label40.Size = New System.Drawing.Size(58, 19)
		Me.Label40.TabIndex = 90
		Me.Label40.Text = "Disc %"
		Me.Label40.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label17
		'
		Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label17.Location = New System.Drawing.Point(661, 16)
		Me.Label17.Name = "Label17"
		Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label17.Size = New System.Drawing.Size(73, 19)
		Me.Label17.TabIndex = 89
		Me.Label17.Text = "Rate"
		Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label14
		'
		Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label14.Location = New System.Drawing.Point(590, 16)
		Me.Label14.Name = "Label14"
		Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label14.Size = New System.Drawing.Size(64, 19)
		Me.Label14.TabIndex = 88
		Me.Label14.Text = "Free"
		Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label16
		'
		Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label16.Location = New System.Drawing.Point(504, 16)
		Me.Label16.Name = "Label16"
		Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label16.Size = New System.Drawing.Size(79, 19)
		Me.Label16.TabIndex = 87
		Me.Label16.Text = "Qty"
		Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label28
		'
		Me.Label28.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label28.Location = New System.Drawing.Point(418, 16)
		Me.Label28.Name = "Label28"
		Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label28.Size = New System.Drawing.Size(79, 19)
		Me.Label28.TabIndex = 86
		Me.Label28.Text = "Mrp"
		Me.Label28.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label21
		'
		Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label21.Location = New System.Drawing.Point(9, 171)
		Me.Label21.Name = "Label21"
		Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label21.Size = New System.Drawing.Size(77, 19)
		Me.Label21.TabIndex = 85
		Me.Label21.Text = "Exp. Date"
		'
		'Label15
		'
		Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label15.Location = New System.Drawing.Point(332, 16)
		Me.Label15.Name = "Label15"
		Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label15.Size = New System.Drawing.Size(79, 19)
		Me.Label15.TabIndex = 84
		Me.Label15.Text = "Batch No."
		Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label13
		'
		Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label13.Location = New System.Drawing.Point(10, 16)
		Me.Label13.Name = "Label13"
		Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label13.Size = New System.Drawing.Size(231, 19)
		Me.Label13.TabIndex = 83
		Me.Label13.Text = "Description"
		Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Grid1
		'
		Me.Grid1.DataSource = Nothing
		Me.Grid1.Location = New System.Drawing.Point(12, 59)
		Me.Grid1.Name = "Grid1"
		Me.Grid1.OcxState = CType(resources.GetObject("Grid1.OcxState"), System.Windows.Forms.AxHost.State)
		Me.Grid1.Size = New System.Drawing.Size(753, 85)
		Me.Grid1.TabIndex = 82
		Me.Grid1.Visible = False
		'
		'MSHFlexGrid1
		'
		Me.MSHFlexGrid1.DataSource = Nothing
		Me.MSHFlexGrid1.Location = New System.Drawing.Point(9, 57)
		Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
		Me.MSHFlexGrid1.OcxState = CType(resources.GetObject("MSHFlexGrid1.OcxState"), System.Windows.Forms.AxHost.State)
		Me.MSHFlexGrid1.Size = New System.Drawing.Size(758, 86)
		Me.MSHFlexGrid1.TabIndex = 81
		Me.MSHFlexGrid1.Visible = False
		'
		'lblpack
		'
		Me.lblpack.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblpack.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblpack.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblpack.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblpack.Location = New System.Drawing.Point(1144, 78)
		Me.lblpack.Name = "lblpack"
		Me.lblpack.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblpack.Size = New System.Drawing.Size(79, 19)
		Me.lblpack.TabIndex = 3909
		Me.lblpack.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.lblpack.Visible = False
		'
		'lblUnitNo
		'
		Me.lblUnitNo.Location = New System.Drawing.Point(1020, 77)
		Me.lblUnitNo.Name = "lblUnitNo"
		Me.lblUnitNo.Size = New System.Drawing.Size(61, 17)
		Me.lblUnitNo.TabIndex = 3908
		Me.lblUnitNo.Text = "Unit No"
		Me.lblUnitNo.Visible = False
		'
		'txtProdPos
		'
		Me.txtProdPos.AcceptsReturn = True
		Me.txtProdPos.BackColor = System.Drawing.SystemColors.Window
		Me.txtProdPos.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtProdPos.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtProdPos.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtProdPos.Location = New System.Drawing.Point(951, 19)
		Me.txtProdPos.MaxLength = 11
		Me.txtProdPos.Name = "txtProdPos"
		Me.txtProdPos.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtProdPos.Size = New System.Drawing.Size(97, 22)
		Me.txtProdPos.TabIndex = 3910
		Me.txtProdPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.txtProdPos.Visible = False
		'
		'txtProdCode
		'
		Me.txtProdCode.AcceptsReturn = True
		Me.txtProdCode.BackColor = System.Drawing.SystemColors.Window
		Me.txtProdCode.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtProdCode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtProdCode.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtProdCode.Location = New System.Drawing.Point(1126, 19)
		Me.txtProdCode.MaxLength = 11
		Me.txtProdCode.Name = "txtProdCode"
		Me.txtProdCode.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtProdCode.Size = New System.Drawing.Size(97, 22)
		Me.txtProdCode.TabIndex = 3911
		Me.txtProdCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.txtProdCode.Visible = False
		'
		'PmsUCMultiUnit1
		'
		Me.PmsUCMultiUnit1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.PmsUCMultiUnit1.Location = New System.Drawing.Point(948, 130)
		Me.PmsUCMultiUnit1.Name = "PmsUCMultiUnit1"
		Me.PmsUCMultiUnit1.Size = New System.Drawing.Size(566, 215)
		Me.PmsUCMultiUnit1.TabIndex = 26
		Me.PmsUCMultiUnit1.Visible = False
		'
		'Form4103
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(1370, 647)
		Me.ControlBox = False
		Me.Controls.Add(Me.txtProdCode)
		Me.Controls.Add(Me.txtProdPos)
		Me.Controls.Add(Me.lblpack)
		Me.Controls.Add(Me.lblUnitNo)
		Me.Controls.Add(Me.PmsUCMultiUnit1)
		Me.Controls.Add(Me.Frame9)
		Me.Controls.Add(Me.Frame7)
		Me.Controls.Add(Me.Frame6)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.Frame5)
		Me.Controls.Add(Me.Frame4)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.DoubleBuffered = True
		Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(4, 27)
		Me.MaximizeBox = False
		Me.Name = "Form4103"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "REPLACEMENT OUT"
		Me.Frame3.ResumeLayout(False)
		Me.Frame9.ResumeLayout(False)
		Me.Frame9.PerformLayout()
		Me.Frame4.ResumeLayout(False)
		Me.Frame4.PerformLayout()
		Me.Frame7.ResumeLayout(False)
		Me.Frame6.ResumeLayout(False)
		Me.Frame2.ResumeLayout(False)
		Me.Frame2.PerformLayout()
		Me.Frame5.ResumeLayout(False)
		Me.Frame5.PerformLayout()
		CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
