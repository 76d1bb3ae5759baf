<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SK_FrmDiscountMaster
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SK_FrmDiscountMaster))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MaskFromDate = New System.Windows.Forms.MaskedTextBox()
        Me.MaskToDate = New System.Windows.Forms.MaskedTextBox()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command7 = New System.Windows.Forms.Button()
        Me.txttaxplan = New System.Windows.Forms.TextBox()
        Me.txtLabel4 = New System.Windows.Forms.TextBox()
        Me.txtLabel3 = New System.Windows.Forms.TextBox()
        Me.txtlabel2 = New System.Windows.Forms.TextBox()
        Me.txtlabel1 = New System.Windows.Forms.TextBox()
        Me.Command6 = New System.Windows.Forms.Button()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Command9 = New System.Windows.Forms.Button()
        Me.txtToQty = New System.Windows.Forms.TextBox()
        Me.txtFromQty = New System.Windows.Forms.TextBox()
        Me.cbQuantity = New System.Windows.Forms.CheckBox()
        Me.Text22 = New System.Windows.Forms.TextBox()
        Me.Text21 = New System.Windows.Forms.TextBox()
        Me.Check2 = New System.Windows.Forms.CheckBox()
        Me.Text20 = New System.Windows.Forms.TextBox()
        Me.Text15 = New System.Windows.Forms.TextBox()
        Me.Text14 = New System.Windows.Forms.TextBox()
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.Text6 = New System.Windows.Forms.TextBox()
        Me.Text7 = New System.Windows.Forms.TextBox()
        Me.Text8 = New System.Windows.Forms.TextBox()
        Me.Text9 = New System.Windows.Forms.TextBox()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me.Text11 = New System.Windows.Forms.TextBox()
        Me.Text12 = New System.Windows.Forms.TextBox()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.BtnApply = New System.Windows.Forms.Button()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.cmdMultiDiscount1 = New System.Windows.Forms.ComboBox()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.ChkUseMultiDiscount = New System.Windows.Forms.CheckBox()
        Me.ChkStopDiscount = New System.Windows.Forms.CheckBox()
        Me.txtbxRemark = New System.Windows.Forms.TextBox()
        Me.lblRemark = New System.Windows.Forms.Label()
        Me.txtCash2 = New System.Windows.Forms.TextBox()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.lblCash2 = New System.Windows.Forms.Label()
        Me.FrameSubgroup = New System.Windows.Forms.GroupBox()
        Me.txtlabel4No = New System.Windows.Forms.TextBox()
        Me.txtlabel3No = New System.Windows.Forms.TextBox()
        Me.txtlabel2No = New System.Windows.Forms.TextBox()
        Me.txtlabel1No = New System.Windows.Forms.TextBox()
        Me._Label77_1 = New System.Windows.Forms.Label()
        Me._Label77_2 = New System.Windows.Forms.Label()
        Me._Label77_3 = New System.Windows.Forms.Label()
        Me._Label77_4 = New System.Windows.Forms.Label()
        Me.Text19 = New System.Windows.Forms.TextBox()
        Me.Text18 = New System.Windows.Forms.TextBox()
        Me.Text17 = New System.Windows.Forms.TextBox()
        Me.Text16 = New System.Windows.Forms.TextBox()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.lblToQty = New System.Windows.Forms.Label()
        Me.lblFromQty = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Frame10 = New System.Windows.Forms.GroupBox()
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label77 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Frame1.SuspendLayout()
        Me.FrameSubgroup.SuspendLayout()
        Me.Frame10.SuspendLayout()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label77, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "Discount Master"
        '
        'MaskFromDate
        '
        Me.MaskFromDate.AllowPromptAsInput = False
        Me.MaskFromDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MaskFromDate.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskFromDate.Location = New System.Drawing.Point(522, 113)
        Me.MaskFromDate.Mask = "##/##/####"
        Me.MaskFromDate.Name = "MaskFromDate"
        Me.MaskFromDate.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskFromDate.Size = New System.Drawing.Size(89, 22)
        Me.MaskFromDate.TabIndex = 26
        Me.ToolTip1.SetToolTip(Me.MaskFromDate, "Enter From Date of Discount In 'dd/MM/yyyy' Format")
        '
        'MaskToDate
        '
        Me.MaskToDate.AllowPromptAsInput = False
        Me.MaskToDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MaskToDate.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskToDate.Location = New System.Drawing.Point(615, 113)
        Me.MaskToDate.Mask = "##/##/####"
        Me.MaskToDate.Name = "MaskToDate"
        Me.MaskToDate.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskToDate.Size = New System.Drawing.Size(91, 22)
        Me.MaskToDate.TabIndex = 27
        Me.ToolTip1.SetToolTip(Me.MaskToDate, "Enter To Date of Discount In 'dd/MM/yyyy' Format")
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.Color.Lime
        Me.Command2.CausesValidation = False
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(715, 624)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(117, 25)
        Me.Command2.TabIndex = 30
        Me.Command2.Text = "&Close"
        Me.ToolTip1.SetToolTip(Me.Command2, "Press Enter /Alt+R/Alt+C(Form close.)")
        Me.Command2.UseVisualStyleBackColor = False
        '
        'Command7
        '
        Me.Command7.BackColor = System.Drawing.Color.Lime
        Me.Command7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command7.Font = New System.Drawing.Font("Webdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command7.Location = New System.Drawing.Point(660, 28)
        Me.Command7.Name = "Command7"
        Me.Command7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command7.Size = New System.Drawing.Size(21, 23)
        Me.Command7.TabIndex = 80
        Me.Command7.TabStop = False
        Me.Command7.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command7, "Create New Taxplan")
        Me.Command7.UseVisualStyleBackColor = False
        Me.Command7.Visible = False
        '
        'txttaxplan
        '
        Me.txttaxplan.AcceptsReturn = True
        Me.txttaxplan.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txttaxplan.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txttaxplan.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txttaxplan.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txttaxplan.Location = New System.Drawing.Point(594, 29)
        Me.txttaxplan.MaxLength = 0
        Me.txttaxplan.Name = "txttaxplan"
        Me.txttaxplan.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txttaxplan.Size = New System.Drawing.Size(88, 22)
        Me.txttaxplan.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.txttaxplan, "Press Enter to View Taxplan Name.")
        '
        'txtLabel4
        '
        Me.txtLabel4.AcceptsReturn = True
        Me.txtLabel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtLabel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLabel4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLabel4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLabel4.Location = New System.Drawing.Point(462, 33)
        Me.txtLabel4.MaxLength = 50
        Me.txtLabel4.Name = "txtLabel4"
        Me.txtLabel4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLabel4.Size = New System.Drawing.Size(150, 22)
        Me.txtLabel4.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.txtLabel4, "Level4 Name")
        '
        'txtLabel3
        '
        Me.txtLabel3.AcceptsReturn = True
        Me.txtLabel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtLabel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLabel3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLabel3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLabel3.Location = New System.Drawing.Point(308, 33)
        Me.txtLabel3.MaxLength = 50
        Me.txtLabel3.Name = "txtLabel3"
        Me.txtLabel3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLabel3.Size = New System.Drawing.Size(150, 22)
        Me.txtLabel3.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.txtLabel3, "Level3 Name")
        '
        'txtlabel2
        '
        Me.txtlabel2.AcceptsReturn = True
        Me.txtlabel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtlabel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtlabel2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtlabel2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtlabel2.Location = New System.Drawing.Point(156, 33)
        Me.txtlabel2.MaxLength = 50
        Me.txtlabel2.Name = "txtlabel2"
        Me.txtlabel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtlabel2.Size = New System.Drawing.Size(150, 22)
        Me.txtlabel2.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtlabel2, "Level2 Name")
        '
        'txtlabel1
        '
        Me.txtlabel1.AcceptsReturn = True
        Me.txtlabel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtlabel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtlabel1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtlabel1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtlabel1.Location = New System.Drawing.Point(4, 33)
        Me.txtlabel1.MaxLength = 50
        Me.txtlabel1.Name = "txtlabel1"
        Me.txtlabel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtlabel1.Size = New System.Drawing.Size(150, 22)
        Me.txtlabel1.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtlabel1, "Level1 Name")
        '
        'Command6
        '
        Me.Command6.BackColor = System.Drawing.Color.Lime
        Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command6.Font = New System.Drawing.Font("Webdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command6.Location = New System.Drawing.Point(571, 27)
        Me.Command6.Name = "Command6"
        Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command6.Size = New System.Drawing.Size(21, 24)
        Me.Command6.TabIndex = 67
        Me.Command6.TabStop = False
        Me.Command6.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command6, "Create New State")
        Me.Command6.UseVisualStyleBackColor = False
        Me.Command6.Visible = False
        '
        'Command5
        '
        Me.Command5.BackColor = System.Drawing.Color.Lime
        Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command5.Font = New System.Drawing.Font("Webdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command5.Location = New System.Drawing.Point(490, 28)
        Me.Command5.Name = "Command5"
        Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command5.Size = New System.Drawing.Size(21, 23)
        Me.Command5.TabIndex = 66
        Me.Command5.TabStop = False
        Me.Command5.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command5, "Create New Company")
        Me.Command5.UseVisualStyleBackColor = False
        '
        'Command4
        '
        Me.Command4.BackColor = System.Drawing.Color.Lime
        Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command4.Font = New System.Drawing.Font("Webdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command4.Location = New System.Drawing.Point(387, 28)
        Me.Command4.Name = "Command4"
        Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command4.Size = New System.Drawing.Size(21, 23)
        Me.Command4.TabIndex = 65
        Me.Command4.TabStop = False
        Me.Command4.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command4, "Create New Group")
        Me.Command4.UseVisualStyleBackColor = False
        '
        'Command3
        '
        Me.Command3.BackColor = System.Drawing.Color.Lime
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command3.Font = New System.Drawing.Font("Webdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Location = New System.Drawing.Point(299, 28)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(21, 23)
        Me.Command3.TabIndex = 64
        Me.Command3.TabStop = False
        Me.Command3.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command3, "Create new Product")
        Me.Command3.UseVisualStyleBackColor = False
        '
        'Command9
        '
        Me.Command9.BackColor = System.Drawing.Color.Lime
        Me.Command9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command9.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command9.Font = New System.Drawing.Font("Webdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command9.Location = New System.Drawing.Point(148, 28)
        Me.Command9.Name = "Command9"
        Me.Command9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command9.Size = New System.Drawing.Size(21, 23)
        Me.Command9.TabIndex = 63
        Me.Command9.TabStop = False
        Me.Command9.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command9, "Create new Party")
        Me.Command9.UseVisualStyleBackColor = False
        '
        'txtToQty
        '
        Me.txtToQty.AcceptsReturn = True
        Me.txtToQty.BackColor = System.Drawing.SystemColors.Window
        Me.txtToQty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtToQty.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtToQty.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtToQty.Location = New System.Drawing.Point(447, 113)
        Me.txtToQty.MaxLength = 5
        Me.txtToQty.Name = "txtToQty"
        Me.txtToQty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtToQty.Size = New System.Drawing.Size(69, 22)
        Me.txtToQty.TabIndex = 25
        Me.txtToQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtToQty, "On Order Quantity" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To Quantity")
        Me.txtToQty.Visible = False
        '
        'txtFromQty
        '
        Me.txtFromQty.AcceptsReturn = True
        Me.txtFromQty.BackColor = System.Drawing.SystemColors.Window
        Me.txtFromQty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFromQty.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFromQty.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFromQty.Location = New System.Drawing.Point(330, 113)
        Me.txtFromQty.MaxLength = 5
        Me.txtFromQty.Name = "txtFromQty"
        Me.txtFromQty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFromQty.Size = New System.Drawing.Size(69, 22)
        Me.txtFromQty.TabIndex = 24
        Me.txtFromQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtFromQty, "On Order Quantity" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "From Quantity""")
        Me.txtFromQty.Visible = False
        '
        'cbQuantity
        '
        Me.cbQuantity.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cbQuantity.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbQuantity.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbQuantity.Location = New System.Drawing.Point(270, 92)
        Me.cbQuantity.Name = "cbQuantity"
        Me.cbQuantity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbQuantity.Size = New System.Drawing.Size(145, 18)
        Me.cbQuantity.TabIndex = 23
        Me.cbQuantity.TabStop = False
        Me.cbQuantity.Text = "On Order &Quantity"
        Me.ToolTip1.SetToolTip(Me.cbQuantity, "On Order Quantity" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Alt+Q")
        Me.cbQuantity.UseVisualStyleBackColor = False
        '
        'Text22
        '
        Me.Text22.AcceptsReturn = True
        Me.Text22.BackColor = System.Drawing.SystemColors.Window
        Me.Text22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text22.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text22.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text22.Location = New System.Drawing.Point(68, 113)
        Me.Text22.MaxLength = 0
        Me.Text22.Name = "Text22"
        Me.Text22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text22.Size = New System.Drawing.Size(72, 22)
        Me.Text22.TabIndex = 21
        Me.Text22.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text22, "On Order Value" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "From Amount")
        Me.Text22.Visible = False
        '
        'Text21
        '
        Me.Text21.AcceptsReturn = True
        Me.Text21.BackColor = System.Drawing.SystemColors.Window
        Me.Text21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text21.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text21.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text21.Location = New System.Drawing.Point(189, 113)
        Me.Text21.MaxLength = 0
        Me.Text21.Name = "Text21"
        Me.Text21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text21.Size = New System.Drawing.Size(74, 22)
        Me.Text21.TabIndex = 22
        Me.Text21.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text21, "On Order Value" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To Amount""")
        Me.Text21.Visible = False
        '
        'Check2
        '
        Me.Check2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.Location = New System.Drawing.Point(6, 93)
        Me.Check2.Name = "Check2"
        Me.Check2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check2.Size = New System.Drawing.Size(131, 17)
        Me.Check2.TabIndex = 20
        Me.Check2.TabStop = False
        Me.Check2.Text = "On Order &Value"
        Me.ToolTip1.SetToolTip(Me.Check2, "On Order Value." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Alt+V.")
        Me.Check2.UseVisualStyleBackColor = False
        '
        'Text20
        '
        Me.Text20.AcceptsReturn = True
        Me.Text20.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text20.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text20.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text20.Location = New System.Drawing.Point(512, 29)
        Me.Text20.MaxLength = 0
        Me.Text20.Name = "Text20"
        Me.Text20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text20.Size = New System.Drawing.Size(81, 22)
        Me.Text20.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.Text20, "Press Enter to View State Name.")
        '
        'Text15
        '
        Me.Text15.AcceptsReturn = True
        Me.Text15.BackColor = System.Drawing.SystemColors.Window
        Me.Text15.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text15.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text15.Location = New System.Drawing.Point(600, 68)
        Me.Text15.MaxLength = 0
        Me.Text15.Name = "Text15"
        Me.Text15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text15.Size = New System.Drawing.Size(101, 22)
        Me.Text15.TabIndex = 20
        Me.Text15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text15, "cash Discount")
        '
        'Text14
        '
        Me.Text14.AcceptsReturn = True
        Me.Text14.BackColor = System.Drawing.SystemColors.Window
        Me.Text14.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text14.Location = New System.Drawing.Point(536, 68)
        Me.Text14.MaxLength = 0
        Me.Text14.Name = "Text14"
        Me.Text14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text14.Size = New System.Drawing.Size(64, 22)
        Me.Text14.TabIndex = 19
        Me.Text14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text14, "Discount Amount ")
        '
        'Text13
        '
        Me.Text13.AcceptsReturn = True
        Me.Text13.BackColor = System.Drawing.SystemColors.Window
        Me.Text13.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text13.Location = New System.Drawing.Point(473, 68)
        Me.Text13.MaxLength = 0
        Me.Text13.Name = "Text13"
        Me.Text13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text13.Size = New System.Drawing.Size(62, 22)
        Me.Text13.TabIndex = 18
        Me.Text13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.Text13, "Rs.(Quantity)")
        '
        'Text6
        '
        Me.Text6.AcceptsReturn = True
        Me.Text6.BackColor = System.Drawing.SystemColors.Window
        Me.Text6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text6.Location = New System.Drawing.Point(681, 28)
        Me.Text6.MaxLength = 0
        Me.Text6.Name = "Text6"
        Me.Text6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text6.Size = New System.Drawing.Size(65, 22)
        Me.Text6.TabIndex = 10
        Me.Text6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text6, """Cash Discount.")
        '
        'Text7
        '
        Me.Text7.AcceptsReturn = True
        Me.Text7.BackColor = System.Drawing.SystemColors.Window
        Me.Text7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text7.Location = New System.Drawing.Point(4, 68)
        Me.Text7.MaxLength = 0
        Me.Text7.Name = "Text7"
        Me.Text7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text7.Size = New System.Drawing.Size(73, 22)
        Me.Text7.TabIndex = 12
        Me.Text7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text7, "Credit Discount1.")
        '
        'Text8
        '
        Me.Text8.AcceptsReturn = True
        Me.Text8.BackColor = System.Drawing.SystemColors.Window
        Me.Text8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text8.Location = New System.Drawing.Point(78, 68)
        Me.Text8.MaxLength = 0
        Me.Text8.Name = "Text8"
        Me.Text8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text8.Size = New System.Drawing.Size(85, 22)
        Me.Text8.TabIndex = 13
        Me.Text8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text8, "Credit Discount2.")
        '
        'Text9
        '
        Me.Text9.AcceptsReturn = True
        Me.Text9.BackColor = System.Drawing.SystemColors.Window
        Me.Text9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text9.Location = New System.Drawing.Point(163, 68)
        Me.Text9.MaxLength = 0
        Me.Text9.Name = "Text9"
        Me.Text9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text9.Size = New System.Drawing.Size(83, 22)
        Me.Text9.TabIndex = 14
        Me.Text9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text9, "Credit Discount3.")
        '
        'Text10
        '
        Me.Text10.AcceptsReturn = True
        Me.Text10.BackColor = System.Drawing.SystemColors.Window
        Me.Text10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text10.Location = New System.Drawing.Point(246, 68)
        Me.Text10.MaxLength = 0
        Me.Text10.Name = "Text10"
        Me.Text10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text10.Size = New System.Drawing.Size(84, 22)
        Me.Text10.TabIndex = 15
        Me.Text10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text10, "Credit Discount4.")
        '
        'Text11
        '
        Me.Text11.AcceptsReturn = True
        Me.Text11.BackColor = System.Drawing.SystemColors.Window
        Me.Text11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text11.Location = New System.Drawing.Point(330, 68)
        Me.Text11.MaxLength = 0
        Me.Text11.Name = "Text11"
        Me.Text11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text11.Size = New System.Drawing.Size(80, 22)
        Me.Text11.TabIndex = 16
        Me.Text11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text11, "Credit Discount5.")
        '
        'Text12
        '
        Me.Text12.AcceptsReturn = True
        Me.Text12.BackColor = System.Drawing.SystemColors.Window
        Me.Text12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text12.Location = New System.Drawing.Point(410, 68)
        Me.Text12.MaxLength = 0
        Me.Text12.Name = "Text12"
        Me.Text12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text12.Size = New System.Drawing.Size(63, 22)
        Me.Text12.TabIndex = 17
        Me.Text12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text12, "Less By.")
        '
        'Text5
        '
        Me.Text5.AcceptsReturn = True
        Me.Text5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text5.Location = New System.Drawing.Point(408, 29)
        Me.Text5.MaxLength = 0
        Me.Text5.Name = "Text5"
        Me.Text5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text5.Size = New System.Drawing.Size(105, 22)
        Me.Text5.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.Text5, "Press Enter to View Company Name.")
        '
        'Text4
        '
        Me.Text4.AcceptsReturn = True
        Me.Text4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text4.Location = New System.Drawing.Point(320, 29)
        Me.Text4.MaxLength = 0
        Me.Text4.Name = "Text4"
        Me.Text4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text4.Size = New System.Drawing.Size(85, 22)
        Me.Text4.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.Text4, "1.Press Enter to View Group Name. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2.Press F3 to Show Sub Group.")
        '
        'Text3
        '
        Me.Text3.AcceptsReturn = True
        Me.Text3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text3.Location = New System.Drawing.Point(168, 29)
        Me.Text3.MaxLength = 0
        Me.Text3.Name = "Text3"
        Me.Text3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text3.Size = New System.Drawing.Size(145, 22)
        Me.Text3.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.Text3, "Press Enter to View Product Name")
        '
        'Text2
        '
        Me.Text2.AcceptsReturn = True
        Me.Text2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text2.Location = New System.Drawing.Point(4, 29)
        Me.Text2.MaxLength = 0
        Me.Text2.Name = "Text2"
        Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text2.Size = New System.Drawing.Size(145, 22)
        Me.Text2.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.Text2, "Press Enter to View Party Name.")
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.Color.Lime
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(715, 53)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(109, 36)
        Me.Command1.TabIndex = 28
        Me.Command1.Text = "&Ok"
        Me.ToolTip1.SetToolTip(Me.Command1, "Press Ok &  Alt+O")
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Lime
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button1.Location = New System.Drawing.Point(803, 628)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(15, 15)
        Me.Button1.TabIndex = 63
        Me.Button1.Text = "&Reject"
        Me.ToolTip1.SetToolTip(Me.Button1, "Press Enter /Alt+R/Alt+C(Form close.)")
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.Lime
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button2.Location = New System.Drawing.Point(715, 624)
        Me.Button2.Name = "Button2"
        Me.Button2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button2.Size = New System.Drawing.Size(117, 25)
        Me.Button2.TabIndex = 64
        Me.Button2.Text = "&Reject"
        Me.ToolTip1.SetToolTip(Me.Button2, "Press Enter /Alt+R/Alt+C(Form close.)")
        Me.Button2.UseVisualStyleBackColor = False
        '
        'BtnApply
        '
        Me.BtnApply.BackColor = System.Drawing.Color.Lime
        Me.BtnApply.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnApply.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnApply.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnApply.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnApply.Location = New System.Drawing.Point(478, 192)
        Me.BtnApply.Name = "BtnApply"
        Me.BtnApply.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnApply.Size = New System.Drawing.Size(99, 30)
        Me.BtnApply.TabIndex = 29
        Me.BtnApply.Text = "&Apply"
        Me.ToolTip1.SetToolTip(Me.BtnApply, "Applying From Here Will Be Updated In Parameter" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.BtnApply.UseVisualStyleBackColor = False
        '
        'RadioButton4
        '
        Me.RadioButton4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RadioButton4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RadioButton4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton4.Location = New System.Drawing.Point(228, 123)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(235, 24)
        Me.RadioButton4.TabIndex = 37
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "Calculate Discount  After Tax Flat"
        Me.ToolTip1.SetToolTip(Me.RadioButton4, "This Option Calculate Discount After Tax/Flat And Convert Rupees To Percentage")
        Me.RadioButton4.UseVisualStyleBackColor = False
        '
        'RadioButton3
        '
        Me.RadioButton3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RadioButton3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RadioButton3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton3.Location = New System.Drawing.Point(228, 95)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(235, 24)
        Me.RadioButton3.TabIndex = 36
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "Calculate Discount  After Tax / Qty"
        Me.ToolTip1.SetToolTip(Me.RadioButton3, "This Option Calculate Discount After Tax/Quantity And Convert Rupees To Percentag" & _
        "e")
        Me.RadioButton3.UseVisualStyleBackColor = False
        '
        'RadioButton2
        '
        Me.RadioButton2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RadioButton2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RadioButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton2.Location = New System.Drawing.Point(227, 67)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(236, 24)
        Me.RadioButton2.TabIndex = 35
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Calculate Discount  In Flat Ruppes" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.ToolTip1.SetToolTip(Me.RadioButton2, "This Option Calculate Discount In Flat Rupees And Convert Rupees To Percentage")
        Me.RadioButton2.UseVisualStyleBackColor = False
        '
        'cmdMultiDiscount1
        '
        Me.cmdMultiDiscount1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdMultiDiscount1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmdMultiDiscount1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdMultiDiscount1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMultiDiscount1.FormattingEnabled = True
        Me.cmdMultiDiscount1.Items.AddRange(New Object() {"2", "3", "4"})
        Me.cmdMultiDiscount1.Location = New System.Drawing.Point(226, 10)
        Me.cmdMultiDiscount1.Name = "cmdMultiDiscount1"
        Me.cmdMultiDiscount1.Size = New System.Drawing.Size(237, 24)
        Me.cmdMultiDiscount1.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.cmdMultiDiscount1, "Select Levels For Multidiscount (2,3,4)")
        '
        'RadioButton1
        '
        Me.RadioButton1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RadioButton1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RadioButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(227, 39)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(236, 24)
        Me.RadioButton1.TabIndex = 34
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Calculate Discount Ruppes/Qty"
        Me.ToolTip1.SetToolTip(Me.RadioButton1, "This Option Calculate Discount Rupees Per Quantity And Convert Rupees To Percenta" & _
        "ge")
        Me.RadioButton1.UseVisualStyleBackColor = False
        '
        'ChkUseMultiDiscount
        '
        Me.ChkUseMultiDiscount.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkUseMultiDiscount.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ChkUseMultiDiscount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkUseMultiDiscount.Location = New System.Drawing.Point(9, 41)
        Me.ChkUseMultiDiscount.Name = "ChkUseMultiDiscount"
        Me.ChkUseMultiDiscount.Size = New System.Drawing.Size(463, 24)
        Me.ChkUseMultiDiscount.TabIndex = 1
        Me.ChkUseMultiDiscount.Text = "Use Multidiscount"
        Me.ToolTip1.SetToolTip(Me.ChkUseMultiDiscount, "Click Here For Enable Multidiscount Boxes ")
        Me.ChkUseMultiDiscount.UseVisualStyleBackColor = False
        '
        'ChkStopDiscount
        '
        Me.ChkStopDiscount.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkStopDiscount.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ChkStopDiscount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkStopDiscount.Location = New System.Drawing.Point(9, 12)
        Me.ChkStopDiscount.Name = "ChkStopDiscount"
        Me.ChkStopDiscount.Size = New System.Drawing.Size(463, 24)
        Me.ChkStopDiscount.TabIndex = 0
        Me.ChkStopDiscount.Text = "Cursor Stop On Discount"
        Me.ToolTip1.SetToolTip(Me.ChkStopDiscount, "Click Here For Step Cursor On Discount Box During Billing")
        Me.ChkStopDiscount.UseVisualStyleBackColor = False
        '
        'txtbxRemark
        '
        Me.txtbxRemark.Location = New System.Drawing.Point(580, 143)
        Me.txtbxRemark.Name = "txtbxRemark"
        Me.txtbxRemark.Size = New System.Drawing.Size(129, 22)
        Me.txtbxRemark.TabIndex = 82
        Me.ToolTip1.SetToolTip(Me.txtbxRemark, "It will show on eccommerce on the product.")
        '
        'lblRemark
        '
        Me.lblRemark.AutoSize = True
        Me.lblRemark.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblRemark.Location = New System.Drawing.Point(517, 146)
        Me.lblRemark.Name = "lblRemark"
        Me.lblRemark.Size = New System.Drawing.Size(57, 16)
        Me.lblRemark.TabIndex = 81
        Me.lblRemark.Text = "Remark"
        Me.ToolTip1.SetToolTip(Me.lblRemark, "This remark will show on eccommerce website/app to the buyer on the product.")
        '
        'txtCash2
        '
        Me.txtCash2.AcceptsReturn = True
        Me.txtCash2.BackColor = System.Drawing.SystemColors.Window
        Me.txtCash2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCash2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCash2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCash2.Location = New System.Drawing.Point(748, 28)
        Me.txtCash2.MaxLength = 0
        Me.txtCash2.Name = "txtCash2"
        Me.txtCash2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCash2.Size = New System.Drawing.Size(76, 22)
        Me.txtCash2.TabIndex = 11
        Me.txtCash2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtCash2, """Cash Discount.")
        '
        'Check1
        '
        Me.Check1.BackColor = System.Drawing.SystemColors.Control
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.Location = New System.Drawing.Point(310, 542)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(85, 16)
        Me.Check1.TabIndex = 51
        Me.Check1.TabStop = False
        Me.Check1.Text = "Check1"
        Me.Check1.UseVisualStyleBackColor = False
        Me.Check1.Visible = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame1.Controls.Add(Me.txtCash2)
        Me.Frame1.Controls.Add(Me.lblCash2)
        Me.Frame1.Controls.Add(Me.txtbxRemark)
        Me.Frame1.Controls.Add(Me.lblRemark)
        Me.Frame1.Controls.Add(Me.Command7)
        Me.Frame1.Controls.Add(Me.txttaxplan)
        Me.Frame1.Controls.Add(Me.FrameSubgroup)
        Me.Frame1.Controls.Add(Me.Command6)
        Me.Frame1.Controls.Add(Me.Command5)
        Me.Frame1.Controls.Add(Me.Command4)
        Me.Frame1.Controls.Add(Me.Command3)
        Me.Frame1.Controls.Add(Me.Command9)
        Me.Frame1.Controls.Add(Me.txtToQty)
        Me.Frame1.Controls.Add(Me.txtFromQty)
        Me.Frame1.Controls.Add(Me.cbQuantity)
        Me.Frame1.Controls.Add(Me.Text22)
        Me.Frame1.Controls.Add(Me.Text21)
        Me.Frame1.Controls.Add(Me.Check2)
        Me.Frame1.Controls.Add(Me.Text20)
        Me.Frame1.Controls.Add(Me.Text19)
        Me.Frame1.Controls.Add(Me.Text18)
        Me.Frame1.Controls.Add(Me.Text17)
        Me.Frame1.Controls.Add(Me.Text16)
        Me.Frame1.Controls.Add(Me.Text1)
        Me.Frame1.Controls.Add(Me.Command1)
        Me.Frame1.Controls.Add(Me.Text15)
        Me.Frame1.Controls.Add(Me.Text14)
        Me.Frame1.Controls.Add(Me.Text13)
        Me.Frame1.Controls.Add(Me.Text6)
        Me.Frame1.Controls.Add(Me.Text7)
        Me.Frame1.Controls.Add(Me.Text8)
        Me.Frame1.Controls.Add(Me.Text9)
        Me.Frame1.Controls.Add(Me.Text10)
        Me.Frame1.Controls.Add(Me.Text11)
        Me.Frame1.Controls.Add(Me.Text12)
        Me.Frame1.Controls.Add(Me.Text5)
        Me.Frame1.Controls.Add(Me.Text4)
        Me.Frame1.Controls.Add(Me.Text3)
        Me.Frame1.Controls.Add(Me.Text2)
        Me.Frame1.Controls.Add(Me.MaskFromDate)
        Me.Frame1.Controls.Add(Me.MaskToDate)
        Me.Frame1.Controls.Add(Me.Label25)
        Me.Frame1.Controls.Add(Me.Label24)
        Me.Frame1.Controls.Add(Me.Label23)
        Me.Frame1.Controls.Add(Me.lblToQty)
        Me.Frame1.Controls.Add(Me.lblFromQty)
        Me.Frame1.Controls.Add(Me.Label17)
        Me.Frame1.Controls.Add(Me.Label16)
        Me.Frame1.Controls.Add(Me.Label7)
        Me.Frame1.Controls.Add(Me.Label15)
        Me.Frame1.Controls.Add(Me.Label14)
        Me.Frame1.Controls.Add(Me.Label13)
        Me.Frame1.Controls.Add(Me.Label5)
        Me.Frame1.Controls.Add(Me.Label6)
        Me.Frame1.Controls.Add(Me.Label11)
        Me.Frame1.Controls.Add(Me.Label8)
        Me.Frame1.Controls.Add(Me.Label9)
        Me.Frame1.Controls.Add(Me.Label10)
        Me.Frame1.Controls.Add(Me.Label12)
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Frame1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(2, 291)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(830, 171)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'lblCash2
        '
        Me.lblCash2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblCash2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCash2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblCash2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCash2.Location = New System.Drawing.Point(745, 11)
        Me.lblCash2.Name = "lblCash2"
        Me.lblCash2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCash2.Size = New System.Drawing.Size(82, 21)
        Me.lblCash2.TabIndex = 84
        Me.lblCash2.Text = "Cash Dis%2"
        '
        'FrameSubgroup
        '
        Me.FrameSubgroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FrameSubgroup.Controls.Add(Me.txtlabel4No)
        Me.FrameSubgroup.Controls.Add(Me.txtlabel3No)
        Me.FrameSubgroup.Controls.Add(Me.txtlabel2No)
        Me.FrameSubgroup.Controls.Add(Me.txtlabel1No)
        Me.FrameSubgroup.Controls.Add(Me.txtLabel4)
        Me.FrameSubgroup.Controls.Add(Me.txtLabel3)
        Me.FrameSubgroup.Controls.Add(Me.txtlabel2)
        Me.FrameSubgroup.Controls.Add(Me.txtlabel1)
        Me.FrameSubgroup.Controls.Add(Me._Label77_1)
        Me.FrameSubgroup.Controls.Add(Me._Label77_2)
        Me.FrameSubgroup.Controls.Add(Me._Label77_3)
        Me.FrameSubgroup.Controls.Add(Me._Label77_4)
        Me.FrameSubgroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameSubgroup.Location = New System.Drawing.Point(0, 50)
        Me.FrameSubgroup.Name = "FrameSubgroup"
        Me.FrameSubgroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameSubgroup.Size = New System.Drawing.Size(616, 60)
        Me.FrameSubgroup.TabIndex = 70
        Me.FrameSubgroup.TabStop = False
        Me.FrameSubgroup.Text = "Sub Group"
        Me.FrameSubgroup.Visible = False
        '
        'txtlabel4No
        '
        Me.txtlabel4No.AcceptsReturn = True
        Me.txtlabel4No.BackColor = System.Drawing.SystemColors.Window
        Me.txtlabel4No.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtlabel4No.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtlabel4No.Location = New System.Drawing.Point(592, 8)
        Me.txtlabel4No.MaxLength = 0
        Me.txtlabel4No.Name = "txtlabel4No"
        Me.txtlabel4No.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtlabel4No.Size = New System.Drawing.Size(25, 22)
        Me.txtlabel4No.TabIndex = 78
        Me.txtlabel4No.TabStop = False
        Me.txtlabel4No.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtlabel4No.Visible = False
        '
        'txtlabel3No
        '
        Me.txtlabel3No.AcceptsReturn = True
        Me.txtlabel3No.BackColor = System.Drawing.SystemColors.Window
        Me.txtlabel3No.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtlabel3No.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtlabel3No.Location = New System.Drawing.Point(448, 8)
        Me.txtlabel3No.MaxLength = 0
        Me.txtlabel3No.Name = "txtlabel3No"
        Me.txtlabel3No.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtlabel3No.Size = New System.Drawing.Size(25, 22)
        Me.txtlabel3No.TabIndex = 77
        Me.txtlabel3No.TabStop = False
        Me.txtlabel3No.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtlabel3No.Visible = False
        '
        'txtlabel2No
        '
        Me.txtlabel2No.AcceptsReturn = True
        Me.txtlabel2No.BackColor = System.Drawing.SystemColors.Window
        Me.txtlabel2No.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtlabel2No.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtlabel2No.Location = New System.Drawing.Point(288, 8)
        Me.txtlabel2No.MaxLength = 0
        Me.txtlabel2No.Name = "txtlabel2No"
        Me.txtlabel2No.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtlabel2No.Size = New System.Drawing.Size(25, 22)
        Me.txtlabel2No.TabIndex = 76
        Me.txtlabel2No.TabStop = False
        Me.txtlabel2No.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtlabel2No.Visible = False
        '
        'txtlabel1No
        '
        Me.txtlabel1No.AcceptsReturn = True
        Me.txtlabel1No.BackColor = System.Drawing.SystemColors.Window
        Me.txtlabel1No.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtlabel1No.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtlabel1No.Location = New System.Drawing.Point(136, 8)
        Me.txtlabel1No.MaxLength = 0
        Me.txtlabel1No.Name = "txtlabel1No"
        Me.txtlabel1No.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtlabel1No.Size = New System.Drawing.Size(25, 22)
        Me.txtlabel1No.TabIndex = 75
        Me.txtlabel1No.TabStop = False
        Me.txtlabel1No.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtlabel1No.Visible = False
        '
        '_Label77_1
        '
        Me._Label77_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label77_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label77_1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me._Label77_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label77.SetIndex(Me._Label77_1, CType(1, Short))
        Me._Label77_1.Location = New System.Drawing.Point(4, 16)
        Me._Label77_1.Name = "_Label77_1"
        Me._Label77_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label77_1.Size = New System.Drawing.Size(150, 16)
        Me._Label77_1.TabIndex = 74
        Me._Label77_1.Text = "LEVEL1  NAME"
        Me._Label77_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label77_2
        '
        Me._Label77_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label77_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label77_2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me._Label77_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label77.SetIndex(Me._Label77_2, CType(2, Short))
        Me._Label77_2.Location = New System.Drawing.Point(156, 16)
        Me._Label77_2.Name = "_Label77_2"
        Me._Label77_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label77_2.Size = New System.Drawing.Size(150, 16)
        Me._Label77_2.TabIndex = 73
        Me._Label77_2.Text = "LEVEL2  NAME"
        Me._Label77_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label77_3
        '
        Me._Label77_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label77_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label77_3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me._Label77_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label77.SetIndex(Me._Label77_3, CType(3, Short))
        Me._Label77_3.Location = New System.Drawing.Point(308, 16)
        Me._Label77_3.Name = "_Label77_3"
        Me._Label77_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label77_3.Size = New System.Drawing.Size(150, 16)
        Me._Label77_3.TabIndex = 72
        Me._Label77_3.Text = "LEVEL3  NAME"
        Me._Label77_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label77_4
        '
        Me._Label77_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label77_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label77_4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me._Label77_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label77.SetIndex(Me._Label77_4, CType(4, Short))
        Me._Label77_4.Location = New System.Drawing.Point(462, 16)
        Me._Label77_4.Name = "_Label77_4"
        Me._Label77_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label77_4.Size = New System.Drawing.Size(150, 16)
        Me._Label77_4.TabIndex = 71
        Me._Label77_4.Text = "LEVEL4  NAME"
        Me._Label77_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Text19
        '
        Me.Text19.AcceptsReturn = True
        Me.Text19.BackColor = System.Drawing.SystemColors.Window
        Me.Text19.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text19.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text19.Location = New System.Drawing.Point(568, 8)
        Me.Text19.MaxLength = 0
        Me.Text19.Name = "Text19"
        Me.Text19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text19.Size = New System.Drawing.Size(25, 22)
        Me.Text19.TabIndex = 52
        Me.Text19.TabStop = False
        Me.Text19.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Text19.Visible = False
        '
        'Text18
        '
        Me.Text18.AcceptsReturn = True
        Me.Text18.BackColor = System.Drawing.SystemColors.Window
        Me.Text18.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text18.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text18.Location = New System.Drawing.Point(472, 8)
        Me.Text18.MaxLength = 0
        Me.Text18.Name = "Text18"
        Me.Text18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text18.Size = New System.Drawing.Size(25, 22)
        Me.Text18.TabIndex = 50
        Me.Text18.TabStop = False
        Me.Text18.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Text18.Visible = False
        '
        'Text17
        '
        Me.Text17.AcceptsReturn = True
        Me.Text17.BackColor = System.Drawing.SystemColors.Window
        Me.Text17.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text17.Location = New System.Drawing.Point(374, 4)
        Me.Text17.MaxLength = 0
        Me.Text17.Name = "Text17"
        Me.Text17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text17.Size = New System.Drawing.Size(25, 22)
        Me.Text17.TabIndex = 49
        Me.Text17.TabStop = False
        Me.Text17.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Text17.Visible = False
        '
        'Text16
        '
        Me.Text16.AcceptsReturn = True
        Me.Text16.BackColor = System.Drawing.SystemColors.Window
        Me.Text16.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text16.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text16.Location = New System.Drawing.Point(280, 8)
        Me.Text16.MaxLength = 0
        Me.Text16.Name = "Text16"
        Me.Text16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text16.Size = New System.Drawing.Size(25, 22)
        Me.Text16.TabIndex = 48
        Me.Text16.TabStop = False
        Me.Text16.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Text16.Visible = False
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(98, 6)
        Me.Text1.MaxLength = 0
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(25, 22)
        Me.Text1.TabIndex = 47
        Me.Text1.TabStop = False
        Me.Text1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Text1.Visible = False
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(594, 12)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(85, 21)
        Me.Label25.TabIndex = 79
        Me.Label25.Text = "TaxPlan"
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(615, 94)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(86, 21)
        Me.Label24.TabIndex = 69
        Me.Label24.Text = "To Date"
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(522, 92)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(86, 17)
        Me.Label23.TabIndex = 68
        Me.Label23.Text = "From Date"
        '
        'lblToQty
        '
        Me.lblToQty.AutoSize = True
        Me.lblToQty.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblToQty.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblToQty.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblToQty.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblToQty.Location = New System.Drawing.Point(399, 116)
        Me.lblToQty.Name = "lblToQty"
        Me.lblToQty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblToQty.Size = New System.Drawing.Size(48, 16)
        Me.lblToQty.TabIndex = 58
        Me.lblToQty.Text = "To Qty"
        Me.lblToQty.Visible = False
        '
        'lblFromQty
        '
        Me.lblFromQty.AutoSize = True
        Me.lblFromQty.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblFromQty.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFromQty.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblFromQty.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFromQty.Location = New System.Drawing.Point(265, 116)
        Me.lblFromQty.Name = "lblFromQty"
        Me.lblFromQty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFromQty.Size = New System.Drawing.Size(66, 16)
        Me.lblFromQty.TabIndex = 57
        Me.lblFromQty.Text = "From Qty"
        Me.lblFromQty.Visible = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(0, 116)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(70, 16)
        Me.Label17.TabIndex = 55
        Me.Label17.Text = "From Amt"
        Me.Label17.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(138, 116)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(52, 16)
        Me.Label16.TabIndex = 54
        Me.Label16.Text = "To Amt"
        Me.Label16.Visible = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(515, 12)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(52, 15)
        Me.Label7.TabIndex = 53
        Me.Label7.Text = "State"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(597, 52)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(112, 16)
        Me.Label15.TabIndex = 45
        Me.Label15.Text = "Cash Discount %"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(534, 52)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(63, 16)
        Me.Label14.TabIndex = 44
        Me.Label14.Text = "Dis Amt"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(473, 52)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(60, 16)
        Me.Label13.TabIndex = 43
        Me.Label13.Text = "Rs. (Qty)"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(677, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(72, 21)
        Me.Label5.TabIndex = 42
        Me.Label5.Text = "Cash Dis%"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(2, 52)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(79, 14)
        Me.Label6.TabIndex = 41
        Me.Label6.Text = "Credit Dis%"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(411, 52)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(66, 21)
        Me.Label11.TabIndex = 40
        Me.Label11.Text = "Less By%"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(77, 52)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(86, 15)
        Me.Label8.TabIndex = 39
        Me.Label8.Text = "Credit Dis%2"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(162, 52)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(86, 15)
        Me.Label9.TabIndex = 38
        Me.Label9.Text = "Credit Dis%3"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(247, 52)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(86, 16)
        Me.Label10.TabIndex = 37
        Me.Label10.Text = "Credit Dis%4"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(329, 52)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(86, 15)
        Me.Label12.TabIndex = 36
        Me.Label12.Text = "Credit Dis%5"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(408, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(91, 16)
        Me.Label4.TabIndex = 35
        Me.Label4.Text = "Company"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(320, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(72, 16)
        Me.Label3.TabIndex = 34
        Me.Label3.Text = "Group"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(168, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(121, 16)
        Me.Label1.TabIndex = 33
        Me.Label1.Text = "Product Name"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(4, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(89, 16)
        Me.Label2.TabIndex = 32
        Me.Label2.Text = "Party Name"
        '
        'Frame10
        '
        Me.Frame10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame10.Controls.Add(Me.MSHFlexGrid1)
        Me.Frame10.Controls.Add(Me.Label20)
        Me.Frame10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame10.Location = New System.Drawing.Point(7, 468)
        Me.Frame10.Name = "Frame10"
        Me.Frame10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame10.Size = New System.Drawing.Size(825, 148)
        Me.Frame10.TabIndex = 46
        Me.Frame10.TabStop = False
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.DataSource = Nothing
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(1, 4)
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.OcxState = CType(resources.GetObject("MSHFlexGrid1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(824, 141)
        Me.MSHFlexGrid1.TabIndex = 29
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.ForeColor = System.Drawing.Color.Green
        Me.Label20.Location = New System.Drawing.Point(752, 272)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(49, 27)
        Me.Label20.TabIndex = 60
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label19.Location = New System.Drawing.Point(14, 542)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(289, 19)
        Me.Label19.TabIndex = 59
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.ForeColor = System.Drawing.Color.Red
        Me.Label22.Location = New System.Drawing.Point(438, 542)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(153, 19)
        Me.Label22.TabIndex = 62
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(0, 2688)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(800, 19)
        Me.Label21.TabIndex = 61
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(14, 507)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(441, 19)
        Me.Label18.TabIndex = 56
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.BtnApply)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.ChkUseMultiDiscount)
        Me.GroupBox1.Controls.Add(Me.ChkStopDiscount)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 28)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(826, 228)
        Me.GroupBox1.TabIndex = 65
        Me.GroupBox1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label29)
        Me.GroupBox2.Controls.Add(Me.RadioButton4)
        Me.GroupBox2.Controls.Add(Me.RadioButton3)
        Me.GroupBox2.Controls.Add(Me.RadioButton2)
        Me.GroupBox2.Controls.Add(Me.cmdMultiDiscount1)
        Me.GroupBox2.Controls.Add(Me.Label26)
        Me.GroupBox2.Controls.Add(Me.RadioButton1)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 63)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(468, 161)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label29.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.Location = New System.Drawing.Point(6, 39)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label29.Size = New System.Drawing.Size(219, 25)
        Me.Label29.TabIndex = 38
        Me.Label29.Text = "Amount To Conversion Type"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label26.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label26.Location = New System.Drawing.Point(6, 10)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(218, 24)
        Me.Label26.TabIndex = 33
        Me.Label26.Text = "Levels"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.Label27.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label27.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(1, 1)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(828, 25)
        Me.Label27.TabIndex = 66
        Me.Label27.Text = "Control Your Discount Activity"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.Label28.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label28.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(1, 262)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(828, 25)
        Me.Label28.TabIndex = 67
        Me.Label28.Text = "Discount Master"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SK_FrmDiscountMaster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(832, 661)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Check1)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frame10)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label18)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 21)
        Me.MinimizeBox = False
        Me.Name = "SK_FrmDiscountMaster"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Discount Master"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.FrameSubgroup.ResumeLayout(False)
        Me.FrameSubgroup.PerformLayout()
        Me.Frame10.ResumeLayout(False)
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label77, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Command7 As System.Windows.Forms.Button
    Friend WithEvents Command6 As System.Windows.Forms.Button
    Friend WithEvents Command5 As System.Windows.Forms.Button
    Friend WithEvents Command4 As System.Windows.Forms.Button
    Friend WithEvents Command3 As System.Windows.Forms.Button
    Friend WithEvents Command9 As System.Windows.Forms.Button
    Friend WithEvents txtFromQty As System.Windows.Forms.TextBox
    Friend WithEvents cbQuantity As System.Windows.Forms.CheckBox
    Friend WithEvents Check2 As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents BtnApply As System.Windows.Forms.Button
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents cmdMultiDiscount1 As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents ChkStopDiscount As System.Windows.Forms.CheckBox
    Friend WithEvents txtbxRemark As System.Windows.Forms.TextBox
    Friend WithEvents lblRemark As System.Windows.Forms.Label
    Friend WithEvents Check1 As System.Windows.Forms.CheckBox
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblCash2 As System.Windows.Forms.Label
    Friend WithEvents _Label77_1 As System.Windows.Forms.Label
    Friend WithEvents _Label77_2 As System.Windows.Forms.Label
    Friend WithEvents _Label77_3 As System.Windows.Forms.Label
    Friend WithEvents _Label77_4 As System.Windows.Forms.Label
    Friend WithEvents Text18 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents lblToQty As System.Windows.Forms.Label
    Friend WithEvents lblFromQty As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Frame10 As System.Windows.Forms.GroupBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label77 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
End Class
