Partial Friend Class Form305
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form305))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.Combo12 = New System.Windows.Forms.ComboBox()
        Me.Combo11 = New System.Windows.Forms.ComboBox()
        Me.Combo4 = New System.Windows.Forms.ComboBox()
        Me.Text6 = New System.Windows.Forms.MaskedTextBox()
        Me.Combo5 = New System.Windows.Forms.ComboBox()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Combo25 = New System.Windows.Forms.ComboBox()
        Me.Command10 = New System.Windows.Forms.Button()
        Me.Combo7 = New System.Windows.Forms.ComboBox()
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.Combo2 = New System.Windows.Forms.ComboBox()
        Me.Combo6 = New System.Windows.Forms.ComboBox()
        Me.List14 = New System.Windows.Forms.ListBox()
        Me.Text49 = New System.Windows.Forms.TextBox()
        Me.Text39 = New System.Windows.Forms.TextBox()
        Me.Text38 = New System.Windows.Forms.TextBox()
        Me.Command8 = New System.Windows.Forms.Button()
        Me.Text36 = New System.Windows.Forms.TextBox()
        Me.Text28 = New System.Windows.Forms.TextBox()
        Me.Command9 = New System.Windows.Forms.Button()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Command7 = New System.Windows.Forms.Button()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Text54 = New System.Windows.Forms.TextBox()
        Me.Text53 = New System.Windows.Forms.TextBox()
        Me.Text30 = New System.Windows.Forms.MaskedTextBox()
        Me.Combo9 = New System.Windows.Forms.ComboBox()
        Me.Text24 = New System.Windows.Forms.TextBox()
        Me.Text7 = New System.Windows.Forms.TextBox()
        Me.Text25 = New System.Windows.Forms.TextBox()
        Me.Text44 = New System.Windows.Forms.TextBox()
        Me.Text16 = New System.Windows.Forms.TextBox()
        Me.Text29 = New System.Windows.Forms.TextBox()
        Me.Text26 = New System.Windows.Forms.TextBox()
        Me.Text37 = New System.Windows.Forms.RichTextBox()
        Me.Text52 = New System.Windows.Forms.RichTextBox()
        Me.Text48 = New System.Windows.Forms.TextBox()
        Me.Text47 = New System.Windows.Forms.TextBox()
        Me.Command6 = New System.Windows.Forms.Button()
        Me.Text46 = New System.Windows.Forms.TextBox()
        Me.Text34 = New System.Windows.Forms.TextBox()
        Me.Text27 = New System.Windows.Forms.TextBox()
        Me.List19 = New System.Windows.Forms.ListBox()
        Me.Combo3 = New System.Windows.Forms.ComboBox()
        Me.Command12 = New System.Windows.Forms.Button()
        Me.Command11 = New System.Windows.Forms.Button()
        Me.TextPrd = New System.Windows.Forms.TextBox()
        Me.Command19 = New System.Windows.Forms.Button()
        Me.Text21 = New System.Windows.Forms.MaskedTextBox()
        Me.Text51 = New System.Windows.Forms.TextBox()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Text14 = New System.Windows.Forms.TextBox()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me.Text11 = New System.Windows.Forms.TextBox()
        Me.Text31 = New System.Windows.Forms.TextBox()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.Text40 = New System.Windows.Forms.TextBox()
        Me.Text12 = New System.Windows.Forms.TextBox()
        Me.Text20 = New System.Windows.Forms.TextBox()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Text9 = New System.Windows.Forms.TextBox()
        Me.Text41 = New System.Windows.Forms.TextBox()
        Me.Text42 = New System.Windows.Forms.TextBox()
        Me.Combo10 = New System.Windows.Forms.ComboBox()
        Me.Text33 = New System.Windows.Forms.TextBox()
        Me.Text32 = New System.Windows.Forms.TextBox()
        Me.Text45 = New System.Windows.Forms.TextBox()
        Me.Text8 = New System.Windows.Forms.TextBox()
        Me.Text43 = New System.Windows.Forms.TextBox()
        Me.Text19 = New System.Windows.Forms.TextBox()
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.Text23 = New System.Windows.Forms.TextBox()
        Me.Combo8 = New System.Windows.Forms.ComboBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtQty = New System.Windows.Forms.TextBox()
        Me.Textprddetail = New System.Windows.Forms.TextBox()
        Me.txtListSta = New System.Windows.Forms.TextBox()
        Me.txtIndPos = New System.Windows.Forms.TextBox()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Frame9 = New System.Windows.Forms.GroupBox()
        Me.Text91 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.cmdAddlInfo = New System.Windows.Forms.Button()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Frame8 = New System.Windows.Forms.GroupBox()
        Me.Text50 = New System.Windows.Forms.MaskedTextBox()
        Me.List13 = New System.Windows.Forms.ListBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Frame7 = New System.Windows.Forms.GroupBox()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.Check2 = New System.Windows.Forms.CheckBox()
        Me.Frame6 = New System.Windows.Forms.Panel()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Text18 = New System.Windows.Forms.MaskedTextBox()
        Me.Text22 = New System.Windows.Forms.MaskedTextBox()
        Me.Text17 = New System.Windows.Forms.MaskedTextBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Text15 = New System.Windows.Forms.MaskedTextBox()
        Me.List20 = New System.Windows.Forms.ListBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Check3 = New System.Windows.Forms.CheckBox()
        Me.Text80 = New System.Windows.Forms.TextBox()
        Me.Text35 = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Grid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.MSHFlexList = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.cd1Font = New System.Windows.Forms.FontDialog()
        Me.cd1Color = New System.Windows.Forms.ColorDialog()
        Me.Frame3.SuspendLayout()
        Me.Frame9.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame8.SuspendLayout()
        Me.Frame7.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "Sample Entry"
        '
        'Combo12
        '
        Me.Combo12.BackColor = System.Drawing.SystemColors.Window
        Me.Combo12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo12.DropDownHeight = 200
        Me.Combo12.DropDownWidth = 250
        Me.Combo12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo12.IntegralHeight = False
        Me.Combo12.Location = New System.Drawing.Point(94, 69)
        Me.Combo12.Name = "Combo12"
        Me.Combo12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo12.Size = New System.Drawing.Size(159, 24)
        Me.Combo12.Sorted = True
        Me.Combo12.TabIndex = 91
        Me.ToolTip1.SetToolTip(Me.Combo12, "Select The Composition For Limited Product Description")
        '
        'Combo11
        '
        Me.Combo11.BackColor = System.Drawing.SystemColors.Window
        Me.Combo11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo11.DropDownHeight = 200
        Me.Combo11.DropDownWidth = 250
        Me.Combo11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo11.IntegralHeight = False
        Me.Combo11.Location = New System.Drawing.Point(93, 42)
        Me.Combo11.Name = "Combo11"
        Me.Combo11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo11.Size = New System.Drawing.Size(160, 24)
        Me.Combo11.Sorted = True
        Me.Combo11.TabIndex = 89
        Me.ToolTip1.SetToolTip(Me.Combo11, "Select The Company For Limited Product Description")
        '
        'Combo4
        '
        Me.Combo4.BackColor = System.Drawing.SystemColors.Window
        Me.Combo4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo4.DropDownHeight = 200
        Me.Combo4.DropDownWidth = 250
        Me.Combo4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo4.IntegralHeight = False
        Me.Combo4.Location = New System.Drawing.Point(92, 16)
        Me.Combo4.Name = "Combo4"
        Me.Combo4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo4.Size = New System.Drawing.Size(161, 24)
        Me.Combo4.Sorted = True
        Me.Combo4.TabIndex = 87
        Me.ToolTip1.SetToolTip(Me.Combo4, "Select The Group For Limited Product Description")
        '
        'Text6
        '
        Me.Text6.AllowPromptAsInput = False
        Me.Text6.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text6.Location = New System.Drawing.Point(202, 10)
        Me.Text6.Mask = "##/##/####"
        Me.Text6.Name = "Text6"
        Me.Text6.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.Text6.Size = New System.Drawing.Size(89, 22)
        Me.Text6.TabIndex = 1
        Me.Text6.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Text6, "Enter Sample Date [DD/MM/YYYY Format]")
        '
        'Combo5
        '
        Me.Combo5.BackColor = System.Drawing.SystemColors.Window
        Me.Combo5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo5.Location = New System.Drawing.Point(315, 9)
        Me.Combo5.Name = "Combo5"
        Me.Combo5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo5.Size = New System.Drawing.Size(81, 22)
        Me.Combo5.TabIndex = 1
        Me.Combo5.Text = " "
        Me.ToolTip1.SetToolTip(Me.Combo5, "Please Enter Or Select The Invoice No.")
        '
        'Text5
        '
        Me.Text5.AcceptsReturn = True
        Me.Text5.BackColor = System.Drawing.SystemColors.Window
        Me.Text5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text5.Location = New System.Drawing.Point(46, 10)
        Me.Text5.MaxLength = 10
        Me.Text5.Name = "Text5"
        Me.Text5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text5.Size = New System.Drawing.Size(95, 22)
        Me.Text5.TabIndex = 0
        Me.Text5.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Text5, "Invoice No. Should Not Be Duplicate & Should Be No. Only.")
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(9, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(32, 22)
        Me.Label4.TabIndex = 142
        Me.Label4.Text = "No."
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label4, "Distribution Invoice No.")
        '
        'Combo25
        '
        Me.Combo25.BackColor = System.Drawing.SystemColors.Window
        Me.Combo25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo25.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo25.Location = New System.Drawing.Point(107, 110)
        Me.Combo25.Name = "Combo25"
        Me.Combo25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo25.Size = New System.Drawing.Size(158, 24)
        Me.Combo25.Sorted = True
        Me.Combo25.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.Combo25, "Billing i. e. SaleRate / TradeRate / InstRate / Mrp / Purchase Rate")
        '
        'Command10
        '
        Me.Command10.BackColor = System.Drawing.Color.Lime
        Me.Command10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Command10.Font = New System.Drawing.Font("Webdings", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command10.Location = New System.Drawing.Point(327, 14)
        Me.Command10.Name = "Command10"
        Me.Command10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command10.Size = New System.Drawing.Size(22, 25)
        Me.Command10.TabIndex = 1
        Me.Command10.TabStop = False
        Me.Command10.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command10, "Click Here To Add New Mgt Personal ")
        Me.Command10.UseVisualStyleBackColor = False
        '
        'Combo7
        '
        Me.Combo7.BackColor = System.Drawing.SystemColors.Window
        Me.Combo7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo7.DropDownHeight = 200
        Me.Combo7.DropDownWidth = 250
        Me.Combo7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo7.IntegralHeight = False
        Me.Combo7.Location = New System.Drawing.Point(107, 82)
        Me.Combo7.Name = "Combo7"
        Me.Combo7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo7.Size = New System.Drawing.Size(216, 24)
        Me.Combo7.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.Combo7, "Select HeadQtr")
        '
        'Text3
        '
        Me.Text3.AcceptsReturn = True
        Me.Text3.BackColor = System.Drawing.SystemColors.Window
        Me.Text3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text3.Location = New System.Drawing.Point(107, 59)
        Me.Text3.MaxLength = 50
        Me.Text3.Name = "Text3"
        Me.Text3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text3.Size = New System.Drawing.Size(216, 22)
        Me.Text3.TabIndex = 3
        Me.Text3.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Text3, "City From Master Or Can Change For Printing")
        '
        'Text2
        '
        Me.Text2.AcceptsReturn = True
        Me.Text2.BackColor = System.Drawing.SystemColors.Window
        Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text2.Location = New System.Drawing.Point(107, 36)
        Me.Text2.MaxLength = 50
        Me.Text2.Name = "Text2"
        Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text2.Size = New System.Drawing.Size(216, 22)
        Me.Text2.TabIndex = 2
        Me.Text2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Text2, "Addess From Master Or Can Change The Address For Printing.")
        '
        'Combo2
        '
        Me.Combo2.BackColor = System.Drawing.SystemColors.Window
        Me.Combo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo2.DropDownHeight = 200
        Me.Combo2.DropDownWidth = 250
        Me.Combo2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo2.IntegralHeight = False
        Me.Combo2.Location = New System.Drawing.Point(107, 13)
        Me.Combo2.Name = "Combo2"
        Me.Combo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo2.Size = New System.Drawing.Size(216, 22)
        Me.Combo2.Sorted = True
        Me.Combo2.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.Combo2, "Select The Party Name.(Press CTRL - D For the Outstanding Of The Party)")
        '
        'Combo6
        '
        Me.Combo6.BackColor = System.Drawing.SystemColors.Window
        Me.Combo6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo6.Location = New System.Drawing.Point(8, 16)
        Me.Combo6.Name = "Combo6"
        Me.Combo6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo6.Size = New System.Drawing.Size(65, 22)
        Me.Combo6.TabIndex = 57
        Me.ToolTip1.SetToolTip(Me.Combo6, "Credit No To Be Adjusted.")
        '
        'List14
        '
        Me.List14.BackColor = System.Drawing.SystemColors.Window
        Me.List14.Cursor = System.Windows.Forms.Cursors.Default
        Me.List14.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List14.ItemHeight = 14
        Me.List14.Location = New System.Drawing.Point(8, 48)
        Me.List14.Name = "List14"
        Me.List14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List14.Size = New System.Drawing.Size(65, 46)
        Me.List14.TabIndex = 137
        Me.List14.TabStop = False
        Me.ToolTip1.SetToolTip(Me.List14, "Double Click Or Enter To Select The Product For Modification. Up & Down Arrow K" &
        "ey To Move.")
        '
        'Text49
        '
        Me.Text49.AcceptsReturn = True
        Me.Text49.BackColor = System.Drawing.SystemColors.Window
        Me.Text49.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text49.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text49.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text49.Location = New System.Drawing.Point(160, 16)
        Me.Text49.MaxLength = 14
        Me.Text49.Name = "Text49"
        Me.Text49.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text49.Size = New System.Drawing.Size(65, 20)
        Me.Text49.TabIndex = 59
        Me.Text49.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Text49, "Credit Amount.")
        '
        'Text39
        '
        Me.Text39.AcceptsReturn = True
        Me.Text39.BackColor = System.Drawing.SystemColors.Window
        Me.Text39.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text39.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text39.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text39.Location = New System.Drawing.Point(232, 16)
        Me.Text39.MaxLength = 14
        Me.Text39.Name = "Text39"
        Me.Text39.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text39.Size = New System.Drawing.Size(65, 20)
        Me.Text39.TabIndex = 60
        Me.Text39.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Text39, "Previous Adjustment.")
        '
        'Text38
        '
        Me.Text38.AcceptsReturn = True
        Me.Text38.BackColor = System.Drawing.SystemColors.Window
        Me.Text38.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text38.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text38.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text38.Location = New System.Drawing.Point(304, 16)
        Me.Text38.MaxLength = 14
        Me.Text38.Name = "Text38"
        Me.Text38.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text38.Size = New System.Drawing.Size(73, 20)
        Me.Text38.TabIndex = 61
        Me.Text38.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Text38, "Remaining Adjustment Amount.")
        '
        'Command8
        '
        Me.Command8.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(24, Byte), Integer), CType(CType(24, Byte), Integer))
        Me.Command8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command8.Location = New System.Drawing.Point(456, 8)
        Me.Command8.Name = "Command8"
        Me.Command8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command8.Size = New System.Drawing.Size(31, 28)
        Me.Command8.TabIndex = 63
        Me.Command8.Text = "&OK"
        Me.ToolTip1.SetToolTip(Me.Command8, "Press Ok To Accept the Adjustment Amount. ")
        Me.Command8.UseVisualStyleBackColor = False
        '
        'Text36
        '
        Me.Text36.AcceptsReturn = True
        Me.Text36.BackColor = System.Drawing.SystemColors.Window
        Me.Text36.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text36.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text36.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text36.Location = New System.Drawing.Point(384, 16)
        Me.Text36.MaxLength = 14
        Me.Text36.Name = "Text36"
        Me.Text36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text36.Size = New System.Drawing.Size(73, 20)
        Me.Text36.TabIndex = 62
        Me.ToolTip1.SetToolTip(Me.Text36, "Amount To Be Adjusted In This Invoice (Should Be Less Than Gross Amount)")
        '
        'Text28
        '
        Me.Text28.AcceptsReturn = True
        Me.Text28.BackColor = System.Drawing.SystemColors.Window
        Me.Text28.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text28.Enabled = False
        Me.Text28.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text28.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text28.Location = New System.Drawing.Point(296, 72)
        Me.Text28.MaxLength = 14
        Me.Text28.Name = "Text28"
        Me.Text28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text28.Size = New System.Drawing.Size(73, 20)
        Me.Text28.TabIndex = 135
        Me.Text28.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Text28, "Total Adjusted Amount In This Invoice.")
        '
        'Command9
        '
        Me.Command9.BackColor = System.Drawing.Color.Lime
        Me.Command9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command9.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command9.Location = New System.Drawing.Point(3, 32)
        Me.Command9.Name = "Command9"
        Me.Command9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command9.Size = New System.Drawing.Size(73, 24)
        Me.Command9.TabIndex = 28
        Me.Command9.Text = "&Delete"
        Me.ToolTip1.SetToolTip(Me.Command9, "Press Alt+D For Delete To Invoice")
        Me.Command9.UseVisualStyleBackColor = False
        '
        'Command5
        '
        Me.Command5.BackColor = System.Drawing.SystemColors.Control
        Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command5.Location = New System.Drawing.Point(80, 32)
        Me.Command5.Name = "Command5"
        Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command5.Size = New System.Drawing.Size(89, 24)
        Me.Command5.TabIndex = 29
        Me.Command5.Text = "&Credit Adjust"
        Me.ToolTip1.SetToolTip(Me.Command5, "Credit Adjustment Through Invoice (All Not Adjusted Credit Note Will be Listed).")
        Me.Command5.UseVisualStyleBackColor = False
        Me.Command5.Visible = False
        '
        'Command7
        '
        Me.Command7.BackColor = System.Drawing.SystemColors.Control
        Me.Command7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command7.Location = New System.Drawing.Point(175, 32)
        Me.Command7.Name = "Command7"
        Me.Command7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command7.Size = New System.Drawing.Size(92, 25)
        Me.Command7.TabIndex = 30
        Me.Command7.Text = "&Payment Adjust"
        Me.ToolTip1.SetToolTip(Me.Command7, "Payment Adjustment Through Invoice (All Outstanding Invoice Will Be Shown).")
        Me.Command7.UseVisualStyleBackColor = False
        Me.Command7.Visible = False
        '
        'Command3
        '
        Me.Command3.BackColor = System.Drawing.Color.Lime
        Me.Command3.CausesValidation = False
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Location = New System.Drawing.Point(202, 3)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(65, 27)
        Me.Command3.TabIndex = 27
        Me.Command3.Text = "&Close"
        Me.ToolTip1.SetToolTip(Me.Command3, "Press Alt+C For Close To Invoice Without Accepting Alteration.")
        Me.Command3.UseVisualStyleBackColor = False
        '
        'Command4
        '
        Me.Command4.BackColor = System.Drawing.Color.Lime
        Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command4.Location = New System.Drawing.Point(81, 3)
        Me.Command4.Name = "Command4"
        Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command4.Size = New System.Drawing.Size(117, 27)
        Me.Command4.TabIndex = 26
        Me.Command4.Text = "Accept &Print"
        Me.ToolTip1.SetToolTip(Me.Command4, "Press Alt+P For  Accept & Print To Invoice.")
        Me.Command4.UseVisualStyleBackColor = False
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.Color.Lime
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(3, 3)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(73, 27)
        Me.Command2.TabIndex = 25
        Me.Command2.Text = "&Accept"
        Me.ToolTip1.SetToolTip(Me.Command2, "Press Alt + A For Accept To Invoice.")
        Me.Command2.UseVisualStyleBackColor = False
        '
        'Text54
        '
        Me.Text54.AcceptsReturn = True
        Me.Text54.BackColor = System.Drawing.SystemColors.Window
        Me.Text54.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text54.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text54.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text54.Location = New System.Drawing.Point(437, 41)
        Me.Text54.MaxLength = 30
        Me.Text54.Name = "Text54"
        Me.Text54.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text54.Size = New System.Drawing.Size(92, 22)
        Me.Text54.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.Text54, "Road Permit No.")
        '
        'Text53
        '
        Me.Text53.AcceptsReturn = True
        Me.Text53.BackColor = System.Drawing.SystemColors.Window
        Me.Text53.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text53.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text53.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text53.Location = New System.Drawing.Point(90, 130)
        Me.Text53.MaxLength = 80
        Me.Text53.Name = "Text53"
        Me.Text53.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text53.Size = New System.Drawing.Size(439, 22)
        Me.Text53.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.Text53, resources.GetString("Text53.ToolTip"))
        '
        'Text30
        '
        Me.Text30.AllowPromptAsInput = False
        Me.Text30.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text30.Location = New System.Drawing.Point(249, 41)
        Me.Text30.Mask = "##/##/####"
        Me.Text30.Name = "Text30"
        Me.Text30.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.Text30.Size = New System.Drawing.Size(89, 22)
        Me.Text30.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.Text30, "LR/TR/RR Date")
        '
        'Combo9
        '
        Me.Combo9.BackColor = System.Drawing.SystemColors.Window
        Me.Combo9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo9.Location = New System.Drawing.Point(240, 0)
        Me.Combo9.Name = "Combo9"
        Me.Combo9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo9.Size = New System.Drawing.Size(26, 22)
        Me.Combo9.TabIndex = 22
        Me.ToolTip1.SetToolTip(Me.Combo9, "What Type Of Invoice i. e. Cash / Credit")
        Me.Combo9.Visible = False
        '
        'Text24
        '
        Me.Text24.AcceptsReturn = True
        Me.Text24.BackColor = System.Drawing.SystemColors.Window
        Me.Text24.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text24.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text24.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text24.Location = New System.Drawing.Point(432, 0)
        Me.Text24.MaxLength = 15
        Me.Text24.Name = "Text24"
        Me.Text24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text24.Size = New System.Drawing.Size(10, 20)
        Me.Text24.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.Text24, "Order Number")
        Me.Text24.Visible = False
        '
        'Text7
        '
        Me.Text7.AcceptsReturn = True
        Me.Text7.BackColor = System.Drawing.SystemColors.Window
        Me.Text7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text7.Location = New System.Drawing.Point(384, 0)
        Me.Text7.MaxLength = 15
        Me.Text7.Name = "Text7"
        Me.Text7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text7.Size = New System.Drawing.Size(10, 20)
        Me.Text7.TabIndex = 17
        Me.ToolTip1.SetToolTip(Me.Text7, "Challan Number")
        Me.Text7.Visible = False
        '
        'Text25
        '
        Me.Text25.AcceptsReturn = True
        Me.Text25.BackColor = System.Drawing.SystemColors.Window
        Me.Text25.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text25.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text25.Location = New System.Drawing.Point(437, 16)
        Me.Text25.MaxLength = 5
        Me.Text25.Name = "Text25"
        Me.Text25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text25.Size = New System.Drawing.Size(92, 22)
        Me.Text25.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.Text25, "No Of Cases To Be Sent.")
        '
        'Text44
        '
        Me.Text44.AcceptsReturn = True
        Me.Text44.BackColor = System.Drawing.SystemColors.Window
        Me.Text44.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text44.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text44.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text44.Location = New System.Drawing.Point(249, 16)
        Me.Text44.MaxLength = 30
        Me.Text44.Name = "Text44"
        Me.Text44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text44.Size = New System.Drawing.Size(89, 22)
        Me.Text44.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.Text44, "Road Permit No.")
        '
        'Text16
        '
        Me.Text16.AcceptsReturn = True
        Me.Text16.BackColor = System.Drawing.SystemColors.Window
        Me.Text16.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text16.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text16.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text16.Location = New System.Drawing.Point(352, 0)
        Me.Text16.MaxLength = 30
        Me.Text16.Name = "Text16"
        Me.Text16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text16.Size = New System.Drawing.Size(10, 20)
        Me.Text16.TabIndex = 16
        Me.ToolTip1.SetToolTip(Me.Text16, "Bank Name For Party")
        Me.Text16.Visible = False
        '
        'Text29
        '
        Me.Text29.AcceptsReturn = True
        Me.Text29.BackColor = System.Drawing.SystemColors.Window
        Me.Text29.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text29.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text29.Location = New System.Drawing.Point(64, 16)
        Me.Text29.MaxLength = 30
        Me.Text29.Name = "Text29"
        Me.Text29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text29.Size = New System.Drawing.Size(102, 22)
        Me.Text29.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.Text29, resources.GetString("Text29.ToolTip"))
        '
        'Text26
        '
        Me.Text26.AcceptsReturn = True
        Me.Text26.BackColor = System.Drawing.SystemColors.Window
        Me.Text26.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text26.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text26.Location = New System.Drawing.Point(64, 41)
        Me.Text26.MaxLength = 15
        Me.Text26.Name = "Text26"
        Me.Text26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text26.Size = New System.Drawing.Size(102, 22)
        Me.Text26.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.Text26, "LR/TR/RR Number")
        '
        'Text37
        '
        Me.Text37.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text37.Location = New System.Drawing.Point(90, 66)
        Me.Text37.Name = "Text37"
        Me.Text37.Size = New System.Drawing.Size(438, 28)
        Me.Text37.TabIndex = 6
        Me.Text37.Text = ""
        Me.ToolTip1.SetToolTip(Me.Text37, resources.GetString("Text37.ToolTip"))
        '
        'Text52
        '
        Me.Text52.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text52.Location = New System.Drawing.Point(90, 96)
        Me.Text52.Name = "Text52"
        Me.Text52.Size = New System.Drawing.Size(438, 31)
        Me.Text52.TabIndex = 7
        Me.Text52.Text = ""
        Me.ToolTip1.SetToolTip(Me.Text52, resources.GetString("Text52.ToolTip"))
        '
        'Text48
        '
        Me.Text48.AcceptsReturn = True
        Me.Text48.BackColor = System.Drawing.SystemColors.Window
        Me.Text48.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text48.Enabled = False
        Me.Text48.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text48.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text48.Location = New System.Drawing.Point(296, 72)
        Me.Text48.MaxLength = 14
        Me.Text48.Name = "Text48"
        Me.Text48.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text48.Size = New System.Drawing.Size(73, 20)
        Me.Text48.TabIndex = 75
        Me.ToolTip1.SetToolTip(Me.Text48, "Total Adjusted Amount In This Invoice.")
        '
        'Text47
        '
        Me.Text47.AcceptsReturn = True
        Me.Text47.BackColor = System.Drawing.SystemColors.Window
        Me.Text47.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text47.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text47.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text47.Location = New System.Drawing.Point(384, 16)
        Me.Text47.MaxLength = 14
        Me.Text47.Name = "Text47"
        Me.Text47.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text47.Size = New System.Drawing.Size(73, 20)
        Me.Text47.TabIndex = 55
        Me.ToolTip1.SetToolTip(Me.Text47, "Amount To Be Adjusted In This Invoice (Should Be Less Than Gross Amount)")
        '
        'Command6
        '
        Me.Command6.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(24, Byte), Integer), CType(CType(24, Byte), Integer))
        Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command6.Location = New System.Drawing.Point(456, 12)
        Me.Command6.Name = "Command6"
        Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command6.Size = New System.Drawing.Size(31, 22)
        Me.Command6.TabIndex = 56
        Me.Command6.Text = "&OK"
        Me.ToolTip1.SetToolTip(Me.Command6, "Press Ok To Accept the Adjustment Amount. ")
        Me.Command6.UseVisualStyleBackColor = False
        '
        'Text46
        '
        Me.Text46.AcceptsReturn = True
        Me.Text46.BackColor = System.Drawing.SystemColors.Window
        Me.Text46.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text46.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text46.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text46.Location = New System.Drawing.Point(304, 16)
        Me.Text46.MaxLength = 14
        Me.Text46.Name = "Text46"
        Me.Text46.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text46.Size = New System.Drawing.Size(73, 20)
        Me.Text46.TabIndex = 54
        Me.Text46.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Text46, "Remaining Adjustment Amount.")
        '
        'Text34
        '
        Me.Text34.AcceptsReturn = True
        Me.Text34.BackColor = System.Drawing.SystemColors.Window
        Me.Text34.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text34.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text34.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text34.Location = New System.Drawing.Point(232, 16)
        Me.Text34.MaxLength = 14
        Me.Text34.Name = "Text34"
        Me.Text34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text34.Size = New System.Drawing.Size(65, 20)
        Me.Text34.TabIndex = 53
        Me.Text34.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Text34, "Previous Adjustment.")
        '
        'Text27
        '
        Me.Text27.AcceptsReturn = True
        Me.Text27.BackColor = System.Drawing.SystemColors.Window
        Me.Text27.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text27.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text27.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text27.Location = New System.Drawing.Point(160, 16)
        Me.Text27.MaxLength = 14
        Me.Text27.Name = "Text27"
        Me.Text27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text27.Size = New System.Drawing.Size(65, 20)
        Me.Text27.TabIndex = 52
        Me.Text27.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Text27, "Credit Amount.")
        '
        'List19
        '
        Me.List19.BackColor = System.Drawing.SystemColors.Window
        Me.List19.Cursor = System.Windows.Forms.Cursors.Default
        Me.List19.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List19.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List19.ItemHeight = 14
        Me.List19.Location = New System.Drawing.Point(8, 48)
        Me.List19.Name = "List19"
        Me.List19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List19.Size = New System.Drawing.Size(65, 46)
        Me.List19.TabIndex = 72
        Me.List19.TabStop = False
        Me.ToolTip1.SetToolTip(Me.List19, "Double Click Or Enter To Select The Product For Modification. Up & Down Arrow K" &
        "ey To Move.")
        '
        'Combo3
        '
        Me.Combo3.BackColor = System.Drawing.SystemColors.Window
        Me.Combo3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo3.Location = New System.Drawing.Point(8, 16)
        Me.Combo3.Name = "Combo3"
        Me.Combo3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo3.Size = New System.Drawing.Size(65, 22)
        Me.Combo3.TabIndex = 50
        Me.ToolTip1.SetToolTip(Me.Combo3, "Credit No To Be Adjusted.")
        '
        'Command12
        '
        Me.Command12.BackColor = System.Drawing.Color.Lime
        Me.Command12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Command12.Font = New System.Drawing.Font("Webdings", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command12.Location = New System.Drawing.Point(540, 224)
        Me.Command12.Name = "Command12"
        Me.Command12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command12.Size = New System.Drawing.Size(21, 25)
        Me.Command12.TabIndex = 20
        Me.Command12.TabStop = False
        Me.Command12.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command12, "Click Here To Add New Godown ")
        Me.Command12.UseVisualStyleBackColor = False
        '
        'Command11
        '
        Me.Command11.BackColor = System.Drawing.Color.Lime
        Me.Command11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Command11.Font = New System.Drawing.Font("Webdings", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command11.Location = New System.Drawing.Point(179, 224)
        Me.Command11.Name = "Command11"
        Me.Command11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command11.Size = New System.Drawing.Size(21, 25)
        Me.Command11.TabIndex = 14
        Me.Command11.TabStop = False
        Me.Command11.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command11, "Click Here To Add New Tax ")
        Me.Command11.UseVisualStyleBackColor = False
        '
        'TextPrd
        '
        Me.TextPrd.AcceptsReturn = True
        Me.TextPrd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextPrd.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextPrd.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextPrd.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextPrd.Location = New System.Drawing.Point(8, 32)
        Me.TextPrd.MaxLength = 0
        Me.TextPrd.Name = "TextPrd"
        Me.TextPrd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextPrd.Size = New System.Drawing.Size(177, 22)
        Me.TextPrd.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.TextPrd, "CTRL - D For Details About Product. Press Enter For Batch Wise Product Selection." &
        " Ctrl+E for Previous Sample Detail  & Ctrl +F for Show Sample Allocation")
        '
        'Command19
        '
        Me.Command19.BackColor = System.Drawing.Color.Lime
        Me.Command19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command19.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Command19.Font = New System.Drawing.Font("Webdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command19.Location = New System.Drawing.Point(185, 30)
        Me.Command19.Name = "Command19"
        Me.Command19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command19.Size = New System.Drawing.Size(20, 25)
        Me.Command19.TabIndex = 1
        Me.Command19.TabStop = False
        Me.Command19.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command19, "Click Here To Add New Description ")
        Me.Command19.UseVisualStyleBackColor = False
        '
        'Text21
        '
        Me.Text21.AllowPromptAsInput = False
        Me.Text21.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text21.Location = New System.Drawing.Point(6, 223)
        Me.Text21.Mask = "##/####"
        Me.Text21.Name = "Text21"
        Me.Text21.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.Text21.Size = New System.Drawing.Size(74, 22)
        Me.Text21.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.Text21, "Expiry Date [MM/YYYY Format]")
        '
        'Text51
        '
        Me.Text51.AcceptsReturn = True
        Me.Text51.BackColor = System.Drawing.SystemColors.Window
        Me.Text51.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text51.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text51.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text51.Location = New System.Drawing.Point(207, 32)
        Me.Text51.MaxLength = 20
        Me.Text51.Name = "Text51"
        Me.Text51.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text51.Size = New System.Drawing.Size(64, 22)
        Me.Text51.TabIndex = 2
        Me.Text51.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Text51, "Shows The Packing Of The Product.")
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(397, 224)
        Me.Text1.MaxLength = 20
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(74, 20)
        Me.Text1.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.Text1, "1.Batch To Print Is For To Change The Batch No. In Printing Not In DataBase." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2.Press Ctrl+D Or F11 To Show The Product Information.")
        '
        'Text14
        '
        Me.Text14.AcceptsReturn = True
        Me.Text14.BackColor = System.Drawing.SystemColors.Window
        Me.Text14.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text14.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text14.ForeColor = System.Drawing.Color.Navy
        Me.Text14.Location = New System.Drawing.Point(775, 281)
        Me.Text14.MaxLength = 14
        Me.Text14.Name = "Text14"
        Me.Text14.ReadOnly = True
        Me.Text14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text14.Size = New System.Drawing.Size(119, 24)
        Me.Text14.TabIndex = 24
        Me.Text14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text14, "Gross Value Of Invoice.")
        '
        'Text10
        '
        Me.Text10.AcceptsReturn = True
        Me.Text10.BackColor = System.Drawing.SystemColors.Window
        Me.Text10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text10.Location = New System.Drawing.Point(526, 287)
        Me.Text10.MaxLength = 14
        Me.Text10.Name = "Text10"
        Me.Text10.ReadOnly = True
        Me.Text10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text10.Size = New System.Drawing.Size(65, 22)
        Me.Text10.TabIndex = 23
        Me.Text10.TabStop = False
        Me.Text10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text10, "Total Cash Discount.")
        '
        'Text11
        '
        Me.Text11.AcceptsReturn = True
        Me.Text11.BackColor = System.Drawing.SystemColors.Window
        Me.Text11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text11.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text11.Location = New System.Drawing.Point(472, 288)
        Me.Text11.MaxLength = 14
        Me.Text11.Name = "Text11"
        Me.Text11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text11.Size = New System.Drawing.Size(33, 20)
        Me.Text11.TabIndex = 22
        Me.ToolTip1.SetToolTip(Me.Text11, "Cash Discount In Percent For Calculation On (Net Amount + Tax Prod. Wise - Dis. P" &
        "rod. Wise) ")
        '
        'Text31
        '
        Me.Text31.AcceptsReturn = True
        Me.Text31.BackColor = System.Drawing.SystemColors.Window
        Me.Text31.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text31.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text31.Location = New System.Drawing.Point(774, 256)
        Me.Text31.MaxLength = 14
        Me.Text31.Name = "Text31"
        Me.Text31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text31.Size = New System.Drawing.Size(120, 22)
        Me.Text31.TabIndex = 25
        Me.Text31.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text31, "Other Adjustment In (-, +)")
        '
        'Text4
        '
        Me.Text4.AcceptsReturn = True
        Me.Text4.BackColor = System.Drawing.SystemColors.Window
        Me.Text4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text4.Location = New System.Drawing.Point(774, 232)
        Me.Text4.MaxLength = 14
        Me.Text4.Name = "Text4"
        Me.Text4.ReadOnly = True
        Me.Text4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text4.Size = New System.Drawing.Size(120, 22)
        Me.Text4.TabIndex = 24
        Me.Text4.TabStop = False
        Me.Text4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text4, "Total Discount By Product.")
        '
        'Text40
        '
        Me.Text40.AcceptsReturn = True
        Me.Text40.BackColor = System.Drawing.SystemColors.Window
        Me.Text40.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text40.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text40.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text40.Location = New System.Drawing.Point(527, 264)
        Me.Text40.MaxLength = 14
        Me.Text40.Name = "Text40"
        Me.Text40.ReadOnly = True
        Me.Text40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text40.Size = New System.Drawing.Size(64, 20)
        Me.Text40.TabIndex = 21
        Me.Text40.TabStop = False
        Me.Text40.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text40, "Total Tax Amount By Product.")
        '
        'Text12
        '
        Me.Text12.AcceptsReturn = True
        Me.Text12.BackColor = System.Drawing.SystemColors.Window
        Me.Text12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text12.Location = New System.Drawing.Point(774, 208)
        Me.Text12.MaxLength = 14
        Me.Text12.Name = "Text12"
        Me.Text12.ReadOnly = True
        Me.Text12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text12.Size = New System.Drawing.Size(120, 22)
        Me.Text12.TabIndex = 23
        Me.Text12.TabStop = False
        Me.Text12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text12, "Total Net Amount.")
        '
        'Text20
        '
        Me.Text20.AcceptsReturn = True
        Me.Text20.BackColor = System.Drawing.SystemColors.Window
        Me.Text20.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text20.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text20.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text20.Location = New System.Drawing.Point(83, 248)
        Me.Text20.MaxLength = 10
        Me.Text20.Name = "Text20"
        Me.Text20.ReadOnly = True
        Me.Text20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text20.Size = New System.Drawing.Size(49, 20)
        Me.Text20.TabIndex = 120
        Me.Text20.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Text20, "No. Of Product Has Been Selected In Invoice.")
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.Color.Lime
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(562, 205)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(36, 23)
        Me.Command1.TabIndex = 21
        Me.Command1.Text = "&Ok"
        Me.ToolTip1.SetToolTip(Me.Command1, "Press OK Button To Accept This Product Selection.")
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Text9
        '
        Me.Text9.AcceptsReturn = True
        Me.Text9.BackColor = System.Drawing.SystemColors.Window
        Me.Text9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text9.Location = New System.Drawing.Point(772, 31)
        Me.Text9.MaxLength = 14
        Me.Text9.Name = "Text9"
        Me.Text9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text9.Size = New System.Drawing.Size(122, 22)
        Me.Text9.TabIndex = 10
        Me.Text9.TabStop = False
        Me.Text9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text9, "Amount For This Product (With Out Tax Discount)")
        '
        'Text41
        '
        Me.Text41.AcceptsReturn = True
        Me.Text41.BackColor = System.Drawing.SystemColors.Window
        Me.Text41.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text41.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text41.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text41.Location = New System.Drawing.Point(319, 224)
        Me.Text41.MaxLength = 14
        Me.Text41.Name = "Text41"
        Me.Text41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text41.Size = New System.Drawing.Size(76, 20)
        Me.Text41.TabIndex = 17
        Me.Text41.TabStop = False
        Me.Text41.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text41, "In Trade Rate Calculation (Actual Rate)")
        '
        'Text42
        '
        Me.Text42.AcceptsReturn = True
        Me.Text42.BackColor = System.Drawing.SystemColors.Window
        Me.Text42.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text42.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text42.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text42.Location = New System.Drawing.Point(262, 224)
        Me.Text42.MaxLength = 15
        Me.Text42.Name = "Text42"
        Me.Text42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text42.Size = New System.Drawing.Size(56, 20)
        Me.Text42.TabIndex = 16
        Me.Text42.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Text42, "CTRL - D To Calculate The Rate By Inclusive Free Quantity.")
        '
        'Combo10
        '
        Me.Combo10.BackColor = System.Drawing.SystemColors.Window
        Me.Combo10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo10.DropDownHeight = 200
        Me.Combo10.DropDownWidth = 100
        Me.Combo10.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo10.IntegralHeight = False
        Me.Combo10.Location = New System.Drawing.Point(127, 223)
        Me.Combo10.Name = "Combo10"
        Me.Combo10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo10.Size = New System.Drawing.Size(67, 22)
        Me.Combo10.TabIndex = 13
        Me.Combo10.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Combo10, "Tax Plan ( CTRL - D For Clarifictaion Of Tax Plan).")
        '
        'Text33
        '
        Me.Text33.AcceptsReturn = True
        Me.Text33.BackColor = System.Drawing.SystemColors.Window
        Me.Text33.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text33.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text33.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text33.Location = New System.Drawing.Point(82, 224)
        Me.Text33.MaxLength = 14
        Me.Text33.Name = "Text33"
        Me.Text33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text33.Size = New System.Drawing.Size(44, 20)
        Me.Text33.TabIndex = 12
        Me.Text33.TabStop = False
        Me.Text33.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text33, "Discount Total On This Product.")
        '
        'Text32
        '
        Me.Text32.AcceptsReturn = True
        Me.Text32.BackColor = System.Drawing.SystemColors.Window
        Me.Text32.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text32.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text32.Location = New System.Drawing.Point(702, 31)
        Me.Text32.MaxLength = 14
        Me.Text32.Name = "Text32"
        Me.Text32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text32.Size = New System.Drawing.Size(68, 22)
        Me.Text32.TabIndex = 9
        Me.Text32.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text32, "Discount Percentage From The Master Or User Can Modify. (For Discount See The Di" &
        "scount Master)")
        '
        'Text45
        '
        Me.Text45.AcceptsReturn = True
        Me.Text45.BackColor = System.Drawing.SystemColors.Window
        Me.Text45.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text45.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text45.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text45.Location = New System.Drawing.Point(555, 31)
        Me.Text45.MaxLength = 14
        Me.Text45.Name = "Text45"
        Me.Text45.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text45.Size = New System.Drawing.Size(55, 22)
        Me.Text45.TabIndex = 7
        Me.Text45.Text = "0"
        Me.Text45.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text45, "Replacement By The Invoice.")
        '
        'Text8
        '
        Me.Text8.AcceptsReturn = True
        Me.Text8.BackColor = System.Drawing.SystemColors.Window
        Me.Text8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text8.Location = New System.Drawing.Point(612, 31)
        Me.Text8.MaxLength = 14
        Me.Text8.Name = "Text8"
        Me.Text8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text8.Size = New System.Drawing.Size(88, 22)
        Me.Text8.TabIndex = 8
        Me.Text8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text8, "CTRL D For Last Rate For Party")
        '
        'Text43
        '
        Me.Text43.AcceptsReturn = True
        Me.Text43.BackColor = System.Drawing.SystemColors.Window
        Me.Text43.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text43.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text43.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text43.Location = New System.Drawing.Point(343, 31)
        Me.Text43.MaxLength = 14
        Me.Text43.Name = "Text43"
        Me.Text43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text43.Size = New System.Drawing.Size(72, 22)
        Me.Text43.TabIndex = 4
        Me.Text43.TabStop = False
        Me.Text43.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text43, "CTRL - D To Calculate Sale Rate")
        '
        'Text19
        '
        Me.Text19.AcceptsReturn = True
        Me.Text19.BackColor = System.Drawing.SystemColors.Window
        Me.Text19.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text19.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text19.Location = New System.Drawing.Point(495, 31)
        Me.Text19.MaxLength = 10
        Me.Text19.Name = "Text19"
        Me.Text19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text19.Size = New System.Drawing.Size(58, 22)
        Me.Text19.TabIndex = 6
        Me.Text19.Text = "0"
        Me.Text19.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.Text19, "CTRL + D For Fraction Management")
        '
        'Text13
        '
        Me.Text13.AcceptsReturn = True
        Me.Text13.BackColor = System.Drawing.SystemColors.Window
        Me.Text13.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text13.Location = New System.Drawing.Point(272, 31)
        Me.Text13.MaxLength = 20
        Me.Text13.Name = "Text13"
        Me.Text13.ReadOnly = True
        Me.Text13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text13.Size = New System.Drawing.Size(69, 22)
        Me.Text13.TabIndex = 3
        Me.Text13.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Text13, "Batch No. Is Essential.")
        '
        'Text23
        '
        Me.Text23.AcceptsReturn = True
        Me.Text23.BackColor = System.Drawing.SystemColors.Window
        Me.Text23.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text23.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text23.Location = New System.Drawing.Point(417, 31)
        Me.Text23.MaxLength = 10
        Me.Text23.Name = "Text23"
        Me.Text23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text23.Size = New System.Drawing.Size(76, 22)
        Me.Text23.TabIndex = 5
        Me.Text23.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.Text23, "CTRL - D For Sale On Trade Rate.")
        '
        'Combo8
        '
        Me.Combo8.BackColor = System.Drawing.SystemColors.Window
        Me.Combo8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo8.DropDownHeight = 200
        Me.Combo8.DropDownWidth = 100
        Me.Combo8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo8.IntegralHeight = False
        Me.Combo8.Location = New System.Drawing.Point(472, 223)
        Me.Combo8.Name = "Combo8"
        Me.Combo8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo8.Size = New System.Drawing.Size(90, 22)
        Me.Combo8.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.Combo8, "Godown ( CTRL - D For Clarifictaion Of Godown).")
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label46.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label46.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label46.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label46.Location = New System.Drawing.Point(304, 251)
        Me.Label46.Name = "Label46"
        Me.Label46.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label46.Size = New System.Drawing.Size(57, 17)
        Me.Label46.TabIndex = 130
        Me.ToolTip1.SetToolTip(Me.Label46, "Shows The Quantity of Product Of The Free Scheme.")
        '
        'Label44
        '
        Me.Label44.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label44.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label44.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label44.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label44.Location = New System.Drawing.Point(136, 251)
        Me.Label44.Name = "Label44"
        Me.Label44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label44.Size = New System.Drawing.Size(161, 17)
        Me.Label44.TabIndex = 129
        Me.ToolTip1.SetToolTip(Me.Label44, "Shows The Product Of The Free Scheme.")
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(407, 290)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(64, 18)
        Me.Label8.TabIndex = 126
        Me.Label8.Text = "Discount"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label8, "Bill wise Discount")
        '
        'TxtQty
        '
        Me.TxtQty.Location = New System.Drawing.Point(83, 271)
        Me.TxtQty.Multiline = True
        Me.TxtQty.Name = "TxtQty"
        Me.TxtQty.Size = New System.Drawing.Size(50, 20)
        Me.TxtQty.TabIndex = 163
        Me.ToolTip1.SetToolTip(Me.TxtQty, "Current Quantity Of The Product")
        '
        'Textprddetail
        '
        Me.Textprddetail.AcceptsReturn = True
        Me.Textprddetail.BackColor = System.Drawing.SystemColors.Window
        Me.Textprddetail.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Textprddetail.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Textprddetail.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Textprddetail.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Textprddetail.Location = New System.Drawing.Point(3, 16)
        Me.Textprddetail.MaxLength = 255
        Me.Textprddetail.Multiline = True
        Me.Textprddetail.Name = "Textprddetail"
        Me.Textprddetail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Textprddetail.Size = New System.Drawing.Size(186, 45)
        Me.Textprddetail.TabIndex = 30
        Me.ToolTip1.SetToolTip(Me.Textprddetail, "1.Please Enter The Product Information." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2.Press End Key To Cursor Move Next Control.")
        '
        'txtListSta
        '
        Me.txtListSta.AcceptsReturn = True
        Me.txtListSta.BackColor = System.Drawing.SystemColors.Window
        Me.txtListSta.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtListSta.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtListSta.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtListSta.Location = New System.Drawing.Point(848, 320)
        Me.txtListSta.MaxLength = 0
        Me.txtListSta.Name = "txtListSta"
        Me.txtListSta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtListSta.Size = New System.Drawing.Size(33, 20)
        Me.txtListSta.TabIndex = 155
        Me.txtListSta.Visible = False
        '
        'txtIndPos
        '
        Me.txtIndPos.AcceptsReturn = True
        Me.txtIndPos.BackColor = System.Drawing.SystemColors.Window
        Me.txtIndPos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtIndPos.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIndPos.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtIndPos.Location = New System.Drawing.Point(555, 551)
        Me.txtIndPos.MaxLength = 0
        Me.txtIndPos.Name = "txtIndPos"
        Me.txtIndPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtIndPos.Size = New System.Drawing.Size(57, 20)
        Me.txtIndPos.TabIndex = 3
        Me.txtIndPos.Visible = False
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
        Me.Frame3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(-179, 67)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(258, 98)
        Me.Frame3.TabIndex = 86
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Selection For Product"
        Me.Frame3.Visible = False
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.SystemColors.Control
        Me.Label36.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label36.Location = New System.Drawing.Point(5, 70)
        Me.Label36.Name = "Label36"
        Me.Label36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label36.Size = New System.Drawing.Size(85, 22)
        Me.Label36.TabIndex = 92
        Me.Label36.Text = "Composition"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.SystemColors.Control
        Me.Label34.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label34.Location = New System.Drawing.Point(5, 43)
        Me.Label34.Name = "Label34"
        Me.Label34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label34.Size = New System.Drawing.Size(85, 22)
        Me.Label34.TabIndex = 90
        Me.Label34.Text = "Company"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.SystemColors.Control
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(6, 18)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(83, 21)
        Me.Label22.TabIndex = 88
        Me.Label22.Text = "Group"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Frame9
        '
        Me.Frame9.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame9.Controls.Add(Me.Text91)
        Me.Frame9.Controls.Add(Me.Text6)
        Me.Frame9.Controls.Add(Me.Text5)
        Me.Frame9.Controls.Add(Me.Label4)
        Me.Frame9.Controls.Add(Me.Label5)
        Me.Frame9.Controls.Add(Me.Combo5)
        Me.Frame9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame9.Location = New System.Drawing.Point(9, -2)
        Me.Frame9.Name = "Frame9"
        Me.Frame9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame9.Size = New System.Drawing.Size(358, 36)
        Me.Frame9.TabIndex = 0
        Me.Frame9.TabStop = False
        '
        'Text91
        '
        Me.Text91.AcceptsReturn = True
        Me.Text91.BackColor = System.Drawing.SystemColors.Window
        Me.Text91.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text91.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text91.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text91.Location = New System.Drawing.Point(128, 22)
        Me.Text91.MaxLength = 0
        Me.Text91.Name = "Text91"
        Me.Text91.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text91.Size = New System.Drawing.Size(17, 20)
        Me.Text91.TabIndex = 1
        Me.Text91.Text = " "
        Me.Text91.Visible = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(143, 11)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(55, 22)
        Me.Label5.TabIndex = 141
        Me.Label5.Text = "Date"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame4.Controls.Add(Me.cmdAddlInfo)
        Me.Frame4.Controls.Add(Me.Combo25)
        Me.Frame4.Controls.Add(Me.Command10)
        Me.Frame4.Controls.Add(Me.Combo7)
        Me.Frame4.Controls.Add(Me.Text3)
        Me.Frame4.Controls.Add(Me.Text2)
        Me.Frame4.Controls.Add(Me.Combo2)
        Me.Frame4.Controls.Add(Me.Label58)
        Me.Frame4.Controls.Add(Me.Label42)
        Me.Frame4.Controls.Add(Me.Label45)
        Me.Frame4.Controls.Add(Me.Label41)
        Me.Frame4.Controls.Add(Me.Label12)
        Me.Frame4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(8, 31)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(359, 139)
        Me.Frame4.TabIndex = 1
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Party Information"
        '
        'cmdAddlInfo
        '
        Me.cmdAddlInfo.BackColor = System.Drawing.Color.Lime
        Me.cmdAddlInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddlInfo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAddlInfo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddlInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAddlInfo.Location = New System.Drawing.Point(269, 107)
        Me.cmdAddlInfo.Name = "cmdAddlInfo"
        Me.cmdAddlInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddlInfo.Size = New System.Drawing.Size(81, 25)
        Me.cmdAddlInfo.TabIndex = 6
        Me.cmdAddlInfo.TabStop = False
        Me.cmdAddlInfo.Text = "Addl Info"
        Me.cmdAddlInfo.UseVisualStyleBackColor = False
        '
        'Label58
        '
        Me.Label58.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label58.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label58.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label58.Location = New System.Drawing.Point(8, 110)
        Me.Label58.Name = "Label58"
        Me.Label58.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label58.Size = New System.Drawing.Size(95, 23)
        Me.Label58.TabIndex = 158
        Me.Label58.Text = "Billing On"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label42.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label42.Location = New System.Drawing.Point(8, 83)
        Me.Label42.Name = "Label42"
        Me.Label42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label42.Size = New System.Drawing.Size(95, 22)
        Me.Label42.TabIndex = 144
        Me.Label42.Text = "Head Qtr."
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label45
        '
        Me.Label45.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label45.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label45.Location = New System.Drawing.Point(8, 60)
        Me.Label45.Name = "Label45"
        Me.Label45.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label45.Size = New System.Drawing.Size(95, 20)
        Me.Label45.TabIndex = 96
        Me.Label45.Text = "City"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label41.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label41.Location = New System.Drawing.Point(8, 37)
        Me.Label41.Name = "Label41"
        Me.Label41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label41.Size = New System.Drawing.Size(95, 20)
        Me.Label41.TabIndex = 95
        Me.Label41.Text = "Address"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(8, 15)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(95, 19)
        Me.Label12.TabIndex = 94
        Me.Label12.Text = "Mgt. Personal"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Frame8
        '
        Me.Frame8.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame8.Controls.Add(Me.Text50)
        Me.Frame8.Controls.Add(Me.Combo6)
        Me.Frame8.Controls.Add(Me.List14)
        Me.Frame8.Controls.Add(Me.Command6)
        Me.Frame8.Controls.Add(Me.Text49)
        Me.Frame8.Controls.Add(Me.Text39)
        Me.Frame8.Controls.Add(Me.Text38)
        Me.Frame8.Controls.Add(Me.List13)
        Me.Frame8.Controls.Add(Me.Command8)
        Me.Frame8.Controls.Add(Me.Text36)
        Me.Frame8.Controls.Add(Me.Text28)
        Me.Frame8.Controls.Add(Me.Label52)
        Me.Frame8.Controls.Add(Me.Label48)
        Me.Frame8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame8.Location = New System.Drawing.Point(0, 2)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame8.Size = New System.Drawing.Size(489, 97)
        Me.Frame8.TabIndex = 5
        Me.Frame8.TabStop = False
        Me.Frame8.Text = "PAYMENT NO.      DATE             AMOUNT          P.  ADJ.              REST  " &
    "            AMOUNT"
        Me.Frame8.Visible = False
        '
        'Text50
        '
        Me.Text50.AllowPromptAsInput = False
        Me.Text50.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text50.Location = New System.Drawing.Point(72, 16)
        Me.Text50.Mask = "##/##/####"
        Me.Text50.Name = "Text50"
        Me.Text50.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.Text50.Size = New System.Drawing.Size(89, 22)
        Me.Text50.TabIndex = 58
        '
        'List13
        '
        Me.List13.BackColor = System.Drawing.SystemColors.Window
        Me.List13.Cursor = System.Windows.Forms.Cursors.Default
        Me.List13.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List13.ItemHeight = 14
        Me.List13.Location = New System.Drawing.Point(384, 48)
        Me.List13.Name = "List13"
        Me.List13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List13.Size = New System.Drawing.Size(73, 46)
        Me.List13.TabIndex = 136
        Me.List13.TabStop = False
        '
        'Label52
        '
        Me.Label52.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label52.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label52.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label52.Location = New System.Drawing.Point(208, 72)
        Me.Label52.Name = "Label52"
        Me.Label52.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label52.Size = New System.Drawing.Size(81, 17)
        Me.Label52.TabIndex = 139
        Me.Label52.Text = "Adjusted Amount"
        '
        'Label48
        '
        Me.Label48.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label48.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label48.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label48.Location = New System.Drawing.Point(88, 48)
        Me.Label48.Name = "Label48"
        Me.Label48.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label48.Size = New System.Drawing.Size(114, 41)
        Me.Label48.TabIndex = 138
        Me.Label48.Text = "PAYMENT ADJUSTMENT"
        '
        'Frame7
        '
        Me.Frame7.BackColor = System.Drawing.Color.Red
        Me.Frame7.Controls.Add(Me.Check1)
        Me.Frame7.Controls.Add(Me.Check2)
        Me.Frame7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame7.Location = New System.Drawing.Point(262, 263)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame7.Size = New System.Drawing.Size(140, 49)
        Me.Frame7.TabIndex = 131
        Me.Frame7.TabStop = False
        Me.Frame7.Visible = False
        '
        'Check1
        '
        Me.Check1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Check1.Checked = True
        Me.Check1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.Location = New System.Drawing.Point(3, 9)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(133, 17)
        Me.Check1.TabIndex = 133
        Me.Check1.Text = "Posting In A/C"
        Me.Check1.UseVisualStyleBackColor = False
        '
        'Check2
        '
        Me.Check2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Check2.Checked = True
        Me.Check2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Check2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.Location = New System.Drawing.Point(3, 28)
        Me.Check2.Name = "Check2"
        Me.Check2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check2.Size = New System.Drawing.Size(133, 17)
        Me.Check2.TabIndex = 132
        Me.Check2.Text = "Posting In Report"
        Me.Check2.UseVisualStyleBackColor = False
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.Frame6.CausesValidation = False
        Me.Frame6.Controls.Add(Me.Command9)
        Me.Frame6.Controls.Add(Me.Command5)
        Me.Frame6.Controls.Add(Me.Command7)
        Me.Frame6.Controls.Add(Me.Command3)
        Me.Frame6.Controls.Add(Me.Command4)
        Me.Frame6.Controls.Add(Me.Command2)
        Me.Frame6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame6.Location = New System.Drawing.Point(634, 489)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(283, 59)
        Me.Frame6.TabIndex = 6
        '
        'Timer2
        '
        Me.Timer2.Enabled = True
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 500
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame2.Controls.Add(Me.Frame3)
        Me.Frame2.Controls.Add(Me.Text54)
        Me.Frame2.Controls.Add(Me.Text53)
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
        Me.Frame2.Controls.Add(Me.Text37)
        Me.Frame2.Controls.Add(Me.Text52)
        Me.Frame2.Controls.Add(Me.Label57)
        Me.Frame2.Controls.Add(Me.Label56)
        Me.Frame2.Controls.Add(Me.Label55)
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
        Me.Frame2.Location = New System.Drawing.Point(373, 1)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(544, 168)
        Me.Frame2.TabIndex = 2
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Invoice Information"
        '
        'Text18
        '
        Me.Text18.AllowPromptAsInput = False
        Me.Text18.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text18.Location = New System.Drawing.Point(296, 0)
        Me.Text18.Mask = "##/##/####"
        Me.Text18.Name = "Text18"
        Me.Text18.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.Text18.Size = New System.Drawing.Size(9, 22)
        Me.Text18.TabIndex = 21
        Me.Text18.Visible = False
        '
        'Text22
        '
        Me.Text22.AllowPromptAsInput = False
        Me.Text22.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text22.Location = New System.Drawing.Point(456, 0)
        Me.Text22.Mask = "##/##/####"
        Me.Text22.Name = "Text22"
        Me.Text22.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.Text22.Size = New System.Drawing.Size(9, 22)
        Me.Text22.TabIndex = 20
        Me.Text22.Visible = False
        '
        'Text17
        '
        Me.Text17.AllowPromptAsInput = False
        Me.Text17.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text17.Location = New System.Drawing.Point(416, -8)
        Me.Text17.Mask = "##/##/####"
        Me.Text17.Name = "Text17"
        Me.Text17.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.Text17.Size = New System.Drawing.Size(9, 22)
        Me.Text17.TabIndex = 18
        Me.Text17.Visible = False
        '
        'Label57
        '
        Me.Label57.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label57.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label57.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label57.Location = New System.Drawing.Point(343, 42)
        Me.Label57.Name = "Label57"
        Me.Label57.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label57.Size = New System.Drawing.Size(91, 21)
        Me.Label57.TabIndex = 148
        Me.Label57.Text = "Pvt. Mark"
        '
        'Label56
        '
        Me.Label56.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label56.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label56.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label56.Location = New System.Drawing.Point(6, 131)
        Me.Label56.Name = "Label56"
        Me.Label56.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label56.Size = New System.Drawing.Size(82, 22)
        Me.Label56.TabIndex = 147
        Me.Label56.Text = "Promo Cycle"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label55
        '
        Me.Label55.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label55.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label55.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label55.Location = New System.Drawing.Point(5, 98)
        Me.Label55.Name = "Label55"
        Me.Label55.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label55.Size = New System.Drawing.Size(83, 28)
        Me.Label55.TabIndex = 146
        Me.Label55.Text = "Remarks"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(5, 67)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(83, 27)
        Me.Label11.TabIndex = 99
        Me.Label11.Text = "Remarks"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(272, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(17, 17)
        Me.Label2.TabIndex = 98
        Me.Label2.Text = "Inv. Type"
        Me.Label2.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(312, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(17, 17)
        Me.Label1.TabIndex = 97
        Me.Label1.Text = "Due Date"
        Me.Label1.Visible = False
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label33.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label33.Location = New System.Drawing.Point(168, 42)
        Me.Label33.Name = "Label33"
        Me.Label33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label33.Size = New System.Drawing.Size(78, 21)
        Me.Label33.TabIndex = 85
        Me.Label33.Text = "Date"
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label32.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label32.Location = New System.Drawing.Point(440, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label32.Size = New System.Drawing.Size(9, 17)
        Me.Label32.TabIndex = 84
        Me.Label32.Text = "Date"
        Me.Label32.Visible = False
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.Location = New System.Drawing.Point(400, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label29.Size = New System.Drawing.Size(9, 17)
        Me.Label29.TabIndex = 83
        Me.Label29.Text = "Date"
        Me.Label29.Visible = False
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(424, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(9, 17)
        Me.Label24.TabIndex = 82
        Me.Label24.Text = "Order No."
        Me.Label24.Visible = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(368, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(9, 17)
        Me.Label6.TabIndex = 81
        Me.Label6.Text = "Challan No."
        Me.Label6.Visible = False
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(4, 42)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(58, 21)
        Me.Label25.TabIndex = 80
        Me.Label25.Text = "Lr No."
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label26.Location = New System.Drawing.Point(343, 18)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(91, 21)
        Me.Label26.TabIndex = 79
        Me.Label26.Text = "No.Of Cases"
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(168, 18)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(78, 21)
        Me.Label20.TabIndex = 78
        Me.Label20.Text = "Rd. Permit"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(336, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(9, 17)
        Me.Label7.TabIndex = 77
        Me.Label7.Text = "Bank"
        Me.Label7.Visible = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(4, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(58, 21)
        Me.Label3.TabIndex = 76
        Me.Label3.Text = "Through"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(146, Byte), Integer))
        Me.Frame1.Controls.Add(Me.Text15)
        Me.Frame1.Controls.Add(Me.Text48)
        Me.Frame1.Controls.Add(Me.Text47)
        Me.Frame1.Controls.Add(Me.List20)
        Me.Frame1.Controls.Add(Me.Text46)
        Me.Frame1.Controls.Add(Me.Frame8)
        Me.Frame1.Controls.Add(Me.Text34)
        Me.Frame1.Controls.Add(Me.Text27)
        Me.Frame1.Controls.Add(Me.List19)
        Me.Frame1.Controls.Add(Me.Combo3)
        Me.Frame1.Controls.Add(Me.Label19)
        Me.Frame1.Controls.Add(Me.Label31)
        Me.Frame1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(8, 491)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(489, 97)
        Me.Frame1.TabIndex = 4
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "CREDIT NO.       DATE             AMOUNT           P.  ADJ.              REST   " &
    "      CREDITED AMT."
        Me.Frame1.Visible = False
        '
        'Text15
        '
        Me.Text15.AllowPromptAsInput = False
        Me.Text15.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text15.Location = New System.Drawing.Point(72, 16)
        Me.Text15.Mask = "##/##/####"
        Me.Text15.Name = "Text15"
        Me.Text15.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.Text15.Size = New System.Drawing.Size(89, 22)
        Me.Text15.TabIndex = 51
        '
        'List20
        '
        Me.List20.BackColor = System.Drawing.SystemColors.Window
        Me.List20.Cursor = System.Windows.Forms.Cursors.Default
        Me.List20.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List20.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List20.ItemHeight = 14
        Me.List20.Location = New System.Drawing.Point(376, 48)
        Me.List20.Name = "List20"
        Me.List20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List20.Size = New System.Drawing.Size(73, 46)
        Me.List20.TabIndex = 73
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(88, 48)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(113, 41)
        Me.Label19.TabIndex = 100
        Me.Label19.Text = "CREDIT ADJUSTMENT"
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(146, Byte), Integer))
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label31.Location = New System.Drawing.Point(208, 72)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label31.Size = New System.Drawing.Size(81, 17)
        Me.Label31.TabIndex = 74
        Me.Label31.Text = "Adjusted Amount"
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame5.Controls.Add(Me.Text14)
        Me.Frame5.Controls.Add(Me.GroupBox1)
        Me.Frame5.Controls.Add(Me.Frame7)
        Me.Frame5.Controls.Add(Me.Label62)
        Me.Frame5.Controls.Add(Me.TextBox2)
        Me.Frame5.Controls.Add(Me.TextBox1)
        Me.Frame5.Controls.Add(Me.Label61)
        Me.Frame5.Controls.Add(Me.Label60)
        Me.Frame5.Controls.Add(Me.TxtQty)
        Me.Frame5.Controls.Add(Me.Label59)
        Me.Frame5.Controls.Add(Me.MSHFlexGrid1)
        Me.Frame5.Controls.Add(Me.Command12)
        Me.Frame5.Controls.Add(Me.Panel1)
        Me.Frame5.Controls.Add(Me.Command11)
        Me.Frame5.Controls.Add(Me.Check3)
        Me.Frame5.Controls.Add(Me.Text80)
        Me.Frame5.Controls.Add(Me.TextPrd)
        Me.Frame5.Controls.Add(Me.Command19)
        Me.Frame5.Controls.Add(Me.Text21)
        Me.Frame5.Controls.Add(Me.Text51)
        Me.Frame5.Controls.Add(Me.Text1)
        Me.Frame5.Controls.Add(Me.Text10)
        Me.Frame5.Controls.Add(Me.Text11)
        Me.Frame5.Controls.Add(Me.Text31)
        Me.Frame5.Controls.Add(Me.Text4)
        Me.Frame5.Controls.Add(Me.Text40)
        Me.Frame5.Controls.Add(Me.Text12)
        Me.Frame5.Controls.Add(Me.Text20)
        Me.Frame5.Controls.Add(Me.Command1)
        Me.Frame5.Controls.Add(Me.Text9)
        Me.Frame5.Controls.Add(Me.Text41)
        Me.Frame5.Controls.Add(Me.Text42)
        Me.Frame5.Controls.Add(Me.Text35)
        Me.Frame5.Controls.Add(Me.Combo10)
        Me.Frame5.Controls.Add(Me.Text33)
        Me.Frame5.Controls.Add(Me.Text32)
        Me.Frame5.Controls.Add(Me.Text45)
        Me.Frame5.Controls.Add(Me.Text8)
        Me.Frame5.Controls.Add(Me.Text43)
        Me.Frame5.Controls.Add(Me.Text19)
        Me.Frame5.Controls.Add(Me.Text13)
        Me.Frame5.Controls.Add(Me.Text23)
        Me.Frame5.Controls.Add(Me.Combo8)
        Me.Frame5.Controls.Add(Me.Label47)
        Me.Frame5.Controls.Add(Me.Label43)
        Me.Frame5.Controls.Add(Me.Label53)
        Me.Frame5.Controls.Add(Me.Label46)
        Me.Frame5.Controls.Add(Me.Label44)
        Me.Frame5.Controls.Add(Me.Label8)
        Me.Frame5.Controls.Add(Me.Label9)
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
        Me.Frame5.Controls.Add(Me.Label54)
        Me.Frame5.Controls.Add(Me.Label17)
        Me.Frame5.Controls.Add(Me.Label14)
        Me.Frame5.Controls.Add(Me.Label16)
        Me.Frame5.Controls.Add(Me.Label28)
        Me.Frame5.Controls.Add(Me.Label21)
        Me.Frame5.Controls.Add(Me.Label15)
        Me.Frame5.Controls.Add(Me.Label13)
        Me.Frame5.Controls.Add(Me.Grid1)
        Me.Frame5.Controls.Add(Me.MSHFlexList)
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(8, 170)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(909, 318)
        Me.Frame5.TabIndex = 3
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "Product Information"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.Textprddetail)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox1.Location = New System.Drawing.Point(64, 251)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox1.Size = New System.Drawing.Size(193, 65)
        Me.GroupBox1.TabIndex = 226
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Product Information"
        Me.GroupBox1.Visible = False
        '
        'Label62
        '
        Me.Label62.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label62.Enabled = False
        Me.Label62.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label62.Location = New System.Drawing.Point(136, 273)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(109, 19)
        Me.Label62.TabIndex = 168
        Me.Label62.Text = "Net Rate && Amt."
        '
        'TextBox2
        '
        Me.TextBox2.AcceptsReturn = True
        Me.TextBox2.Location = New System.Drawing.Point(307, 271)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(54, 20)
        Me.TextBox2.TabIndex = 167
        '
        'TextBox1
        '
        Me.TextBox1.AcceptsReturn = True
        Me.TextBox1.Location = New System.Drawing.Point(247, 271)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(58, 20)
        Me.TextBox1.TabIndex = 166
        '
        'Label61
        '
        Me.Label61.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label61.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label61.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label61.Location = New System.Drawing.Point(82, 294)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(279, 19)
        Me.Label61.TabIndex = 165
        '
        'Label60
        '
        Me.Label60.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label60.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label60.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label60.Location = New System.Drawing.Point(5, 294)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(74, 19)
        Me.Label60.TabIndex = 164
        Me.Label60.Text = "Company"
        '
        'Label59
        '
        Me.Label59.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label59.Enabled = False
        Me.Label59.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.Location = New System.Drawing.Point(6, 272)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(73, 18)
        Me.Label59.TabIndex = 162
        Me.Label59.Text = "Stock Qty"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.DataSource = Nothing
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(8, 57)
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.OcxState = CType(resources.GetObject("MSHFlexGrid1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(886, 145)
        Me.MSHFlexGrid1.TabIndex = 102
        Me.MSHFlexGrid1.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label27)
        Me.Panel1.Location = New System.Drawing.Point(652, 282)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(120, 25)
        Me.Panel1.TabIndex = 161
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Navy
        Me.Label27.Location = New System.Drawing.Point(2, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(117, 21)
        Me.Label27.TabIndex = 127
        Me.Label27.Text = "Grand Total"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Check3
        '
        Me.Check3.BackColor = System.Drawing.SystemColors.Control
        Me.Check3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check3.Location = New System.Drawing.Point(136, 16)
        Me.Check3.Name = "Check3"
        Me.Check3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check3.Size = New System.Drawing.Size(25, 17)
        Me.Check3.TabIndex = 154
        Me.Check3.UseVisualStyleBackColor = False
        Me.Check3.Visible = False
        '
        'Text80
        '
        Me.Text80.AcceptsReturn = True
        Me.Text80.BackColor = System.Drawing.SystemColors.Window
        Me.Text80.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text80.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text80.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text80.Location = New System.Drawing.Point(176, 8)
        Me.Text80.MaxLength = 0
        Me.Text80.Name = "Text80"
        Me.Text80.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text80.Size = New System.Drawing.Size(25, 20)
        Me.Text80.TabIndex = 152
        Me.Text80.Visible = False
        '
        'Text35
        '
        Me.Text35.AcceptsReturn = True
        Me.Text35.BackColor = System.Drawing.SystemColors.Window
        Me.Text35.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text35.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text35.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text35.Location = New System.Drawing.Point(200, 224)
        Me.Text35.MaxLength = 14
        Me.Text35.Name = "Text35"
        Me.Text35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text35.Size = New System.Drawing.Size(60, 20)
        Me.Text35.TabIndex = 15
        Me.Text35.TabStop = False
        Me.Text35.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label47
        '
        Me.Label47.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label47.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label47.Location = New System.Drawing.Point(397, 204)
        Me.Label47.Name = "Label47"
        Me.Label47.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label47.Size = New System.Drawing.Size(74, 17)
        Me.Label47.TabIndex = 160
        Me.Label47.Text = "Batch  Print"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label43
        '
        Me.Label43.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label43.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label43.Location = New System.Drawing.Point(473, 204)
        Me.Label43.Name = "Label43"
        Me.Label43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label43.Size = New System.Drawing.Size(74, 17)
        Me.Label43.TabIndex = 145
        Me.Label43.Text = "Godown"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label53
        '
        Me.Label53.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label53.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label53.Location = New System.Drawing.Point(207, 14)
        Me.Label53.Name = "Label53"
        Me.Label53.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label53.Size = New System.Drawing.Size(63, 17)
        Me.Label53.TabIndex = 143
        Me.Label53.Text = "Packing"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Enabled = False
        Me.Label9.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(505, 290)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(20, 19)
        Me.Label9.TabIndex = 125
        Me.Label9.Text = "%"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label35.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label35.Location = New System.Drawing.Point(653, 256)
        Me.Label35.Name = "Label35"
        Me.Label35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label35.Size = New System.Drawing.Size(118, 22)
        Me.Label35.TabIndex = 124
        Me.Label35.Text = "Other Adj."
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label30.Location = New System.Drawing.Point(653, 233)
        Me.Label30.Name = "Label30"
        Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label30.Size = New System.Drawing.Size(118, 20)
        Me.Label30.TabIndex = 123
        Me.Label30.Text = "Discount By Prod."
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label49
        '
        Me.Label49.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label49.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label49.Location = New System.Drawing.Point(407, 266)
        Me.Label49.Name = "Label49"
        Me.Label49.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label49.Size = New System.Drawing.Size(118, 19)
        Me.Label49.TabIndex = 122
        Me.Label49.Text = "Tax Product Wise"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(653, 209)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(118, 20)
        Me.Label23.TabIndex = 121
        Me.Label23.Text = "Amount"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Enabled = False
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(6, 250)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(73, 18)
        Me.Label10.TabIndex = 119
        Me.Label10.Text = "No. of Item"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(772, 14)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(122, 17)
        Me.Label18.TabIndex = 118
        Me.Label18.Text = "Amount"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label50.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label50.Location = New System.Drawing.Point(319, 204)
        Me.Label50.Name = "Label50"
        Me.Label50.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label50.Size = New System.Drawing.Size(77, 17)
        Me.Label50.TabIndex = 117
        Me.Label50.Text = "Actual Rate"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label51
        '
        Me.Label51.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label51.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label51.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label51.Location = New System.Drawing.Point(261, 204)
        Me.Label51.Name = "Label51"
        Me.Label51.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label51.Size = New System.Drawing.Size(56, 17)
        Me.Label51.TabIndex = 116
        Me.Label51.Text = "Scheme"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label37.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label37.Location = New System.Drawing.Point(200, 204)
        Me.Label37.Name = "Label37"
        Me.Label37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label37.Size = New System.Drawing.Size(60, 17)
        Me.Label37.TabIndex = 115
        Me.Label37.Text = "Tax Amt."
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label38
        '
        Me.Label38.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label38.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label38.Location = New System.Drawing.Point(128, 204)
        Me.Label38.Name = "Label38"
        Me.Label38.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label38.Size = New System.Drawing.Size(66, 17)
        Me.Label38.TabIndex = 114
        Me.Label38.Text = "Tax"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label39.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label39.Location = New System.Drawing.Point(82, 204)
        Me.Label39.Name = "Label39"
        Me.Label39.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label39.Size = New System.Drawing.Size(45, 17)
        Me.Label39.TabIndex = 113
        Me.Label39.Text = "Disc."
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label40.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label40.Location = New System.Drawing.Point(702, 14)
        Me.Label40.Name = "Label40"
        Me.Label40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label40.Size = New System.Drawing.Size(68, 17)
        Me.Label40.TabIndex = 112
        Me.Label40.Text = "Disc %"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label54
        '
        Me.Label54.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label54.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label54.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label54.Location = New System.Drawing.Point(555, 14)
        Me.Label54.Name = "Label54"
        Me.Label54.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label54.Size = New System.Drawing.Size(55, 17)
        Me.Label54.TabIndex = 111
        Me.Label54.Text = "Rpl."
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(612, 14)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(88, 17)
        Me.Label17.TabIndex = 110
        Me.Label17.Text = "Rate"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(495, 14)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(58, 17)
        Me.Label14.TabIndex = 109
        Me.Label14.Text = "Free"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(418, 14)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(75, 17)
        Me.Label16.TabIndex = 108
        Me.Label16.Text = "Quantity"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label28.Location = New System.Drawing.Point(343, 14)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(72, 17)
        Me.Label28.TabIndex = 107
        Me.Label28.Text = "MRP"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(6, 204)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(73, 17)
        Me.Label21.TabIndex = 106
        Me.Label21.Text = "Exp. Date"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(272, 14)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(69, 17)
        Me.Label15.TabIndex = 105
        Me.Label15.Text = "Batch No."
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(8, 14)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(196, 17)
        Me.Label13.TabIndex = 104
        Me.Label13.Text = "Description"
        '
        'Grid1
        '
        Me.Grid1.DataSource = Nothing
        Me.Grid1.Location = New System.Drawing.Point(10, 59)
        Me.Grid1.Name = "Grid1"
        Me.Grid1.OcxState = CType(resources.GetObject("Grid1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.Grid1.Size = New System.Drawing.Size(883, 137)
        Me.Grid1.TabIndex = 103
        Me.Grid1.Visible = False
        '
        'MSHFlexList
        '
        Me.MSHFlexList.DataSource = Nothing
        Me.MSHFlexList.Location = New System.Drawing.Point(8, 57)
        Me.MSHFlexList.Name = "MSHFlexList"
        Me.MSHFlexList.OcxState = CType(resources.GetObject("MSHFlexList.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexList.Size = New System.Drawing.Size(886, 145)
        Me.MSHFlexList.TabIndex = 31
        Me.MSHFlexList.TabStop = False
        '
        'Form305
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(984, 717)
        Me.ControlBox = False
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.txtListSta)
        Me.Controls.Add(Me.txtIndPos)
        Me.Controls.Add(Me.Frame9)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.Frame6)
        Me.Controls.Add(Me.Frame2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(4, 27)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form305"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "SAMPLE DISTRIBUTION"
        Me.Frame3.ResumeLayout(False)
        Me.Frame9.ResumeLayout(False)
        Me.Frame9.PerformLayout()
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me.Frame8.ResumeLayout(False)
        Me.Frame8.PerformLayout()
        Me.Frame7.ResumeLayout(False)
        Me.Frame6.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.Frame5.ResumeLayout(False)
        Me.Frame5.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
