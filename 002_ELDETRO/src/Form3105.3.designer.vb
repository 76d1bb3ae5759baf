Partial Class Form3105
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form3105))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Text6 = New System.Windows.Forms.MaskedTextBox()
        Me.Combo5 = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Combo3 = New System.Windows.Forms.ComboBox()
        Me.Text66 = New System.Windows.Forms.MaskedTextBox()
        Me.Text666 = New System.Windows.Forms.MaskedTextBox()
        Me.Combo2 = New System.Windows.Forms.ComboBox()
        Me.Text21 = New System.Windows.Forms.MaskedTextBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.TextPrd = New System.Windows.Forms.TextBox()
        Me.Text51 = New System.Windows.Forms.TextBox()
        Me.Text43 = New System.Windows.Forms.TextBox()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.txtStripBoxLocation = New System.Windows.Forms.TextBox()
        Me.Command6 = New System.Windows.Forms.Button()
        Me.Check5 = New System.Windows.Forms.CheckBox()
        Me.Frame9 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Text78 = New System.Windows.Forms.TextBox()
        Me.Frame7 = New System.Windows.Forms.GroupBox()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.Check2 = New System.Windows.Forms.CheckBox()
        Me.Frame6 = New System.Windows.Forms.Panel()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.cmdAddlInfo = New System.Windows.Forms.Button()
        Me.Check4 = New System.Windows.Forms.CheckBox()
        Me.Check3 = New System.Windows.Forms.CheckBox()
        Me.Text37 = New System.Windows.Forms.RichTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.txtproductpos = New System.Windows.Forms.TextBox()
        Me.lstproductPos = New System.Windows.Forms.ListBox()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Command7 = New System.Windows.Forms.Button()
        Me.Text70 = New System.Windows.Forms.TextBox()
        Me.List12 = New System.Windows.Forms.ListBox()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Text14 = New System.Windows.Forms.TextBox()
        Me.Text12 = New System.Windows.Forms.TextBox()
        Me.Text20 = New System.Windows.Forms.TextBox()
        Me.List6 = New System.Windows.Forms.ListBox()
        Me.Text9 = New System.Windows.Forms.TextBox()
        Me.List5 = New System.Windows.Forms.ListBox()
        Me.List2 = New System.Windows.Forms.ListBox()
        Me.List4 = New System.Windows.Forms.ListBox()
        Me.List17 = New System.Windows.Forms.ListBox()
        Me.List7 = New System.Windows.Forms.ListBox()
        Me.List3 = New System.Windows.Forms.ListBox()
        Me.List1 = New System.Windows.Forms.ListBox()
        Me.Text8 = New System.Windows.Forms.TextBox()
        Me.Text19 = New System.Windows.Forms.TextBox()
        Me.Text23 = New System.Windows.Forms.TextBox()
        Me.List21 = New System.Windows.Forms.ListBox()
        Me.List8 = New System.Windows.Forms.ListBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Check8 = New System.Windows.Forms.CheckBox()
        Me.Check9 = New System.Windows.Forms.CheckBox()
        Me.cd1Font = New System.Windows.Forms.FontDialog()
        Me.cd1Color = New System.Windows.Forms.ColorDialog()
        Me.lblUnitNo = New System.Windows.Forms.Label()
        Me.lblPack = New System.Windows.Forms.Label()
        Me.PmsUCMultiUnit1 = New ELDETRO.pmsUCMultiUnit()
        Me.MSHFlexGrid2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Frame9.SuspendLayout()
        Me.Frame7.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame5.SuspendLayout()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "STOCK SHORTAGE"
        '
        'Text6
        '
        Me.Text6.AllowPromptAsInput = False
        Me.Text6.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text6.Location = New System.Drawing.Point(200, 16)
        Me.Text6.Mask = "##/##/####"
        Me.Text6.Name = "Text6"
        Me.Text6.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.Text6.Size = New System.Drawing.Size(103, 22)
        Me.Text6.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.Text6, "Enter Date [DD/MM/YYYY Format]")
        '
        'Combo5
        '
        Me.Combo5.BackColor = System.Drawing.SystemColors.Window
        Me.Combo5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo5.Location = New System.Drawing.Point(59, 16)
        Me.Combo5.Name = "Combo5"
        Me.Combo5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo5.Size = New System.Drawing.Size(86, 22)
        Me.Combo5.TabIndex = 1
        Me.Combo5.Text = " "
        Me.ToolTip1.SetToolTip(Me.Combo5, "Serial No.(Numerical only) Press - F2: Existing Records, Insert: New Record, Pg " & _
        "Down: Next Record, Pg Up: Previous Record.")
        Me.Combo5.Visible = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(9, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(48, 20)
        Me.Label4.TabIndex = 56
        Me.Label4.Text = "No."
        Me.ToolTip1.SetToolTip(Me.Label4, "Distribution Invoice No.")
        '
        'Combo3
        '
        Me.Combo3.BackColor = System.Drawing.SystemColors.Window
        Me.Combo3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo3.Location = New System.Drawing.Point(113, 73)
        Me.Combo3.Name = "Combo3"
        Me.Combo3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo3.Size = New System.Drawing.Size(170, 24)
        Me.Combo3.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.Combo3, "Select Rate Type for Calculation")
        '
        'Text66
        '
        Me.Text66.AllowPromptAsInput = False
        Me.Text66.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text66.Location = New System.Drawing.Point(113, 106)
        Me.Text66.Mask = "##/##/####"
        Me.Text66.Name = "Text66"
        Me.Text66.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.Text66.Size = New System.Drawing.Size(103, 22)
        Me.Text66.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.Text66, "From Date [DD/MM/YYYYY Format]")
        '
        'Text666
        '
        Me.Text666.AllowPromptAsInput = False
        Me.Text666.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text666.Location = New System.Drawing.Point(280, 106)
        Me.Text666.Mask = "##/##/####"
        Me.Text666.Name = "Text666"
        Me.Text666.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.Text666.Size = New System.Drawing.Size(103, 22)
        Me.Text666.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.Text666, "Date[DD/MM/YYYYY Format]  & Press Ctrl+D Both Transfer In & Transfer Out Comes.")
        '
        'Combo2
        '
        Me.Combo2.BackColor = System.Drawing.SystemColors.Window
        Me.Combo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo2.Location = New System.Drawing.Point(780, 39)
        Me.Combo2.Name = "Combo2"
        Me.Combo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo2.Size = New System.Drawing.Size(66, 22)
        Me.Combo2.TabIndex = 20
        Me.ToolTip1.SetToolTip(Me.Combo2, "Select Godown Name")
        '
        'Text21
        '
        Me.Text21.AllowPromptAsInput = False
        Me.Text21.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text21.Location = New System.Drawing.Point(361, 39)
        Me.Text21.Mask = "##/####"
        Me.Text21.Name = "Text21"
        Me.Text21.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.Text21.Size = New System.Drawing.Size(78, 22)
        Me.Text21.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.Text21, "Expire Date Of Product[MM/YYYY Format]")
        '
        'Label59
        '
        Me.Label59.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label59.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label59.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label59.Location = New System.Drawing.Point(93, 254)
        Me.Label59.Name = "Label59"
        Me.Label59.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label59.Size = New System.Drawing.Size(237, 19)
        Me.Label59.TabIndex = 28
        Me.ToolTip1.SetToolTip(Me.Label59, "Company Name")
        '
        'Text13
        '
        Me.Text13.AcceptsReturn = True
        Me.Text13.BackColor = System.Drawing.SystemColors.Window
        Me.Text13.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text13.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text13.Location = New System.Drawing.Point(284, 40)
        Me.Text13.MaxLength = 20
        Me.Text13.Name = "Text13"
        Me.Text13.ReadOnly = True
        Me.Text13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text13.Size = New System.Drawing.Size(75, 20)
        Me.Text13.TabIndex = 6
        Me.Text13.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Text13, "Batch No. Is Essential.")
        '
        'TextPrd
        '
        Me.TextPrd.AcceptsReturn = True
        Me.TextPrd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextPrd.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextPrd.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextPrd.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextPrd.Location = New System.Drawing.Point(1, 39)
        Me.TextPrd.MaxLength = 0
        Me.TextPrd.Name = "TextPrd"
        Me.TextPrd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextPrd.Size = New System.Drawing.Size(215, 22)
        Me.TextPrd.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.TextPrd, "1.Select Product Name (Press Ctrl+D for Previous Sale Detail." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2.Press Ctrl+E for Purchase Detail)." &
        Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3.Press F9 Or Ctrl+A To Move Up Or Down.")
        '
        'Text51
        '
        Me.Text51.AcceptsReturn = True
        Me.Text51.BackColor = System.Drawing.SystemColors.Window
        Me.Text51.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text51.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text51.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text51.Location = New System.Drawing.Point(217, 40)
        Me.Text51.MaxLength = 20
        Me.Text51.Name = "Text51"
        Me.Text51.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text51.Size = New System.Drawing.Size(65, 20)
        Me.Text51.TabIndex = 4
        Me.Text51.TabStop = False
        Me.Text51.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.Text51, "Shows The Packing Of The Product.")
        '
        'Text43
        '
        Me.Text43.AcceptsReturn = True
        Me.Text43.BackColor = System.Drawing.SystemColors.Window
        Me.Text43.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text43.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text43.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text43.Location = New System.Drawing.Point(441, 39)
        Me.Text43.MaxLength = 14
        Me.Text43.Name = "Text43"
        Me.Text43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text43.Size = New System.Drawing.Size(67, 20)
        Me.Text43.TabIndex = 10
        Me.Text43.TabStop = False
        Me.Text43.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text43, "Product Mrp Rate.")
        '
        'Command3
        '
        Me.Command3.BackColor = System.Drawing.Color.Lime
        Me.Command3.CausesValidation = False
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Location = New System.Drawing.Point(336, 9)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(76, 29)
        Me.Command3.TabIndex = 3
        Me.Command3.Text = "&Close"
        Me.ToolTip1.SetToolTip(Me.Command3, "Press Alt+C/R To Close.")
        Me.Command3.UseVisualStyleBackColor = False
        '
        'Text5
        '
        Me.Text5.AcceptsReturn = True
        Me.Text5.BackColor = System.Drawing.SystemColors.Window
        Me.Text5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text5.Location = New System.Drawing.Point(59, 17)
        Me.Text5.MaxLength = 9
        Me.Text5.Name = "Text5"
        Me.Text5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text5.Size = New System.Drawing.Size(75, 20)
        Me.Text5.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.Text5, "Serial No.(Numerical only)." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press - F2: Existing Records." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press - Insert: New " &
        "Record." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press -Pg Down: Next Record" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press -Pg Up: Previous Record")
        '
        'txtStripBoxLocation
        '
        Me.txtStripBoxLocation.AcceptsReturn = True
        Me.txtStripBoxLocation.BackColor = System.Drawing.SystemColors.Window
        Me.txtStripBoxLocation.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtStripBoxLocation.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStripBoxLocation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtStripBoxLocation.Location = New System.Drawing.Point(105, 84)
        Me.txtStripBoxLocation.MaxLength = 14
        Me.txtStripBoxLocation.Name = "txtStripBoxLocation"
        Me.txtStripBoxLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStripBoxLocation.Size = New System.Drawing.Size(19, 21)
        Me.txtStripBoxLocation.TabIndex = 12
        Me.txtStripBoxLocation.TabStop = False
        Me.txtStripBoxLocation.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtStripBoxLocation, "In Trade Rate Calculation (Actual Rate)")
        Me.txtStripBoxLocation.Visible = False
        '
        'Command6
        '
        Me.Command6.BackColor = System.Drawing.Color.Lime
        Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command6.Font = New System.Drawing.Font("Webdings", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command6.Location = New System.Drawing.Point(852, 179)
        Me.Command6.Name = "Command6"
        Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command6.Size = New System.Drawing.Size(20, 26)
        Me.Command6.TabIndex = 3
        Me.Command6.TabStop = False
        Me.Command6.Text = "2"
        Me.Command6.UseVisualStyleBackColor = False
        '
        'Check5
        '
        Me.Check5.BackColor = System.Drawing.SystemColors.Control
        Me.Check5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check5.Location = New System.Drawing.Point(25, 439)
        Me.Check5.Name = "Check5"
        Me.Check5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check5.Size = New System.Drawing.Size(85, 19)
        Me.Check5.TabIndex = 6
        Me.Check5.Text = "Check3"
        Me.Check5.UseVisualStyleBackColor = False
        Me.Check5.Visible = False
        '
        'Frame9
        '
        Me.Frame9.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame9.Controls.Add(Me.Text6)
        Me.Frame9.Controls.Add(Me.Text5)
        Me.Frame9.Controls.Add(Me.Combo5)
        Me.Frame9.Controls.Add(Me.Label4)
        Me.Frame9.Controls.Add(Me.Label5)
        Me.Frame9.Location = New System.Drawing.Point(9, 0)
        Me.Frame9.Name = "Frame9"
        Me.Frame9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame9.Size = New System.Drawing.Size(308, 47)
        Me.Frame9.TabIndex = 0
        Me.Frame9.TabStop = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(150, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(48, 20)
        Me.Label5.TabIndex = 55
        Me.Label5.Text = "Date"
        '
        'Text78
        '
        Me.Text78.AcceptsReturn = True
        Me.Text78.BackColor = System.Drawing.SystemColors.Window
        Me.Text78.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text78.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text78.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text78.Location = New System.Drawing.Point(340, 0)
        Me.Text78.MaxLength = 0
        Me.Text78.Name = "Text78"
        Me.Text78.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text78.Size = New System.Drawing.Size(19, 20)
        Me.Text78.TabIndex = 72
        Me.Text78.Text = " "
        Me.Text78.Visible = False
        '
        'Frame7
        '
        Me.Frame7.BackColor = System.Drawing.Color.Red
        Me.Frame7.Controls.Add(Me.Check1)
        Me.Frame7.Controls.Add(Me.Check2)
        Me.Frame7.Location = New System.Drawing.Point(439, 352)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame7.Size = New System.Drawing.Size(104, 65)
        Me.Frame7.TabIndex = 4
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
        Me.Check1.Location = New System.Drawing.Point(0, 9)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(104, 19)
        Me.Check1.TabIndex = 0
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
        Me.Check2.Location = New System.Drawing.Point(0, 37)
        Me.Check2.Name = "Check2"
        Me.Check2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check2.Size = New System.Drawing.Size(85, 19)
        Me.Check2.TabIndex = 1
        Me.Check2.Text = "In Report"
        Me.Check2.UseVisualStyleBackColor = False
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.Frame6.CausesValidation = False
        Me.Frame6.Controls.Add(Me.Command5)
        Me.Frame6.Controls.Add(Me.Command3)
        Me.Frame6.Controls.Add(Me.Command4)
        Me.Frame6.Controls.Add(Me.Command2)
        Me.Frame6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame6.Location = New System.Drawing.Point(495, 425)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(421, 47)
        Me.Frame6.TabIndex = 5
        '
        'Command5
        '
        Me.Command5.BackColor = System.Drawing.Color.Lime
        Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command5.Location = New System.Drawing.Point(242, 9)
        Me.Command5.Name = "Command5"
        Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command5.Size = New System.Drawing.Size(85, 29)
        Me.Command5.TabIndex = 2
        Me.Command5.Text = "&Delete"
        Me.Command5.UseVisualStyleBackColor = False
        '
        'Command4
        '
        Me.Command4.BackColor = System.Drawing.Color.Lime
        Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command4.Location = New System.Drawing.Point(101, 9)
        Me.Command4.Name = "Command4"
        Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command4.Size = New System.Drawing.Size(132, 29)
        Me.Command4.TabIndex = 1
        Me.Command4.Text = "Accept &Print"
        Me.Command4.UseVisualStyleBackColor = False
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.Color.Lime
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(7, 9)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(85, 29)
        Me.Command2.TabIndex = 0
        Me.Command2.Text = "&Accept"
        Me.Command2.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame2.Controls.Add(Me.txtStripBoxLocation)
        Me.Frame2.Controls.Add(Me.cmdAddlInfo)
        Me.Frame2.Controls.Add(Me.Check4)
        Me.Frame2.Controls.Add(Me.Check3)
        Me.Frame2.Controls.Add(Me.Combo3)
        Me.Frame2.Controls.Add(Me.Text66)
        Me.Frame2.Controls.Add(Me.Text666)
        Me.Frame2.Controls.Add(Me.Text37)
        Me.Frame2.Controls.Add(Me.Label6)
        Me.Frame2.Controls.Add(Me.Label3)
        Me.Frame2.Controls.Add(Me.Label1)
        Me.Frame2.Controls.Add(Me.Label11)
        Me.Frame2.Location = New System.Drawing.Point(319, 0)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(595, 142)
        Me.Frame2.TabIndex = 1
        Me.Frame2.TabStop = False
        '
        'cmdAddlInfo
        '
        Me.cmdAddlInfo.BackColor = System.Drawing.Color.Lime
        Me.cmdAddlInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddlInfo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAddlInfo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddlInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAddlInfo.Location = New System.Drawing.Point(289, 73)
        Me.cmdAddlInfo.Name = "cmdAddlInfo"
        Me.cmdAddlInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddlInfo.Size = New System.Drawing.Size(94, 26)
        Me.cmdAddlInfo.TabIndex = 4
        Me.cmdAddlInfo.TabStop = False
        Me.cmdAddlInfo.Text = "Addl Info"
        Me.cmdAddlInfo.UseVisualStyleBackColor = False
        '
        'Check4
        '
        Me.Check4.BackColor = System.Drawing.SystemColors.Control
        Me.Check4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check4.Location = New System.Drawing.Point(401, 91)
        Me.Check4.Name = "Check4"
        Me.Check4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check4.Size = New System.Drawing.Size(76, 19)
        Me.Check4.TabIndex = 9
        Me.Check4.Text = "Check4"
        Me.Check4.UseVisualStyleBackColor = False
        Me.Check4.Visible = False
        '
        'Check3
        '
        Me.Check3.BackColor = System.Drawing.SystemColors.Control
        Me.Check3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check3.Location = New System.Drawing.Point(392, 119)
        Me.Check3.Name = "Check3"
        Me.Check3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check3.Size = New System.Drawing.Size(76, 19)
        Me.Check3.TabIndex = 10
        Me.Check3.Text = "Check3"
        Me.Check3.UseVisualStyleBackColor = False
        Me.Check3.Visible = False
        '
        'Text37
        '
        Me.Text37.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text37.Location = New System.Drawing.Point(112, 17)
        Me.Text37.Name = "Text37"
        Me.Text37.Size = New System.Drawing.Size(476, 52)
        Me.Text37.TabIndex = 1
        Me.Text37.Text = ""
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(218, 108)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(60, 21)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "To Date"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(9, 108)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(101, 21)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "From Date"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(9, 74)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(101, 23)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Calculation On"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(9, 18)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(101, 26)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Remarks"
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame5.Controls.Add(Me.txtproductpos)
        Me.Frame5.Controls.Add(Me.lstproductPos)
        Me.Frame5.Controls.Add(Me.Command1)
        Me.Frame5.Controls.Add(Me.Command7)
        Me.Frame5.Controls.Add(Me.TextPrd)
        Me.Frame5.Controls.Add(Me.Text70)
        Me.Frame5.Controls.Add(Me.Combo2)
        Me.Frame5.Controls.Add(Me.Text21)
        Me.Frame5.Controls.Add(Me.Text51)
        Me.Frame5.Controls.Add(Me.List12)
        Me.Frame5.Controls.Add(Me.Text1)
        Me.Frame5.Controls.Add(Me.Text14)
        Me.Frame5.Controls.Add(Me.Text12)
        Me.Frame5.Controls.Add(Me.Text20)
        Me.Frame5.Controls.Add(Me.List6)
        Me.Frame5.Controls.Add(Me.Text9)
        Me.Frame5.Controls.Add(Me.List5)
        Me.Frame5.Controls.Add(Me.List2)
        Me.Frame5.Controls.Add(Me.List4)
        Me.Frame5.Controls.Add(Me.List17)
        Me.Frame5.Controls.Add(Me.List7)
        Me.Frame5.Controls.Add(Me.List3)
        Me.Frame5.Controls.Add(Me.List1)
        Me.Frame5.Controls.Add(Me.Text8)
        Me.Frame5.Controls.Add(Me.Text43)
        Me.Frame5.Controls.Add(Me.Text19)
        Me.Frame5.Controls.Add(Me.Text13)
        Me.Frame5.Controls.Add(Me.Text23)
        Me.Frame5.Controls.Add(Me.List21)
        Me.Frame5.Controls.Add(Me.List8)
        Me.Frame5.Controls.Add(Me.Label58)
        Me.Frame5.Controls.Add(Me.Label59)
        Me.Frame5.Controls.Add(Me.Label2)
        Me.Frame5.Controls.Add(Me.Label46)
        Me.Frame5.Controls.Add(Me.Label44)
        Me.Frame5.Controls.Add(Me.Label53)
        Me.Frame5.Controls.Add(Me.Label47)
        Me.Frame5.Controls.Add(Me.Label27)
        Me.Frame5.Controls.Add(Me.Label23)
        Me.Frame5.Controls.Add(Me.Label10)
        Me.Frame5.Controls.Add(Me.Label18)
        Me.Frame5.Controls.Add(Me.Label17)
        Me.Frame5.Controls.Add(Me.Label14)
        Me.Frame5.Controls.Add(Me.Label16)
        Me.Frame5.Controls.Add(Me.Label28)
        Me.Frame5.Controls.Add(Me.Label21)
        Me.Frame5.Controls.Add(Me.Label15)
        Me.Frame5.Controls.Add(Me.Label13)
        Me.Frame5.Controls.Add(Me.MSHFlexGrid1)
        Me.Frame5.Location = New System.Drawing.Point(9, 141)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(907, 278)
        Me.Frame5.TabIndex = 2
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "Product Information"
        '
        'txtproductpos
        '
        Me.txtproductpos.AcceptsReturn = True
        Me.txtproductpos.BackColor = System.Drawing.SystemColors.Window
        Me.txtproductpos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtproductpos.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtproductpos.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtproductpos.Location = New System.Drawing.Point(859, 0)
        Me.txtproductpos.MaxLength = 10
        Me.txtproductpos.Name = "txtproductpos"
        Me.txtproductpos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtproductpos.Size = New System.Drawing.Size(66, 20)
        Me.txtproductpos.TabIndex = 76
        Me.txtproductpos.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtproductpos.Visible = False
        '
        'lstproductPos
        '
        Me.lstproductPos.BackColor = System.Drawing.SystemColors.Window
        Me.lstproductPos.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstproductPos.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstproductPos.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lstproductPos.ItemHeight = 14
        Me.lstproductPos.Location = New System.Drawing.Point(818, 150)
        Me.lstproductPos.Name = "lstproductPos"
        Me.lstproductPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstproductPos.Size = New System.Drawing.Size(66, 102)
        Me.lstproductPos.TabIndex = 75
        Me.lstproductPos.TabStop = False
        Me.lstproductPos.Visible = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.Color.Lime
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(865, 37)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(33, 25)
        Me.Command1.TabIndex = 21
        Me.Command1.Text = "&Ok"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Command7
        '
        Me.Command7.BackColor = System.Drawing.Color.Lime
        Me.Command7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command7.Font = New System.Drawing.Font("Webdings", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command7.Location = New System.Drawing.Point(194, 38)
        Me.Command7.Name = "Command7"
        Me.Command7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command7.Size = New System.Drawing.Size(22, 27)
        Me.Command7.TabIndex = 2
        Me.Command7.TabStop = False
        Me.Command7.Text = "2"
        Me.Command7.UseVisualStyleBackColor = False
        '
        'Text70
        '
        Me.Text70.AcceptsReturn = True
        Me.Text70.BackColor = System.Drawing.SystemColors.Window
        Me.Text70.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text70.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text70.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text70.Location = New System.Drawing.Point(215, 0)
        Me.Text70.MaxLength = 0
        Me.Text70.Name = "Text70"
        Me.Text70.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text70.Size = New System.Drawing.Size(52, 20)
        Me.Text70.TabIndex = 74
        Me.Text70.Visible = False
        '
        'List12
        '
        Me.List12.BackColor = System.Drawing.SystemColors.Window
        Me.List12.Cursor = System.Windows.Forms.Cursors.Default
        Me.List12.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List12.ItemHeight = 14
        Me.List12.Location = New System.Drawing.Point(336, 225)
        Me.List12.Name = "List12"
        Me.List12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List12.Size = New System.Drawing.Size(94, 88)
        Me.List12.TabIndex = 30
        Me.List12.TabStop = False
        Me.List12.Visible = False
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(336, 233)
        Me.Text1.MaxLength = 20
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(94, 20)
        Me.Text1.TabIndex = 29
        Me.Text1.TabStop = False
        Me.Text1.Visible = False
        '
        'Text14
        '
        Me.Text14.AcceptsReturn = True
        Me.Text14.BackColor = System.Drawing.SystemColors.Window
        Me.Text14.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Text14.Location = New System.Drawing.Point(677, 251)
        Me.Text14.MaxLength = 14
        Me.Text14.Name = "Text14"
        Me.Text14.ReadOnly = True
        Me.Text14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text14.Size = New System.Drawing.Size(103, 20)
        Me.Text14.TabIndex = 34
        Me.Text14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Text12
        '
        Me.Text12.AcceptsReturn = True
        Me.Text12.BackColor = System.Drawing.SystemColors.Window
        Me.Text12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text12.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text12.Location = New System.Drawing.Point(677, 228)
        Me.Text12.MaxLength = 14
        Me.Text12.Name = "Text12"
        Me.Text12.ReadOnly = True
        Me.Text12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text12.Size = New System.Drawing.Size(103, 20)
        Me.Text12.TabIndex = 32
        Me.Text12.TabStop = False
        Me.Text12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Text20
        '
        Me.Text20.AcceptsReturn = True
        Me.Text20.BackColor = System.Drawing.SystemColors.Window
        Me.Text20.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text20.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text20.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text20.Location = New System.Drawing.Point(93, 229)
        Me.Text20.MaxLength = 10
        Me.Text20.Name = "Text20"
        Me.Text20.ReadOnly = True
        Me.Text20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text20.Size = New System.Drawing.Size(56, 20)
        Me.Text20.TabIndex = 23
        Me.Text20.TabStop = False
        Me.Text20.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'List6
        '
        Me.List6.BackColor = System.Drawing.SystemColors.Window
        Me.List6.Cursor = System.Windows.Forms.Cursors.Default
        Me.List6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List6.ItemHeight = 14
        Me.List6.Location = New System.Drawing.Point(698, 67)
        Me.List6.Name = "List6"
        Me.List6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List6.Size = New System.Drawing.Size(81, 144)
        Me.List6.TabIndex = 20
        Me.List6.TabStop = False
        '
        'Text9
        '
        Me.Text9.AcceptsReturn = True
        Me.Text9.BackColor = System.Drawing.SystemColors.Window
        Me.Text9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text9.Location = New System.Drawing.Point(698, 39)
        Me.Text9.MaxLength = 14
        Me.Text9.Name = "Text9"
        Me.Text9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text9.Size = New System.Drawing.Size(81, 20)
        Me.Text9.TabIndex = 18
        Me.Text9.TabStop = False
        Me.Text9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'List5
        '
        Me.List5.BackColor = System.Drawing.SystemColors.Window
        Me.List5.Cursor = System.Windows.Forms.Cursors.Default
        Me.List5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List5.ItemHeight = 14
        Me.List5.Location = New System.Drawing.Point(630, 67)
        Me.List5.Name = "List5"
        Me.List5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List5.Size = New System.Drawing.Size(66, 144)
        Me.List5.TabIndex = 19
        Me.List5.TabStop = False
        '
        'List2
        '
        Me.List2.BackColor = System.Drawing.SystemColors.Window
        Me.List2.Cursor = System.Windows.Forms.Cursors.Default
        Me.List2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List2.ItemHeight = 14
        Me.List2.Location = New System.Drawing.Point(579, 67)
        Me.List2.Name = "List2"
        Me.List2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List2.Size = New System.Drawing.Size(48, 144)
        Me.List2.TabIndex = 18
        Me.List2.TabStop = False
        '
        'List4
        '
        Me.List4.BackColor = System.Drawing.SystemColors.Window
        Me.List4.Cursor = System.Windows.Forms.Cursors.Default
        Me.List4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.List4.ItemHeight = 14
        Me.List4.Location = New System.Drawing.Point(510, 67)
        Me.List4.Name = "List4"
        Me.List4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List4.Size = New System.Drawing.Size(66, 144)
        Me.List4.TabIndex = 17
        Me.List4.TabStop = False
        '
        'List17
        '
        Me.List17.BackColor = System.Drawing.SystemColors.Window
        Me.List17.Cursor = System.Windows.Forms.Cursors.Default
        Me.List17.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List17.ItemHeight = 14
        Me.List17.Location = New System.Drawing.Point(441, 67)
        Me.List17.Name = "List17"
        Me.List17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List17.Size = New System.Drawing.Size(66, 144)
        Me.List17.TabIndex = 16
        Me.List17.TabStop = False
        '
        'List7
        '
        Me.List7.BackColor = System.Drawing.SystemColors.Window
        Me.List7.Cursor = System.Windows.Forms.Cursors.Default
        Me.List7.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List7.IntegralHeight = False
        Me.List7.ItemHeight = 16
        Me.List7.Location = New System.Drawing.Point(362, 67)
        Me.List7.Name = "List7"
        Me.List7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List7.Size = New System.Drawing.Size(75, 144)
        Me.List7.TabIndex = 15
        Me.List7.TabStop = False
        '
        'List3
        '
        Me.List3.BackColor = System.Drawing.SystemColors.Window
        Me.List3.Cursor = System.Windows.Forms.Cursors.Default
        Me.List3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List3.ItemHeight = 14
        Me.List3.Location = New System.Drawing.Point(283, 67)
        Me.List3.Name = "List3"
        Me.List3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List3.Size = New System.Drawing.Size(75, 144)
        Me.List3.TabIndex = 14
        Me.List3.TabStop = False
        '
        'List1
        '
        Me.List1.BackColor = System.Drawing.SystemColors.Window
        Me.List1.Cursor = System.Windows.Forms.Cursors.Default
        Me.List1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.List1.ItemHeight = 14
        Me.List1.Location = New System.Drawing.Point(0, 67)
        Me.List1.Name = "List1"
        Me.List1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List1.Size = New System.Drawing.Size(215, 144)
        Me.List1.TabIndex = 12
        Me.List1.TabStop = False
        '
        'Text8
        '
        Me.Text8.AcceptsReturn = True
        Me.Text8.BackColor = System.Drawing.SystemColors.Window
        Me.Text8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text8.Location = New System.Drawing.Point(629, 39)
        Me.Text8.MaxLength = 14
        Me.Text8.Name = "Text8"
        Me.Text8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text8.Size = New System.Drawing.Size(67, 20)
        Me.Text8.TabIndex = 16
        Me.Text8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Text19
        '
        Me.Text19.AcceptsReturn = True
        Me.Text19.BackColor = System.Drawing.SystemColors.Window
        Me.Text19.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text19.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text19.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text19.Location = New System.Drawing.Point(578, 39)
        Me.Text19.MaxLength = 10
        Me.Text19.Name = "Text19"
        Me.Text19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text19.Size = New System.Drawing.Size(49, 20)
        Me.Text19.TabIndex = 14
        Me.Text19.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Text23
        '
        Me.Text23.AcceptsReturn = True
        Me.Text23.BackColor = System.Drawing.SystemColors.Window
        Me.Text23.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text23.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text23.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text23.Location = New System.Drawing.Point(509, 39)
        Me.Text23.MaxLength = 10
        Me.Text23.Name = "Text23"
        Me.Text23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text23.Size = New System.Drawing.Size(68, 20)
        Me.Text23.TabIndex = 12
        Me.Text23.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'List21
        '
        Me.List21.BackColor = System.Drawing.SystemColors.Window
        Me.List21.Cursor = System.Windows.Forms.Cursors.Default
        Me.List21.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List21.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List21.ItemHeight = 14
        Me.List21.Location = New System.Drawing.Point(221, 67)
        Me.List21.Name = "List21"
        Me.List21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List21.Size = New System.Drawing.Size(58, 144)
        Me.List21.TabIndex = 13
        Me.List21.TabStop = False
        '
        'List8
        '
        Me.List8.BackColor = System.Drawing.SystemColors.Window
        Me.List8.Cursor = System.Windows.Forms.Cursors.Default
        Me.List8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List8.ItemHeight = 14
        Me.List8.Location = New System.Drawing.Point(780, 67)
        Me.List8.Name = "List8"
        Me.List8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List8.Size = New System.Drawing.Size(66, 144)
        Me.List8.TabIndex = 21
        Me.List8.TabStop = False
        '
        'Label58
        '
        Me.Label58.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label58.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label58.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label58.Location = New System.Drawing.Point(5, 254)
        Me.Label58.Name = "Label58"
        Me.Label58.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label58.Size = New System.Drawing.Size(85, 19)
        Me.Label58.TabIndex = 27
        Me.Label58.Text = "Company"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(780, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(66, 19)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "Godown"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.SystemColors.Control
        Me.Label46.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label46.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label46.Location = New System.Drawing.Point(243, 228)
        Me.Label46.Name = "Label46"
        Me.Label46.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label46.Size = New System.Drawing.Size(76, 19)
        Me.Label46.TabIndex = 25
        Me.Label46.Visible = False
        '
        'Label44
        '
        Me.Label44.BackColor = System.Drawing.SystemColors.Control
        Me.Label44.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label44.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label44.Location = New System.Drawing.Point(159, 228)
        Me.Label44.Name = "Label44"
        Me.Label44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label44.Size = New System.Drawing.Size(76, 19)
        Me.Label44.TabIndex = 24
        Me.Label44.Visible = False
        '
        'Label53
        '
        Me.Label53.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label53.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label53.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label53.Location = New System.Drawing.Point(216, 18)
        Me.Label53.Name = "Label53"
        Me.Label53.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label53.Size = New System.Drawing.Size(66, 19)
        Me.Label53.TabIndex = 3
        Me.Label53.Text = "Case.Qty"
        '
        'Label47
        '
        Me.Label47.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label47.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label47.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label47.Location = New System.Drawing.Point(336, 214)
        Me.Label47.Name = "Label47"
        Me.Label47.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label47.Size = New System.Drawing.Size(94, 19)
        Me.Label47.TabIndex = 26
        Me.Label47.Text = "Batch  Print"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label47.Visible = False
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(610, 252)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(63, 19)
        Me.Label27.TabIndex = 33
        Me.Label27.Text = " G Total"
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(611, 229)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(62, 19)
        Me.Label23.TabIndex = 31
        Me.Label23.Text = " Amt"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Enabled = False
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(5, 230)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(85, 19)
        Me.Label10.TabIndex = 22
        Me.Label10.Text = "No. of Items"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(698, 18)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(80, 19)
        Me.Label18.TabIndex = 17
        Me.Label18.Text = "Amt"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(629, 18)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(66, 19)
        Me.Label17.TabIndex = 15
        Me.Label17.Text = "Rate"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(579, 18)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(48, 19)
        Me.Label14.TabIndex = 13
        Me.Label14.Text = "Free"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(510, 18)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(66, 19)
        Me.Label16.TabIndex = 11
        Me.Label16.Text = "Qty"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label28.Location = New System.Drawing.Point(441, 18)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(66, 19)
        Me.Label28.TabIndex = 9
        Me.Label28.Text = "Mrp"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(362, 18)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(76, 19)
        Me.Label21.TabIndex = 7
        Me.Label21.Text = "Exp. Date"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(286, 18)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(73, 19)
        Me.Label15.TabIndex = 5
        Me.Label15.Text = "Batch No."
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(3, 18)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(211, 19)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Description"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.DataSource = Nothing
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(0, 67)
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.OcxState = CType(resources.GetObject("MSHFlexGrid1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(761, 143)
        Me.MSHFlexGrid1.TabIndex = 27
        Me.MSHFlexGrid1.Visible = False
        '
        'Check8
        '
        Me.Check8.BackColor = System.Drawing.SystemColors.Control
        Me.Check8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check8.Location = New System.Drawing.Point(21, 106)
        Me.Check8.Name = "Check8"
        Me.Check8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check8.Size = New System.Drawing.Size(76, 15)
        Me.Check8.TabIndex = 0
        Me.Check8.Text = "Check8"
        Me.Check8.UseVisualStyleBackColor = False
        Me.Check8.Visible = False
        '
        'Check9
        '
        Me.Check9.BackColor = System.Drawing.SystemColors.Control
        Me.Check9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check9.Location = New System.Drawing.Point(155, 96)
        Me.Check9.Name = "Check9"
        Me.Check9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check9.Size = New System.Drawing.Size(66, 15)
        Me.Check9.TabIndex = 73
        Me.Check9.Text = "Check9"
        Me.Check9.UseVisualStyleBackColor = False
        Me.Check9.Visible = False
        '
        'lblUnitNo
        '
        Me.lblUnitNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblUnitNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnitNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnitNo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnitNo.Location = New System.Drawing.Point(983, 61)
        Me.lblUnitNo.Name = "lblUnitNo"
        Me.lblUnitNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUnitNo.Size = New System.Drawing.Size(73, 21)
        Me.lblUnitNo.TabIndex = 78
        Me.lblUnitNo.Visible = False
        '
        'lblPack
        '
        Me.lblPack.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblPack.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPack.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPack.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPack.Location = New System.Drawing.Point(983, 26)
        Me.lblPack.Name = "lblPack"
        Me.lblPack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPack.Size = New System.Drawing.Size(73, 21)
        Me.lblPack.TabIndex = 79
        Me.lblPack.Visible = False
        '
        'PmsUCMultiUnit1
        '
        Me.PmsUCMultiUnit1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PmsUCMultiUnit1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PmsUCMultiUnit1.Location = New System.Drawing.Point(947, 119)
        Me.PmsUCMultiUnit1.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.PmsUCMultiUnit1.Name = "PmsUCMultiUnit1"
        Me.PmsUCMultiUnit1.Size = New System.Drawing.Size(566, 203)
        Me.PmsUCMultiUnit1.TabIndex = 74
        Me.PmsUCMultiUnit1.Visible = False
        '
        'MSHFlexGrid2
        '
        Me.MSHFlexGrid2.DataSource = Nothing
        Me.MSHFlexGrid2.Location = New System.Drawing.Point(8, 180)
        Me.MSHFlexGrid2.Name = "MSHFlexGrid2"
        Me.MSHFlexGrid2.OcxState = CType(resources.GetObject("MSHFlexGrid2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid2.Size = New System.Drawing.Size(713, 97)
        Me.MSHFlexGrid2.TabIndex = 60
        Me.MSHFlexGrid2.Visible = False
        '
        'Form3105
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1014, 717)
        Me.ControlBox = False
        Me.Controls.Add(Me.Text78)
        Me.Controls.Add(Me.lblUnitNo)
        Me.Controls.Add(Me.lblPack)
        Me.Controls.Add(Me.PmsUCMultiUnit1)
        Me.Controls.Add(Me.Command6)
        Me.Controls.Add(Me.Check5)
        Me.Controls.Add(Me.Check8)
        Me.Controls.Add(Me.Frame9)
        Me.Controls.Add(Me.Check9)
        Me.Controls.Add(Me.Frame7)
        Me.Controls.Add(Me.Frame6)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.MSHFlexGrid2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(4, 27)
        Me.MaximizeBox = False
        Me.Name = "Form3105"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "STOCK SHORTAGE (PMS)"
        Me.Frame9.ResumeLayout(False)
        Me.Frame9.PerformLayout()
        Me.Frame7.ResumeLayout(False)
        Me.Frame6.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame5.ResumeLayout(False)
        Me.Frame5.PerformLayout()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
