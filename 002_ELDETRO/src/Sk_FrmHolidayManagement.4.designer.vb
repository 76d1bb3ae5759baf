Partial Class Sk_FrmHolidayManagement
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Sk_FrmHolidayManagement))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.MaskEdBox1 = New System.Windows.Forms.MaskedTextBox
        Me.Text8 = New System.Windows.Forms.TextBox
        Me.MaskEdBox4 = New System.Windows.Forms.MaskedTextBox
        Me.MaskEdBox5 = New System.Windows.Forms.MaskedTextBox
        Me.MaskEdBox2 = New System.Windows.Forms.MaskedTextBox
        Me.MaskEdBox3 = New System.Windows.Forms.MaskedTextBox
        Me.MaskEdBox6 = New System.Windows.Forms.MaskedTextBox
        Me.contacttype_COMBO = New System.Windows.Forms.ComboBox
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.Check1 = New System.Windows.Forms.CheckBox
        Me.Command5 = New System.Windows.Forms.Button
        Me.Text3 = New System.Windows.Forms.TextBox
        Me.Text2 = New System.Windows.Forms.TextBox
        Me.Command8 = New System.Windows.Forms.Button
        Me.Command7 = New System.Windows.Forms.Button
        Me.Command3 = New System.Windows.Forms.Button
        Me.Text9 = New System.Windows.Forms.TextBox
        Me.Text4 = New System.Windows.Forms.TextBox
        Me.Command1 = New System.Windows.Forms.Button
        Me.Command2 = New System.Windows.Forms.Button
        Me.Text5 = New System.Windows.Forms.TextBox
        Me.Command10 = New System.Windows.Forms.Button
        Me.Command9 = New System.Windows.Forms.Button
        Me.Command11 = New System.Windows.Forms.Button
        Me.Command6 = New System.Windows.Forms.Button
        Me.Command12 = New System.Windows.Forms.Button
        Me.Command4 = New System.Windows.Forms.Button
        Me.TxtContactNo = New System.Windows.Forms.TextBox
        Me.TxtAddress = New System.Windows.Forms.TextBox
        Me.TxtName = New System.Windows.Forms.TextBox
        Me.TxtMessage = New System.Windows.Forms.TextBox
        Me.Text10 = New System.Windows.Forms.TextBox
        Me.Check4 = New System.Windows.Forms.CheckBox
        Me.Check3 = New System.Windows.Forms.CheckBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.MSHFlexGrid2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Me.MSHFlexGrid3 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Me.MSHFlexGrid4 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Me.MSHFlexGrid5 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Me.address_TXT = New System.Windows.Forms.TextBox
        Me.browse_BTN = New System.Windows.Forms.Button
        Me.city_TXT = New System.Windows.Forms.TextBox
        Me.contactno_TXT = New System.Windows.Forms.TextBox
        Me.delete_BTN = New System.Windows.Forms.Button
        Me.district_TXT = New System.Windows.Forms.TextBox
        Me.email_TXT = New System.Windows.Forms.TextBox
        Me.fax_TXT = New System.Windows.Forms.TextBox
        Me.mobile1_TXT = New System.Windows.Forms.TextBox
        Me.mobile2_TXT = New System.Windows.Forms.TextBox
        Me.name_TXT = New System.Windows.Forms.TextBox
        Me.party_TXT = New System.Windows.Forms.TextBox
        Me.phone1_TXT = New System.Windows.Forms.TextBox
        Me.phone2_TXT = New System.Windows.Forms.TextBox
        Me.pincode_TXT = New System.Windows.Forms.TextBox
        Me.reject_BTN = New System.Windows.Forms.Button
        Me.remove_BTN = New System.Windows.Forms.Button
        Me.state_TXT = New System.Windows.Forms.TextBox
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.SSTab1 = New System.Windows.Forms.TabControl
        Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage
        Me.Picture1 = New System.Windows.Forms.Panel
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me.Text7 = New System.Windows.Forms.TextBox
        Me.Text6 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Frame5 = New System.Windows.Forms.GroupBox
        Me.Picture4 = New System.Windows.Forms.Panel
        Me.Frame9 = New System.Windows.Forms.Panel
        Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage
        Me.Picture2 = New System.Windows.Forms.Panel
        Me.Frame10 = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Frame6 = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Frame7 = New System.Windows.Forms.GroupBox
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Frame8 = New System.Windows.Forms.GroupBox
        Me.Frame11 = New System.Windows.Forms.Panel
        Me._SSTab1_TabPage2 = New System.Windows.Forms.TabPage
        Me.Picture3 = New System.Windows.Forms.Panel
        Me.Frame18 = New System.Windows.Forms.Panel
        Me.Frame13 = New System.Windows.Forms.GroupBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Frame15 = New System.Windows.Forms.GroupBox
        Me.Frame16 = New System.Windows.Forms.GroupBox
        Me.ext_1_TXT = New System.Windows.Forms.TextBox
        Me.ext_TXT = New System.Windows.Forms.TextBox
        Me.filename_TXT = New System.Windows.Forms.TextBox
        Me.slno_TXT = New System.Windows.Forms.TextBox
        Me.operatorno_TXT = New System.Windows.Forms.TextBox
        Me.party_no_txt = New System.Windows.Forms.TextBox
        Me.partyno_TXT = New System.Windows.Forms.TextBox
        Me.accept_BTN = New System.Windows.Forms.Button
        Me.Frame17 = New System.Windows.Forms.Panel
        Me.contactimage = New System.Windows.Forms.PictureBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.Label14 = New System.Windows.Forms.Label
        Me.imageDialogOpen = New System.Windows.Forms.OpenFileDialog
        Me.Check2 = New System.Windows.Forms.CheckBox
        Me.Frame12 = New System.Windows.Forms.GroupBox
        Me.Image2 = New System.Windows.Forms.PictureBox
        Me.Image1 = New System.Windows.Forms.PictureBox
        Me.Frame14 = New System.Windows.Forms.GroupBox
        Me.Label12 = New System.Windows.Forms.Label
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexGrid3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexGrid4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexGrid5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame2.SuspendLayout()
        Me.SSTab1.SuspendLayout()
        Me._SSTab1_TabPage0.SuspendLayout()
        Me.Picture1.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Picture4.SuspendLayout()
        Me.Frame9.SuspendLayout()
        Me._SSTab1_TabPage1.SuspendLayout()
        Me.Picture2.SuspendLayout()
        Me.Frame10.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.Frame7.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame8.SuspendLayout()
        Me.Frame11.SuspendLayout()
        Me._SSTab1_TabPage2.SuspendLayout()
        Me.Picture3.SuspendLayout()
        Me.Frame18.SuspendLayout()
        Me.Frame13.SuspendLayout()
        Me.Frame15.SuspendLayout()
        Me.Frame16.SuspendLayout()
        CType(Me.contactimage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame12.SuspendLayout()
        CType(Me.Image2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame14.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "Message & Remarks"
        '
        'MaskEdBox1
        '
        Me.MaskEdBox1.AllowPromptAsInput = False
        Me.MaskEdBox1.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskEdBox1.Location = New System.Drawing.Point(4, 27)
        Me.MaskEdBox1.Mask = "##/##/####"
        Me.MaskEdBox1.Name = "MaskEdBox1"
        Me.MaskEdBox1.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskEdBox1.Size = New System.Drawing.Size(92, 22)
        Me.MaskEdBox1.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.MaskEdBox1, "'Ctrl+A' or 'F9' : Go To Grid For Edit, Enter Date of Message In [DD/MM/YYYY For" & _
                "mat]")
        '
        'Text8
        '
        Me.Text8.AcceptsReturn = True
        Me.Text8.BackColor = System.Drawing.SystemColors.Window
        Me.Text8.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Text8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text8.Location = New System.Drawing.Point(0, 1)
        Me.Text8.MaxLength = 250
        Me.Text8.Name = "Text8"
        Me.Text8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text8.Size = New System.Drawing.Size(50, 15)
        Me.Text8.TabIndex = 9
        Me.Text8.TabStop = False
        Me.Text8.Text = "Text6"
        Me.ToolTip1.SetToolTip(Me.Text8, "'INSERT' - Save To Dictionary, 'F2' - Open List of Dictionary(CONTROL), 'ALT+F2' " & _
                ": List of Dictionary(FORM) , 'CTRL+F2) : List of Dictionary(All), 'Shift+F2' : L" & _
                "ist of Prev. Saved Data.")
        '
        'MaskEdBox4
        '
        Me.MaskEdBox4.AllowPromptAsInput = False
        Me.MaskEdBox4.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskEdBox4.Location = New System.Drawing.Point(97, 14)
        Me.MaskEdBox4.Mask = "##/##/####"
        Me.MaskEdBox4.Name = "MaskEdBox4"
        Me.MaskEdBox4.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskEdBox4.Size = New System.Drawing.Size(91, 22)
        Me.MaskEdBox4.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.MaskEdBox4, "Enter From Date in 'dd/MM/yyyy' Format")
        '
        'MaskEdBox5
        '
        Me.MaskEdBox5.AllowPromptAsInput = False
        Me.MaskEdBox5.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskEdBox5.Location = New System.Drawing.Point(300, 14)
        Me.MaskEdBox5.Mask = "##/##/####"
        Me.MaskEdBox5.Name = "MaskEdBox5"
        Me.MaskEdBox5.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskEdBox5.Size = New System.Drawing.Size(91, 22)
        Me.MaskEdBox5.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.MaskEdBox5, "Enter To Date in 'dd/MM/yyyy' Format")
        '
        'MaskEdBox2
        '
        Me.MaskEdBox2.AllowPromptAsInput = False
        Me.MaskEdBox2.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskEdBox2.Location = New System.Drawing.Point(4, 31)
        Me.MaskEdBox2.Mask = "##/##/####"
        Me.MaskEdBox2.Name = "MaskEdBox2"
        Me.MaskEdBox2.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskEdBox2.Size = New System.Drawing.Size(90, 22)
        Me.MaskEdBox2.TabIndex = 16
        Me.ToolTip1.SetToolTip(Me.MaskEdBox2, "'Ctrl+A' or 'F9' : Go To Grid For Edit, Enter Date in 'dd/MM/yyyy' Format")
        '
        'MaskEdBox3
        '
        Me.MaskEdBox3.AllowPromptAsInput = False
        Me.MaskEdBox3.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskEdBox3.Location = New System.Drawing.Point(4, 31)
        Me.MaskEdBox3.Mask = "##/##/####"
        Me.MaskEdBox3.Name = "MaskEdBox3"
        Me.MaskEdBox3.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskEdBox3.Size = New System.Drawing.Size(91, 22)
        Me.MaskEdBox3.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.MaskEdBox3, "'Ctrl+A' or 'F9' : Go To Grid For Edit, Enter Date in 'dd/MM/yyyy' Format")
        '
        'MaskEdBox6
        '
        Me.MaskEdBox6.AllowPromptAsInput = False
        Me.MaskEdBox6.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskEdBox6.Location = New System.Drawing.Point(4, 28)
        Me.MaskEdBox6.Mask = "##/##/####"
        Me.MaskEdBox6.Name = "MaskEdBox6"
        Me.MaskEdBox6.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskEdBox6.Size = New System.Drawing.Size(89, 22)
        Me.MaskEdBox6.TabIndex = 54
        Me.ToolTip1.SetToolTip(Me.MaskEdBox6, "'Ctrl+A' or 'F9' : Go To Grid For Edit, Enter Date of Message In [DD/MM/YYYY For" & _
                "mat]")
        '
        'contacttype_COMBO
        '
        Me.contacttype_COMBO.BackColor = System.Drawing.SystemColors.Window
        Me.contacttype_COMBO.Cursor = System.Windows.Forms.Cursors.Default
        Me.contacttype_COMBO.Items.AddRange(New Object() {"Business", "Family", "Friend", "Other"})
        Me.contacttype_COMBO.Location = New System.Drawing.Point(128, 17)
        Me.contacttype_COMBO.Name = "contacttype_COMBO"
        Me.contacttype_COMBO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.contacttype_COMBO.Size = New System.Drawing.Size(181, 24)
        Me.contacttype_COMBO.TabIndex = 83
        Me.ToolTip1.SetToolTip(Me.contacttype_COMBO, "Select Contact Type.")
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text1.Location = New System.Drawing.Point(96, 27)
        Me.Text1.MaxLength = 0
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(162, 22)
        Me.Text1.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.Text1, "Double CLick' Or Press 'Enter' Key To Open List of A/C Group For Selection.")
        '
        'Check1
        '
        Me.Check1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Check1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check1.ForeColor = System.Drawing.Color.Yellow
        Me.Check1.Location = New System.Drawing.Point(731, 26)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(97, 23)
        Me.Check1.TabIndex = 5
        Me.Check1.Text = "Discontinue"
        Me.ToolTip1.SetToolTip(Me.Check1, "Check For Discontinue.")
        Me.Check1.UseVisualStyleBackColor = False
        '
        'Command5
        '
        Me.Command5.BackColor = System.Drawing.Color.Lime
        Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command5.Location = New System.Drawing.Point(830, 24)
        Me.Command5.Name = "Command5"
        Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command5.Size = New System.Drawing.Size(33, 25)
        Me.Command5.TabIndex = 6
        Me.Command5.Text = "&Ok"
        Me.ToolTip1.SetToolTip(Me.Command5, "Click here or Press 'Alt+O' To Save Message.")
        Me.Command5.UseVisualStyleBackColor = False
        '
        'Text3
        '
        Me.Text3.AcceptsReturn = True
        Me.Text3.BackColor = System.Drawing.SystemColors.Window
        Me.Text3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text3.Location = New System.Drawing.Point(461, 27)
        Me.Text3.MaxLength = 30
        Me.Text3.Name = "Text3"
        Me.Text3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text3.Size = New System.Drawing.Size(269, 22)
        Me.Text3.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.Text3, "Enter Message.")
        '
        'Text2
        '
        Me.Text2.AcceptsReturn = True
        Me.Text2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text2.Location = New System.Drawing.Point(259, 27)
        Me.Text2.MaxLength = 0
        Me.Text2.Name = "Text2"
        Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text2.Size = New System.Drawing.Size(201, 22)
        Me.Text2.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.Text2, "'Double CLick' Or Press 'Enter' Key To Open List of A/C Name For Selection.")
        '
        'Command8
        '
        Me.Command8.BackColor = System.Drawing.Color.Lime
        Me.Command8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command8.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command8.Location = New System.Drawing.Point(6, 16)
        Me.Command8.Name = "Command8"
        Me.Command8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command8.Size = New System.Drawing.Size(129, 28)
        Me.Command8.TabIndex = 10
        Me.Command8.Text = "&Accept"
        Me.ToolTip1.SetToolTip(Me.Command8, "Press Alt+A/M To Accept/Modify.")
        Me.Command8.UseVisualStyleBackColor = False
        '
        'Command7
        '
        Me.Command7.BackColor = System.Drawing.Color.Lime
        Me.Command7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command7.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command7.Location = New System.Drawing.Point(8, 53)
        Me.Command7.Name = "Command7"
        Me.Command7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command7.Size = New System.Drawing.Size(129, 28)
        Me.Command7.TabIndex = 11
        Me.Command7.Text = "C&lear"
        Me.ToolTip1.SetToolTip(Me.Command7, "Press Alt+L To Clear.")
        Me.Command7.UseVisualStyleBackColor = False
        '
        'Command3
        '
        Me.Command3.BackColor = System.Drawing.Color.Lime
        Me.Command3.CausesValidation = False
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command3.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command3.Location = New System.Drawing.Point(728, 371)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(129, 28)
        Me.Command3.TabIndex = 12
        Me.Command3.Text = "&Close"
        Me.ToolTip1.SetToolTip(Me.Command3, "Press Alt+C To Close .")
        Me.Command3.UseVisualStyleBackColor = False
        '
        'Text9
        '
        Me.Text9.AcceptsReturn = True
        Me.Text9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text9.Location = New System.Drawing.Point(549, 14)
        Me.Text9.MaxLength = 0
        Me.Text9.Name = "Text9"
        Me.Text9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text9.Size = New System.Drawing.Size(277, 22)
        Me.Text9.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.Text9, "Enter or Double-Click To Open List of Days For Selection.")
        '
        'Text4
        '
        Me.Text4.AcceptsReturn = True
        Me.Text4.BackColor = System.Drawing.SystemColors.Window
        Me.Text4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text4.Location = New System.Drawing.Point(96, 31)
        Me.Text4.MaxLength = 30
        Me.Text4.Name = "Text4"
        Me.Text4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text4.Size = New System.Drawing.Size(253, 22)
        Me.Text4.TabIndex = 17
        Me.ToolTip1.SetToolTip(Me.Text4, "Enter Remarks - Reason of Holiday.")
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.Color.Lime
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command1.Location = New System.Drawing.Point(350, 29)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(31, 22)
        Me.Command1.TabIndex = 18
        Me.Command1.Text = "&Ok"
        Me.ToolTip1.SetToolTip(Me.Command1, "Press Alt+O Or Click here To Save Weekly Holidays.")
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.Color.Lime
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command2.Location = New System.Drawing.Point(442, 30)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(32, 22)
        Me.Command2.TabIndex = 21
        Me.Command2.Text = "O&K"
        Me.ToolTip1.SetToolTip(Me.Command2, "Press Alt+K Or Click here To Save National Holidays.")
        Me.Command2.UseVisualStyleBackColor = False
        '
        'Text5
        '
        Me.Text5.AcceptsReturn = True
        Me.Text5.BackColor = System.Drawing.SystemColors.Window
        Me.Text5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text5.Location = New System.Drawing.Point(96, 31)
        Me.Text5.MaxLength = 30
        Me.Text5.Name = "Text5"
        Me.Text5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text5.Size = New System.Drawing.Size(343, 22)
        Me.Text5.TabIndex = 20
        Me.ToolTip1.SetToolTip(Me.Text5, "Enter Remarks - Reason of Holiday.")
        '
        'Command10
        '
        Me.Command10.BackColor = System.Drawing.Color.Lime
        Me.Command10.CausesValidation = False
        Me.Command10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command10.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command10.Location = New System.Drawing.Point(14, 7)
        Me.Command10.Name = "Command10"
        Me.Command10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command10.Size = New System.Drawing.Size(129, 28)
        Me.Command10.TabIndex = 52
        Me.Command10.Text = "&Close"
        Me.ToolTip1.SetToolTip(Me.Command10, "Press Alt+R Or Click Here To Reject.")
        Me.Command10.UseVisualStyleBackColor = False
        '
        'Command9
        '
        Me.Command9.BackColor = System.Drawing.Color.Lime
        Me.Command9.CausesValidation = False
        Me.Command9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command9.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command9.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command9.Location = New System.Drawing.Point(275, 5)
        Me.Command9.Name = "Command9"
        Me.Command9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command9.Size = New System.Drawing.Size(129, 27)
        Me.Command9.TabIndex = 75
        Me.Command9.Text = "&Close"
        Me.ToolTip1.SetToolTip(Me.Command9, "Press Alt+R To Close .")
        Me.Command9.UseVisualStyleBackColor = False
        '
        'Command11
        '
        Me.Command11.BackColor = System.Drawing.Color.Lime
        Me.Command11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command11.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command11.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command11.Location = New System.Drawing.Point(140, 6)
        Me.Command11.Name = "Command11"
        Me.Command11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command11.Size = New System.Drawing.Size(129, 27)
        Me.Command11.TabIndex = 68
        Me.Command11.Text = "&Delete"
        Me.ToolTip1.SetToolTip(Me.Command11, "Press Alt+D To Delete.")
        Me.Command11.UseVisualStyleBackColor = False
        '
        'Command6
        '
        Me.Command6.BackColor = System.Drawing.Color.Lime
        Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command6.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command6.Location = New System.Drawing.Point(5, 5)
        Me.Command6.Name = "Command6"
        Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command6.Size = New System.Drawing.Size(129, 27)
        Me.Command6.TabIndex = 67
        Me.Command6.Text = "&Accept"
        Me.ToolTip1.SetToolTip(Me.Command6, "Press Alt+A/M To Accept/Modify.")
        Me.Command6.UseVisualStyleBackColor = False
        '
        'Command12
        '
        Me.Command12.BackColor = System.Drawing.Color.Lime
        Me.Command12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command12.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command12.Location = New System.Drawing.Point(750, 25)
        Me.Command12.Name = "Command12"
        Me.Command12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command12.Size = New System.Drawing.Size(115, 25)
        Me.Command12.TabIndex = 63
        Me.Command12.Text = "+ Contact &Book"
        Me.ToolTip1.SetToolTip(Me.Command12, "Press Alt+ B Or Click  To Add To Contact Book.")
        Me.Command12.UseVisualStyleBackColor = False
        '
        'Command4
        '
        Me.Command4.BackColor = System.Drawing.Color.Lime
        Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command4.Location = New System.Drawing.Point(715, 25)
        Me.Command4.Name = "Command4"
        Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command4.Size = New System.Drawing.Size(35, 25)
        Me.Command4.TabIndex = 62
        Me.Command4.Text = "&Ok"
        Me.ToolTip1.SetToolTip(Me.Command4, "Press Alt+ O Or Click  To Save Data.")
        Me.Command4.UseVisualStyleBackColor = False
        '
        'TxtContactNo
        '
        Me.TxtContactNo.AcceptsReturn = True
        Me.TxtContactNo.BackColor = System.Drawing.Color.White
        Me.TxtContactNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtContactNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContactNo.Location = New System.Drawing.Point(622, 28)
        Me.TxtContactNo.MaxLength = 20
        Me.TxtContactNo.Name = "TxtContactNo"
        Me.TxtContactNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtContactNo.Size = New System.Drawing.Size(88, 22)
        Me.TxtContactNo.TabIndex = 61
        Me.ToolTip1.SetToolTip(Me.TxtContactNo, "Enter Contact No.")
        '
        'TxtAddress
        '
        Me.TxtAddress.AcceptsReturn = True
        Me.TxtAddress.BackColor = System.Drawing.Color.White
        Me.TxtAddress.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAddress.Location = New System.Drawing.Point(449, 28)
        Me.TxtAddress.MaxLength = 80
        Me.TxtAddress.Name = "TxtAddress"
        Me.TxtAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAddress.Size = New System.Drawing.Size(172, 22)
        Me.TxtAddress.TabIndex = 59
        Me.ToolTip1.SetToolTip(Me.TxtAddress, "Enter Address.")
        '
        'TxtName
        '
        Me.TxtName.AcceptsReturn = True
        Me.TxtName.BackColor = System.Drawing.Color.White
        Me.TxtName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtName.Location = New System.Drawing.Point(312, 28)
        Me.TxtName.MaxLength = 50
        Me.TxtName.Name = "TxtName"
        Me.TxtName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtName.Size = New System.Drawing.Size(136, 22)
        Me.TxtName.TabIndex = 57
        Me.ToolTip1.SetToolTip(Me.TxtName, "Enter Name.")
        '
        'TxtMessage
        '
        Me.TxtMessage.AcceptsReturn = True
        Me.TxtMessage.BackColor = System.Drawing.SystemColors.Window
        Me.TxtMessage.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMessage.Location = New System.Drawing.Point(94, 28)
        Me.TxtMessage.MaxLength = 30
        Me.TxtMessage.Name = "TxtMessage"
        Me.TxtMessage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtMessage.Size = New System.Drawing.Size(217, 22)
        Me.TxtMessage.TabIndex = 55
        Me.ToolTip1.SetToolTip(Me.TxtMessage, "Enter Message.")
        '
        'Text10
        '
        Me.Text10.AcceptsReturn = True
        Me.Text10.BackColor = System.Drawing.Color.White
        Me.Text10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text10.Location = New System.Drawing.Point(148, 12)
        Me.Text10.MaxLength = 5
        Me.Text10.Name = "Text10"
        Me.Text10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text10.Size = New System.Drawing.Size(61, 22)
        Me.Text10.TabIndex = 78
        Me.Text10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.Text10, "Enter Value In Minute.")
        '
        'Check4
        '
        Me.Check4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check4.Location = New System.Drawing.Point(437, 13)
        Me.Check4.Name = "Check4"
        Me.Check4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check4.Size = New System.Drawing.Size(224, 20)
        Me.Check4.TabIndex = 80
        Me.Check4.Text = "Show On End Of The Program"
        Me.ToolTip1.SetToolTip(Me.Check4, "MeetinG Date & Message Show On End Of The Programme.")
        Me.Check4.UseVisualStyleBackColor = False
        '
        'Check3
        '
        Me.Check3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check3.Location = New System.Drawing.Point(212, 13)
        Me.Check3.Name = "Check3"
        Me.Check3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check3.Size = New System.Drawing.Size(221, 20)
        Me.Check3.TabIndex = 79
        Me.Check3.Text = "Show On Start Of The Program"
        Me.ToolTip1.SetToolTip(Me.Check3, "MeetinG Date & Message Show On Start Of The Programme.")
        Me.Check3.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Lime
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(8, 94)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(129, 23)
        Me.Button1.TabIndex = 13
        Me.Button1.Text = "&Reject"
        Me.ToolTip1.SetToolTip(Me.Button1, "Press Alt+C To Close .")
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.Lime
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(14, 7)
        Me.Button2.Name = "Button2"
        Me.Button2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button2.Size = New System.Drawing.Size(129, 23)
        Me.Button2.TabIndex = 53
        Me.Button2.Text = "&Reject"
        Me.ToolTip1.SetToolTip(Me.Button2, "Press Alt+R Or Click Here To Reject.")
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.Lime
        Me.Button3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(275, 7)
        Me.Button3.Name = "Button3"
        Me.Button3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button3.Size = New System.Drawing.Size(129, 23)
        Me.Button3.TabIndex = 76
        Me.Button3.Text = "&Reject"
        Me.ToolTip1.SetToolTip(Me.Button3, "Press Alt+R To Close .")
        Me.Button3.UseVisualStyleBackColor = False
        '
        'MSHFlexGrid2
        '
        Me.MSHFlexGrid2.DataSource = Nothing
        Me.MSHFlexGrid2.Location = New System.Drawing.Point(3, 7)
        Me.MSHFlexGrid2.Name = "MSHFlexGrid2"
        Me.MSHFlexGrid2.OcxState = CType(resources.GetObject("MSHFlexGrid2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid2.Size = New System.Drawing.Size(711, 155)
        Me.MSHFlexGrid2.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.MSHFlexGrid2, "Head & Its Remarks Window.")
        '
        'MSHFlexGrid3
        '
        Me.MSHFlexGrid3.CausesValidation = False
        Me.MSHFlexGrid3.DataSource = Nothing
        Me.MSHFlexGrid3.Location = New System.Drawing.Point(2, 16)
        Me.MSHFlexGrid3.Name = "MSHFlexGrid3"
        Me.MSHFlexGrid3.OcxState = CType(resources.GetObject("MSHFlexGrid3.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid3.Size = New System.Drawing.Size(377, 325)
        Me.MSHFlexGrid3.TabIndex = 35
        Me.ToolTip1.SetToolTip(Me.MSHFlexGrid3, "Ctrl+A or F9 " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Go To Date, 'Enter' : " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Send Row detail UP For Edit and Cursor Pos On Date.")
        '
        'MSHFlexGrid4
        '
        Me.MSHFlexGrid4.DataSource = Nothing
        Me.MSHFlexGrid4.Location = New System.Drawing.Point(4, 16)
        Me.MSHFlexGrid4.Name = "MSHFlexGrid4"
        Me.MSHFlexGrid4.OcxState = CType(resources.GetObject("MSHFlexGrid4.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid4.Size = New System.Drawing.Size(470, 282)
        Me.MSHFlexGrid4.TabIndex = 50
        Me.ToolTip1.SetToolTip(Me.MSHFlexGrid4, "Ctrl+A' or 'F9 : Go To Date, 'Enter' " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " Send Row detail UP For Edit" & _
                " and Cursor Pos On Date.")
        '
        'MSHFlexGrid5
        '
        Me.MSHFlexGrid5.DataSource = Nothing
        Me.MSHFlexGrid5.Location = New System.Drawing.Point(4, 11)
        Me.MSHFlexGrid5.Name = "MSHFlexGrid5"
        Me.MSHFlexGrid5.OcxState = CType(resources.GetObject("MSHFlexGrid5.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid5.Size = New System.Drawing.Size(706, 328)
        Me.MSHFlexGrid5.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.MSHFlexGrid5, "Ctrl+A or 'F9 : Go To Date, Enter : " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Send Row detail UP On Dbl Click For Edit" & _
                " and Cursor Pos On Date." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press F3 or + To Add To Contact Book.""")
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.DataSource = Nothing
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(1, 9)
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.OcxState = CType(resources.GetObject("MSHFlexGrid1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(869, 225)
        Me.MSHFlexGrid1.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.MSHFlexGrid1, "Ctrl+A' or 'F9 " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Go To Date, 'Enter' " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Send Row detail UP For Edit " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Cursor Pos On Date.")
        '
        'address_TXT
        '
        Me.address_TXT.AcceptsReturn = True
        Me.address_TXT.BackColor = System.Drawing.SystemColors.Window
        Me.address_TXT.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.address_TXT.Location = New System.Drawing.Point(128, 71)
        Me.address_TXT.MaxLength = 0
        Me.address_TXT.Multiline = True
        Me.address_TXT.Name = "address_TXT"
        Me.address_TXT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.address_TXT.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.address_TXT.Size = New System.Drawing.Size(181, 83)
        Me.address_TXT.TabIndex = 87
        Me.ToolTip1.SetToolTip(Me.address_TXT, "Enter Address.")
        '
        'browse_BTN
        '
        Me.browse_BTN.BackColor = System.Drawing.Color.Lime
        Me.browse_BTN.Cursor = System.Windows.Forms.Cursors.Default
        Me.browse_BTN.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.browse_BTN.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.browse_BTN.Location = New System.Drawing.Point(530, 38)
        Me.browse_BTN.Name = "browse_BTN"
        Me.browse_BTN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.browse_BTN.Size = New System.Drawing.Size(69, 23)
        Me.browse_BTN.TabIndex = 85
        Me.browse_BTN.Text = "&Browse..."
        Me.ToolTip1.SetToolTip(Me.browse_BTN, "Press Alt+B Or Click Brows Button To Select Image.")
        Me.browse_BTN.UseVisualStyleBackColor = False
        '
        'city_TXT
        '
        Me.city_TXT.AcceptsReturn = True
        Me.city_TXT.BackColor = System.Drawing.SystemColors.Window
        Me.city_TXT.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.city_TXT.Location = New System.Drawing.Point(128, 158)
        Me.city_TXT.MaxLength = 0
        Me.city_TXT.Name = "city_TXT"
        Me.city_TXT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.city_TXT.Size = New System.Drawing.Size(181, 22)
        Me.city_TXT.TabIndex = 90
        Me.ToolTip1.SetToolTip(Me.city_TXT, "Enter City.")
        '
        'contactno_TXT
        '
        Me.contactno_TXT.AcceptsReturn = True
        Me.contactno_TXT.BackColor = System.Drawing.SystemColors.Window
        Me.contactno_TXT.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.contactno_TXT.Location = New System.Drawing.Point(420, 105)
        Me.contactno_TXT.MaxLength = 20
        Me.contactno_TXT.Name = "contactno_TXT"
        Me.contactno_TXT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.contactno_TXT.Size = New System.Drawing.Size(181, 22)
        Me.contactno_TXT.TabIndex = 88
        Me.ToolTip1.SetToolTip(Me.contactno_TXT, "Enter Contact No.")
        '
        'delete_BTN
        '
        Me.delete_BTN.BackColor = System.Drawing.Color.Lime
        Me.delete_BTN.Cursor = System.Windows.Forms.Cursors.Default
        Me.delete_BTN.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.delete_BTN.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.delete_BTN.Location = New System.Drawing.Point(256, 293)
        Me.delete_BTN.Name = "delete_BTN"
        Me.delete_BTN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.delete_BTN.Size = New System.Drawing.Size(129, 23)
        Me.delete_BTN.TabIndex = 101
        Me.delete_BTN.Text = "&Delete"
        Me.ToolTip1.SetToolTip(Me.delete_BTN, "Press Alt +D Or Mouse Click On Delete Button To Delete Selected Contact.")
        Me.delete_BTN.UseVisualStyleBackColor = False
        '
        'district_TXT
        '
        Me.district_TXT.AcceptsReturn = True
        Me.district_TXT.BackColor = System.Drawing.SystemColors.Window
        Me.district_TXT.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.district_TXT.Location = New System.Drawing.Point(420, 158)
        Me.district_TXT.MaxLength = 0
        Me.district_TXT.Name = "district_TXT"
        Me.district_TXT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.district_TXT.Size = New System.Drawing.Size(181, 22)
        Me.district_TXT.TabIndex = 91
        Me.ToolTip1.SetToolTip(Me.district_TXT, "Enter District.")
        '
        'email_TXT
        '
        Me.email_TXT.AcceptsReturn = True
        Me.email_TXT.BackColor = System.Drawing.SystemColors.Window
        Me.email_TXT.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.email_TXT.Location = New System.Drawing.Point(420, 262)
        Me.email_TXT.MaxLength = 0
        Me.email_TXT.Name = "email_TXT"
        Me.email_TXT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.email_TXT.Size = New System.Drawing.Size(181, 22)
        Me.email_TXT.TabIndex = 99
        Me.ToolTip1.SetToolTip(Me.email_TXT, "Enter E-Mail.")
        '
        'fax_TXT
        '
        Me.fax_TXT.AcceptsReturn = True
        Me.fax_TXT.BackColor = System.Drawing.SystemColors.Window
        Me.fax_TXT.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.fax_TXT.Location = New System.Drawing.Point(128, 262)
        Me.fax_TXT.MaxLength = 20
        Me.fax_TXT.Name = "fax_TXT"
        Me.fax_TXT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fax_TXT.Size = New System.Drawing.Size(181, 22)
        Me.fax_TXT.TabIndex = 98
        Me.ToolTip1.SetToolTip(Me.fax_TXT, "Enter Fax No.")
        '
        'mobile1_TXT
        '
        Me.mobile1_TXT.AcceptsReturn = True
        Me.mobile1_TXT.BackColor = System.Drawing.SystemColors.Window
        Me.mobile1_TXT.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.mobile1_TXT.Location = New System.Drawing.Point(128, 236)
        Me.mobile1_TXT.MaxLength = 10
        Me.mobile1_TXT.Name = "mobile1_TXT"
        Me.mobile1_TXT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.mobile1_TXT.Size = New System.Drawing.Size(181, 22)
        Me.mobile1_TXT.TabIndex = 96
        Me.ToolTip1.SetToolTip(Me.mobile1_TXT, "Enter Mobile 1.")
        '
        'mobile2_TXT
        '
        Me.mobile2_TXT.AcceptsReturn = True
        Me.mobile2_TXT.BackColor = System.Drawing.SystemColors.Window
        Me.mobile2_TXT.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.mobile2_TXT.Location = New System.Drawing.Point(420, 236)
        Me.mobile2_TXT.MaxLength = 10
        Me.mobile2_TXT.Name = "mobile2_TXT"
        Me.mobile2_TXT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.mobile2_TXT.Size = New System.Drawing.Size(181, 22)
        Me.mobile2_TXT.TabIndex = 97
        Me.ToolTip1.SetToolTip(Me.mobile2_TXT, "Enter Mobile 2.")
        '
        'name_TXT
        '
        Me.name_TXT.AcceptsReturn = True
        Me.name_TXT.BackColor = System.Drawing.SystemColors.Window
        Me.name_TXT.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.name_TXT.Location = New System.Drawing.Point(128, 45)
        Me.name_TXT.MaxLength = 0
        Me.name_TXT.Name = "name_TXT"
        Me.name_TXT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.name_TXT.Size = New System.Drawing.Size(181, 22)
        Me.name_TXT.TabIndex = 84
        Me.ToolTip1.SetToolTip(Me.name_TXT, "Enter Name.")
        '
        'party_TXT
        '
        Me.party_TXT.AcceptsReturn = True
        Me.party_TXT.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.party_TXT.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.party_TXT.Location = New System.Drawing.Point(420, 131)
        Me.party_TXT.MaxLength = 0
        Me.party_TXT.Name = "party_TXT"
        Me.party_TXT.ReadOnly = True
        Me.party_TXT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.party_TXT.Size = New System.Drawing.Size(181, 22)
        Me.party_TXT.TabIndex = 89
        Me.ToolTip1.SetToolTip(Me.party_TXT, "Press Enter Or Double Click To Select Party."" " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press Delete To Remove Party.")
        '
        'phone1_TXT
        '
        Me.phone1_TXT.AcceptsReturn = True
        Me.phone1_TXT.BackColor = System.Drawing.SystemColors.Window
        Me.phone1_TXT.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.phone1_TXT.Location = New System.Drawing.Point(128, 210)
        Me.phone1_TXT.MaxLength = 20
        Me.phone1_TXT.Name = "phone1_TXT"
        Me.phone1_TXT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.phone1_TXT.Size = New System.Drawing.Size(181, 22)
        Me.phone1_TXT.TabIndex = 94
        Me.ToolTip1.SetToolTip(Me.phone1_TXT, "Enter Phone 1.")
        '
        'phone2_TXT
        '
        Me.phone2_TXT.AcceptsReturn = True
        Me.phone2_TXT.BackColor = System.Drawing.SystemColors.Window
        Me.phone2_TXT.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.phone2_TXT.Location = New System.Drawing.Point(420, 210)
        Me.phone2_TXT.MaxLength = 20
        Me.phone2_TXT.Name = "phone2_TXT"
        Me.phone2_TXT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.phone2_TXT.Size = New System.Drawing.Size(181, 22)
        Me.phone2_TXT.TabIndex = 95
        Me.ToolTip1.SetToolTip(Me.phone2_TXT, "Enter Phone 2.")
        '
        'pincode_TXT
        '
        Me.pincode_TXT.AcceptsReturn = True
        Me.pincode_TXT.BackColor = System.Drawing.SystemColors.Window
        Me.pincode_TXT.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.pincode_TXT.Location = New System.Drawing.Point(420, 184)
        Me.pincode_TXT.MaxLength = 6
        Me.pincode_TXT.Name = "pincode_TXT"
        Me.pincode_TXT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pincode_TXT.Size = New System.Drawing.Size(181, 22)
        Me.pincode_TXT.TabIndex = 93
        Me.ToolTip1.SetToolTip(Me.pincode_TXT, "Enter Pin Code.")
        '
        'reject_BTN
        '
        Me.reject_BTN.BackColor = System.Drawing.Color.Lime
        Me.reject_BTN.Cursor = System.Windows.Forms.Cursors.Default
        Me.reject_BTN.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.reject_BTN.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.reject_BTN.Location = New System.Drawing.Point(392, 293)
        Me.reject_BTN.Name = "reject_BTN"
        Me.reject_BTN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.reject_BTN.Size = New System.Drawing.Size(129, 23)
        Me.reject_BTN.TabIndex = 102
        Me.reject_BTN.Text = "&Cancel"
        Me.ToolTip1.SetToolTip(Me.reject_BTN, "Press Alt +C Or Press Escap Or Mouse Click On Cancel Button To Cancel The Operati" & _
                "on.")
        Me.reject_BTN.UseVisualStyleBackColor = False
        '
        'remove_BTN
        '
        Me.remove_BTN.BackColor = System.Drawing.Color.Lime
        Me.remove_BTN.Cursor = System.Windows.Forms.Cursors.Default
        Me.remove_BTN.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.remove_BTN.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.remove_BTN.Location = New System.Drawing.Point(528, 79)
        Me.remove_BTN.Name = "remove_BTN"
        Me.remove_BTN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.remove_BTN.Size = New System.Drawing.Size(73, 23)
        Me.remove_BTN.TabIndex = 86
        Me.remove_BTN.Text = "&Remove"
        Me.ToolTip1.SetToolTip(Me.remove_BTN, "Press Alt+R Or Click Remove Button To Remove Selected Image And "" & Chr(13) & ""Th" & _
                "en Accept Or Modify To Save Without Photo.")
        Me.remove_BTN.UseVisualStyleBackColor = False
        '
        'state_TXT
        '
        Me.state_TXT.AcceptsReturn = True
        Me.state_TXT.BackColor = System.Drawing.SystemColors.Window
        Me.state_TXT.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.state_TXT.Location = New System.Drawing.Point(128, 184)
        Me.state_TXT.MaxLength = 0
        Me.state_TXT.Name = "state_TXT"
        Me.state_TXT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.state_TXT.Size = New System.Drawing.Size(181, 22)
        Me.state_TXT.TabIndex = 92
        Me.ToolTip1.SetToolTip(Me.state_TXT, "Enter State.")
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame2.Controls.Add(Me.SSTab1)
        Me.Frame2.Location = New System.Drawing.Point(4, -1)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(881, 461)
        Me.Frame2.TabIndex = 22
        Me.Frame2.TabStop = False
        '
        'SSTab1
        '
        Me.SSTab1.CausesValidation = False
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage2)
        Me.SSTab1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab1.HotTrack = True
        Me.SSTab1.ItemSize = New System.Drawing.Size(42, 18)
        Me.SSTab1.Location = New System.Drawing.Point(-3, 2)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 0
        Me.SSTab1.Size = New System.Drawing.Size(881, 457)
        Me.SSTab1.TabIndex = 0
        '
        '_SSTab1_TabPage0
        '
        Me._SSTab1_TabPage0.Controls.Add(Me.Picture1)
        Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
        Me._SSTab1_TabPage0.Size = New System.Drawing.Size(873, 431)
        Me._SSTab1_TabPage0.TabIndex = 0
        Me._SSTab1_TabPage0.Text = "MeetinG Date & Message"
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Picture1.Controls.Add(Me.Frame4)
        Me.Picture1.Controls.Add(Me.Frame1)
        Me.Picture1.Controls.Add(Me.Frame5)
        Me.Picture1.Controls.Add(Me.Command3)
        Me.Picture1.Controls.Add(Me.Frame9)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Location = New System.Drawing.Point(1, 3)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(873, 433)
        Me.Picture1.TabIndex = 23
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame4.Controls.Add(Me.Text7)
        Me.Frame4.Controls.Add(Me.Text6)
        Me.Frame4.Controls.Add(Me.Check1)
        Me.Frame4.Controls.Add(Me.Command5)
        Me.Frame4.Controls.Add(Me.Text3)
        Me.Frame4.Controls.Add(Me.Text2)
        Me.Frame4.Controls.Add(Me.Text1)
        Me.Frame4.Controls.Add(Me.MaskEdBox1)
        Me.Frame4.Controls.Add(Me.Label4)
        Me.Frame4.Controls.Add(Me.Label3)
        Me.Frame4.Controls.Add(Me.Label2)
        Me.Frame4.Controls.Add(Me.Label1)
        Me.Frame4.Location = New System.Drawing.Point(0, -6)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(871, 53)
        Me.Frame4.TabIndex = 0
        Me.Frame4.TabStop = False
        '
        'Text7
        '
        Me.Text7.AcceptsReturn = True
        Me.Text7.BackColor = System.Drawing.Color.White
        Me.Text7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text7.Location = New System.Drawing.Point(394, 7)
        Me.Text7.MaxLength = 0
        Me.Text7.Name = "Text7"
        Me.Text7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text7.Size = New System.Drawing.Size(37, 22)
        Me.Text7.TabIndex = 42
        Me.Text7.TabStop = False
        Me.Text7.Visible = False
        '
        'Text6
        '
        Me.Text6.AcceptsReturn = True
        Me.Text6.BackColor = System.Drawing.Color.White
        Me.Text6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text6.Location = New System.Drawing.Point(214, 6)
        Me.Text6.MaxLength = 0
        Me.Text6.Name = "Text6"
        Me.Text6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text6.Size = New System.Drawing.Size(38, 22)
        Me.Text6.TabIndex = 41
        Me.Text6.TabStop = False
        Me.Text6.Visible = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Location = New System.Drawing.Point(461, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(269, 17)
        Me.Label4.TabIndex = 30
        Me.Label4.Text = "Message"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Location = New System.Drawing.Point(260, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(199, 16)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "A/C Name"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Location = New System.Drawing.Point(97, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(161, 16)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "A/C Group"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Location = New System.Drawing.Point(3, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(92, 16)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "Date"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame1.Controls.Add(Me.MSHFlexGrid1)
        Me.Frame1.Location = New System.Drawing.Point(0, 38)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(873, 233)
        Me.Frame1.TabIndex = 1
        Me.Frame1.TabStop = False
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame5.Controls.Add(Me.Picture4)
        Me.Frame5.Controls.Add(Me.MSHFlexGrid2)
        Me.Frame5.Location = New System.Drawing.Point(0, 266)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(717, 162)
        Me.Frame5.TabIndex = 2
        Me.Frame5.TabStop = False
        '
        'Picture4
        '
        Me.Picture4.BackColor = System.Drawing.SystemColors.Window
        Me.Picture4.Controls.Add(Me.Text8)
        Me.Picture4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture4.Location = New System.Drawing.Point(519, 50)
        Me.Picture4.Name = "Picture4"
        Me.Picture4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture4.Size = New System.Drawing.Size(50, 19)
        Me.Picture4.TabIndex = 44
        Me.Picture4.Visible = False
        '
        'Frame9
        '
        Me.Frame9.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame9.CausesValidation = False
        Me.Frame9.Controls.Add(Me.Button1)
        Me.Frame9.Controls.Add(Me.Command8)
        Me.Frame9.Controls.Add(Me.Command7)
        Me.Frame9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame9.Location = New System.Drawing.Point(720, 282)
        Me.Frame9.Name = "Frame9"
        Me.Frame9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame9.Size = New System.Drawing.Size(145, 134)
        Me.Frame9.TabIndex = 3
        '
        '_SSTab1_TabPage1
        '
        Me._SSTab1_TabPage1.Controls.Add(Me.Picture2)
        Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
        Me._SSTab1_TabPage1.Size = New System.Drawing.Size(873, 431)
        Me._SSTab1_TabPage1.TabIndex = 1
        Me._SSTab1_TabPage1.Text = "Holidays List"
        '
        'Picture2
        '
        Me.Picture2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Picture2.Controls.Add(Me.Frame10)
        Me.Picture2.Controls.Add(Me.Frame6)
        Me.Picture2.Controls.Add(Me.Frame7)
        Me.Picture2.Controls.Add(Me.Frame3)
        Me.Picture2.Controls.Add(Me.Frame8)
        Me.Picture2.Controls.Add(Me.Frame11)
        Me.Picture2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture2.Location = New System.Drawing.Point(2, 0)
        Me.Picture2.Name = "Picture2"
        Me.Picture2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture2.Size = New System.Drawing.Size(869, 432)
        Me.Picture2.TabIndex = 31
        '
        'Frame10
        '
        Me.Frame10.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame10.Controls.Add(Me.Text9)
        Me.Frame10.Controls.Add(Me.MaskEdBox4)
        Me.Frame10.Controls.Add(Me.MaskEdBox5)
        Me.Frame10.Controls.Add(Me.Label9)
        Me.Frame10.Controls.Add(Me.Label11)
        Me.Frame10.Controls.Add(Me.Label10)
        Me.Frame10.Location = New System.Drawing.Point(1, -5)
        Me.Frame10.Name = "Frame10"
        Me.Frame10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame10.Size = New System.Drawing.Size(866, 48)
        Me.Frame10.TabIndex = 0
        Me.Frame10.TabStop = False
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(415, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(132, 19)
        Me.Label9.TabIndex = 53
        Me.Label9.Text = "Weekly Closing Day"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(230, 15)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(69, 21)
        Me.Label11.TabIndex = 40
        Me.Label11.Text = "To Date"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(27, 15)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(69, 20)
        Me.Label10.TabIndex = 39
        Me.Label10.Text = "From Date"
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame6.Controls.Add(Me.Text4)
        Me.Frame6.Controls.Add(Me.Command1)
        Me.Frame6.Controls.Add(Me.MaskEdBox2)
        Me.Frame6.Controls.Add(Me.Label5)
        Me.Frame6.Controls.Add(Me.Label8)
        Me.Frame6.Location = New System.Drawing.Point(0, 43)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(385, 53)
        Me.Frame6.TabIndex = 1
        Me.Frame6.TabStop = False
        Me.Frame6.Text = " Weekly Holidays "
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(96, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(252, 16)
        Me.Label5.TabIndex = 36
        Me.Label5.Text = "Remarks"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(4, 15)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(90, 16)
        Me.Label8.TabIndex = 33
        Me.Label8.Text = "Date"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Frame7
        '
        Me.Frame7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame7.CausesValidation = False
        Me.Frame7.Controls.Add(Me.MSHFlexGrid3)
        Me.Frame7.Location = New System.Drawing.Point(0, 86)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame7.Size = New System.Drawing.Size(385, 342)
        Me.Frame7.TabIndex = 34
        Me.Frame7.TabStop = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame3.Controls.Add(Me.Command2)
        Me.Frame3.Controls.Add(Me.Text5)
        Me.Frame3.Controls.Add(Me.MaskEdBox3)
        Me.Frame3.Controls.Add(Me.Label7)
        Me.Frame3.Controls.Add(Me.Label6)
        Me.Frame3.Location = New System.Drawing.Point(388, 43)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(477, 55)
        Me.Frame3.TabIndex = 2
        Me.Frame3.TabStop = False
        Me.Frame3.Text = " National Holidays"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(4, 15)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(90, 15)
        Me.Label7.TabIndex = 48
        Me.Label7.Text = "Date"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(97, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(341, 16)
        Me.Label6.TabIndex = 47
        Me.Label6.Text = "Remarks"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Frame8
        '
        Me.Frame8.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame8.CausesValidation = False
        Me.Frame8.Controls.Add(Me.MSHFlexGrid4)
        Me.Frame8.Location = New System.Drawing.Point(388, 86)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame8.Size = New System.Drawing.Size(477, 301)
        Me.Frame8.TabIndex = 49
        Me.Frame8.TabStop = False
        '
        'Frame11
        '
        Me.Frame11.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame11.CausesValidation = False
        Me.Frame11.Controls.Add(Me.Command10)
        Me.Frame11.Controls.Add(Me.Button2)
        Me.Frame11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame11.Location = New System.Drawing.Point(712, 390)
        Me.Frame11.Name = "Frame11"
        Me.Frame11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame11.Size = New System.Drawing.Size(153, 38)
        Me.Frame11.TabIndex = 51
        '
        '_SSTab1_TabPage2
        '
        Me._SSTab1_TabPage2.Controls.Add(Me.Picture3)
        Me._SSTab1_TabPage2.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage2.Name = "_SSTab1_TabPage2"
        Me._SSTab1_TabPage2.Size = New System.Drawing.Size(873, 431)
        Me._SSTab1_TabPage2.TabIndex = 2
        Me._SSTab1_TabPage2.Text = "Special Date Entry"
        '
        'Picture3
        '
        Me.Picture3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Picture3.Controls.Add(Me.Frame18)
        Me.Picture3.Controls.Add(Me.Frame13)
        Me.Picture3.Controls.Add(Me.Frame15)
        Me.Picture3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture3.Location = New System.Drawing.Point(-1, 2)
        Me.Picture3.Name = "Picture3"
        Me.Picture3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture3.Size = New System.Drawing.Size(873, 432)
        Me.Picture3.TabIndex = 56
        '
        'Frame18
        '
        Me.Frame18.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame18.CausesValidation = False
        Me.Frame18.Controls.Add(Me.Command9)
        Me.Frame18.Controls.Add(Me.Button3)
        Me.Frame18.Controls.Add(Me.Command11)
        Me.Frame18.Controls.Add(Me.Command6)
        Me.Frame18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame18.Location = New System.Drawing.Point(460, 389)
        Me.Frame18.Name = "Frame18"
        Me.Frame18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame18.Size = New System.Drawing.Size(413, 38)
        Me.Frame18.TabIndex = 2
        '
        'Frame13
        '
        Me.Frame13.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame13.Controls.Add(Me.Command12)
        Me.Frame13.Controls.Add(Me.Command4)
        Me.Frame13.Controls.Add(Me.TxtContactNo)
        Me.Frame13.Controls.Add(Me.TxtAddress)
        Me.Frame13.Controls.Add(Me.TxtName)
        Me.Frame13.Controls.Add(Me.TxtMessage)
        Me.Frame13.Controls.Add(Me.MaskEdBox6)
        Me.Frame13.Controls.Add(Me.Label20)
        Me.Frame13.Controls.Add(Me.Label19)
        Me.Frame13.Controls.Add(Me.Label18)
        Me.Frame13.Controls.Add(Me.Label16)
        Me.Frame13.Controls.Add(Me.Label13)
        Me.Frame13.Location = New System.Drawing.Point(3, -4)
        Me.Frame13.Name = "Frame13"
        Me.Frame13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame13.Size = New System.Drawing.Size(869, 56)
        Me.Frame13.TabIndex = 0
        Me.Frame13.TabStop = False
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(622, 11)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(88, 16)
        Me.Label20.TabIndex = 74
        Me.Label20.Text = "Contact No"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(449, 11)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(172, 16)
        Me.Label19.TabIndex = 72
        Me.Label19.Text = "Address"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(312, 11)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(136, 16)
        Me.Label18.TabIndex = 71
        Me.Label18.Text = "Name"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(4, 11)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(89, 16)
        Me.Label16.TabIndex = 70
        Me.Label16.Text = "Date"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(94, 11)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(217, 16)
        Me.Label13.TabIndex = 69
        Me.Label13.Text = "Message"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Frame15
        '
        Me.Frame15.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame15.Controls.Add(Me.Frame16)
        Me.Frame15.Controls.Add(Me.ListView1)
        Me.Frame15.Controls.Add(Me.MSHFlexGrid5)
        Me.Frame15.Controls.Add(Me.Label14)
        Me.Frame15.Location = New System.Drawing.Point(0, 45)
        Me.Frame15.Name = "Frame15"
        Me.Frame15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame15.Size = New System.Drawing.Size(881, 342)
        Me.Frame15.TabIndex = 1
        Me.Frame15.TabStop = False
        '
        'Frame16
        '
        Me.Frame16.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame16.Controls.Add(Me.address_TXT)
        Me.Frame16.Controls.Add(Me.ext_1_TXT)
        Me.Frame16.Controls.Add(Me.ext_TXT)
        Me.Frame16.Controls.Add(Me.filename_TXT)
        Me.Frame16.Controls.Add(Me.remove_BTN)
        Me.Frame16.Controls.Add(Me.browse_BTN)
        Me.Frame16.Controls.Add(Me.contacttype_COMBO)
        Me.Frame16.Controls.Add(Me.party_TXT)
        Me.Frame16.Controls.Add(Me.slno_TXT)
        Me.Frame16.Controls.Add(Me.operatorno_TXT)
        Me.Frame16.Controls.Add(Me.contactno_TXT)
        Me.Frame16.Controls.Add(Me.party_no_txt)
        Me.Frame16.Controls.Add(Me.partyno_TXT)
        Me.Frame16.Controls.Add(Me.reject_BTN)
        Me.Frame16.Controls.Add(Me.delete_BTN)
        Me.Frame16.Controls.Add(Me.accept_BTN)
        Me.Frame16.Controls.Add(Me.Frame17)
        Me.Frame16.Controls.Add(Me.email_TXT)
        Me.Frame16.Controls.Add(Me.mobile2_TXT)
        Me.Frame16.Controls.Add(Me.fax_TXT)
        Me.Frame16.Controls.Add(Me.mobile1_TXT)
        Me.Frame16.Controls.Add(Me.phone2_TXT)
        Me.Frame16.Controls.Add(Me.phone1_TXT)
        Me.Frame16.Controls.Add(Me.pincode_TXT)
        Me.Frame16.Controls.Add(Me.state_TXT)
        Me.Frame16.Controls.Add(Me.district_TXT)
        Me.Frame16.Controls.Add(Me.city_TXT)
        Me.Frame16.Controls.Add(Me.name_TXT)
        Me.Frame16.Controls.Add(Me.contactimage)
        Me.Frame16.Controls.Add(Me.Label15)
        Me.Frame16.Controls.Add(Me.Label34)
        Me.Frame16.Controls.Add(Me.Label33)
        Me.Frame16.Controls.Add(Me.Label32)
        Me.Frame16.Controls.Add(Me.Label31)
        Me.Frame16.Controls.Add(Me.Label30)
        Me.Frame16.Controls.Add(Me.Label29)
        Me.Frame16.Controls.Add(Me.Label28)
        Me.Frame16.Controls.Add(Me.Label27)
        Me.Frame16.Controls.Add(Me.Label26)
        Me.Frame16.Controls.Add(Me.Label25)
        Me.Frame16.Controls.Add(Me.Label24)
        Me.Frame16.Controls.Add(Me.Label23)
        Me.Frame16.Controls.Add(Me.Label22)
        Me.Frame16.Controls.Add(Me.Label21)
        Me.Frame16.Controls.Add(Me.Label17)
        Me.Frame16.Location = New System.Drawing.Point(36, 234)
        Me.Frame16.Name = "Frame16"
        Me.Frame16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame16.Size = New System.Drawing.Size(622, 102)
        Me.Frame16.TabIndex = 81
        Me.Frame16.TabStop = False
        Me.Frame16.Text = "Contact Book"
        Me.Frame16.Visible = False
        '
        'ext_1_TXT
        '
        Me.ext_1_TXT.AcceptsReturn = True
        Me.ext_1_TXT.BackColor = System.Drawing.SystemColors.Window
        Me.ext_1_TXT.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ext_1_TXT.Location = New System.Drawing.Point(168, 82)
        Me.ext_1_TXT.MaxLength = 0
        Me.ext_1_TXT.Name = "ext_1_TXT"
        Me.ext_1_TXT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ext_1_TXT.Size = New System.Drawing.Size(49, 22)
        Me.ext_1_TXT.TabIndex = 125
        Me.ext_1_TXT.TabStop = False
        '
        'ext_TXT
        '
        Me.ext_TXT.AcceptsReturn = True
        Me.ext_TXT.BackColor = System.Drawing.SystemColors.Window
        Me.ext_TXT.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ext_TXT.Location = New System.Drawing.Point(200, 90)
        Me.ext_TXT.MaxLength = 0
        Me.ext_TXT.Name = "ext_TXT"
        Me.ext_TXT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ext_TXT.Size = New System.Drawing.Size(49, 22)
        Me.ext_TXT.TabIndex = 124
        Me.ext_TXT.TabStop = False
        '
        'filename_TXT
        '
        Me.filename_TXT.AcceptsReturn = True
        Me.filename_TXT.BackColor = System.Drawing.SystemColors.Window
        Me.filename_TXT.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.filename_TXT.Location = New System.Drawing.Point(136, 105)
        Me.filename_TXT.MaxLength = 0
        Me.filename_TXT.Name = "filename_TXT"
        Me.filename_TXT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.filename_TXT.Size = New System.Drawing.Size(73, 22)
        Me.filename_TXT.TabIndex = 123
        Me.filename_TXT.TabStop = False
        '
        'slno_TXT
        '
        Me.slno_TXT.AcceptsReturn = True
        Me.slno_TXT.BackColor = System.Drawing.SystemColors.Window
        Me.slno_TXT.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.slno_TXT.Location = New System.Drawing.Point(268, 19)
        Me.slno_TXT.MaxLength = 0
        Me.slno_TXT.Name = "slno_TXT"
        Me.slno_TXT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.slno_TXT.Size = New System.Drawing.Size(29, 22)
        Me.slno_TXT.TabIndex = 121
        Me.slno_TXT.TabStop = False
        '
        'operatorno_TXT
        '
        Me.operatorno_TXT.AcceptsReturn = True
        Me.operatorno_TXT.BackColor = System.Drawing.SystemColors.Window
        Me.operatorno_TXT.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.operatorno_TXT.Location = New System.Drawing.Point(228, 19)
        Me.operatorno_TXT.MaxLength = 0
        Me.operatorno_TXT.Name = "operatorno_TXT"
        Me.operatorno_TXT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.operatorno_TXT.Size = New System.Drawing.Size(29, 22)
        Me.operatorno_TXT.TabIndex = 120
        Me.operatorno_TXT.TabStop = False
        '
        'party_no_txt
        '
        Me.party_no_txt.AcceptsReturn = True
        Me.party_no_txt.BackColor = System.Drawing.SystemColors.Window
        Me.party_no_txt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.party_no_txt.Location = New System.Drawing.Point(508, 131)
        Me.party_no_txt.MaxLength = 0
        Me.party_no_txt.Name = "party_no_txt"
        Me.party_no_txt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.party_no_txt.Size = New System.Drawing.Size(69, 22)
        Me.party_no_txt.TabIndex = 118
        Me.party_no_txt.TabStop = False
        '
        'partyno_TXT
        '
        Me.partyno_TXT.AcceptsReturn = True
        Me.partyno_TXT.BackColor = System.Drawing.SystemColors.Window
        Me.partyno_TXT.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.partyno_TXT.Location = New System.Drawing.Point(420, 131)
        Me.partyno_TXT.MaxLength = 0
        Me.partyno_TXT.Name = "partyno_TXT"
        Me.partyno_TXT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.partyno_TXT.Size = New System.Drawing.Size(77, 22)
        Me.partyno_TXT.TabIndex = 117
        Me.partyno_TXT.TabStop = False
        Me.partyno_TXT.Text = "0"
        '
        'accept_BTN
        '
        Me.accept_BTN.BackColor = System.Drawing.Color.Lime
        Me.accept_BTN.Cursor = System.Windows.Forms.Cursors.Default
        Me.accept_BTN.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.accept_BTN.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.accept_BTN.Location = New System.Drawing.Point(116, 293)
        Me.accept_BTN.Name = "accept_BTN"
        Me.accept_BTN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.accept_BTN.Size = New System.Drawing.Size(129, 23)
        Me.accept_BTN.TabIndex = 100
        Me.accept_BTN.Text = "&Accept"
        Me.accept_BTN.UseVisualStyleBackColor = False
        '
        'Frame17
        '
        Me.Frame17.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame17.Location = New System.Drawing.Point(24, 289)
        Me.Frame17.Name = "Frame17"
        Me.Frame17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame17.Size = New System.Drawing.Size(577, 31)
        Me.Frame17.TabIndex = 116
        '
        'contactimage
        '
        Me.contactimage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.contactimage.Cursor = System.Windows.Forms.Cursors.Default
        Me.contactimage.Location = New System.Drawing.Point(424, 15)
        Me.contactimage.Name = "contactimage"
        Me.contactimage.Size = New System.Drawing.Size(97, 87)
        Me.contactimage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.contactimage.TabIndex = 126
        Me.contactimage.TabStop = False
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Location = New System.Drawing.Point(320, 19)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(93, 20)
        Me.Label15.TabIndex = 122
        Me.Label15.Text = "Photo"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label34.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label34.Location = New System.Drawing.Point(320, 105)
        Me.Label34.Name = "Label34"
        Me.Label34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label34.Size = New System.Drawing.Size(93, 20)
        Me.Label34.TabIndex = 119
        Me.Label34.Text = "Contact No."
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label33.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label33.Location = New System.Drawing.Point(320, 262)
        Me.Label33.Name = "Label33"
        Me.Label33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label33.Size = New System.Drawing.Size(93, 20)
        Me.Label33.TabIndex = 115
        Me.Label33.Text = "E-Mail"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label32.Location = New System.Drawing.Point(24, 262)
        Me.Label32.Name = "Label32"
        Me.Label32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label32.Size = New System.Drawing.Size(93, 20)
        Me.Label32.TabIndex = 114
        Me.Label32.Text = "Fax No."
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.Location = New System.Drawing.Point(320, 236)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label31.Size = New System.Drawing.Size(93, 20)
        Me.Label31.TabIndex = 113
        Me.Label31.Text = "Mobile 2"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label30.Location = New System.Drawing.Point(24, 236)
        Me.Label30.Name = "Label30"
        Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label30.Size = New System.Drawing.Size(93, 20)
        Me.Label30.TabIndex = 112
        Me.Label30.Text = "Mobile 1"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.Location = New System.Drawing.Point(320, 210)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label29.Size = New System.Drawing.Size(93, 20)
        Me.Label29.TabIndex = 111
        Me.Label29.Text = "Phone 2"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.Location = New System.Drawing.Point(24, 210)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(93, 20)
        Me.Label28.TabIndex = 110
        Me.Label28.Text = "Phone 1"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.Location = New System.Drawing.Point(320, 184)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(93, 20)
        Me.Label27.TabIndex = 109
        Me.Label27.Text = "Pincode"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.Location = New System.Drawing.Point(24, 184)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(93, 20)
        Me.Label26.TabIndex = 108
        Me.Label26.Text = "State"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.Location = New System.Drawing.Point(320, 158)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(93, 20)
        Me.Label25.TabIndex = 107
        Me.Label25.Text = "District"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Location = New System.Drawing.Point(24, 158)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(93, 20)
        Me.Label24.TabIndex = 106
        Me.Label24.Text = "City"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Location = New System.Drawing.Point(24, 71)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(93, 20)
        Me.Label23.TabIndex = 105
        Me.Label23.Text = "Address"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Location = New System.Drawing.Point(24, 46)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(93, 20)
        Me.Label22.TabIndex = 104
        Me.Label22.Text = "Name"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Location = New System.Drawing.Point(320, 132)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(93, 20)
        Me.Label21.TabIndex = 103
        Me.Label21.Text = "Party"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Location = New System.Drawing.Point(24, 18)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(93, 20)
        Me.Label17.TabIndex = 82
        Me.Label17.Text = "Contact Type"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ListView1
        '
        Me.ListView1.BackColor = System.Drawing.SystemColors.Window
        Me.ListView1.CheckBoxes = True
        Me.ListView1.FullRowSelect = True
        Me.ListView1.LabelEdit = True
        Me.ListView1.Location = New System.Drawing.Point(713, 28)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(159, 313)
        Me.ListView1.TabIndex = 1
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.List
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(713, 11)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(157, 16)
        Me.Label14.TabIndex = 73
        Me.Label14.Text = "View Rights To"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Check2
        '
        Me.Check2.BackColor = System.Drawing.SystemColors.Control
        Me.Check2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check2.Location = New System.Drawing.Point(444, 188)
        Me.Check2.Name = "Check2"
        Me.Check2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check2.Size = New System.Drawing.Size(145, 16)
        Me.Check2.TabIndex = 45
        Me.Check2.TabStop = False
        Me.Check2.Text = "Check2"
        Me.Check2.UseVisualStyleBackColor = False
        Me.Check2.Visible = False
        '
        'Frame12
        '
        Me.Frame12.BackColor = System.Drawing.SystemColors.Control
        Me.Frame12.Controls.Add(Me.Image2)
        Me.Frame12.Controls.Add(Me.Image1)
        Me.Frame12.Location = New System.Drawing.Point(648, 188)
        Me.Frame12.Name = "Frame12"
        Me.Frame12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame12.Size = New System.Drawing.Size(77, 35)
        Me.Frame12.TabIndex = 43
        Me.Frame12.TabStop = False
        Me.Frame12.Text = "Frame3"
        '
        'Image2
        '
        Me.Image2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image2.Image = My.Resources.Resources.completeclear
        Me.Image2.Location = New System.Drawing.Point(52, 25)
        Me.Image2.Name = "Image2"
        Me.Image2.Size = New System.Drawing.Size(10, 12)
        Me.Image2.TabIndex = 0
        Me.Image2.TabStop = False
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Location = New System.Drawing.Point(4, 15)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(12, 9)
        Me.Image1.TabIndex = 1
        Me.Image1.TabStop = False
        '
        'Frame14
        '
        Me.Frame14.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame14.Controls.Add(Me.Text10)
        Me.Frame14.Controls.Add(Me.Check4)
        Me.Frame14.Controls.Add(Me.Check3)
        Me.Frame14.Controls.Add(Me.Label12)
        Me.Frame14.Location = New System.Drawing.Point(1, 456)
        Me.Frame14.Name = "Frame14"
        Me.Frame14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame14.Size = New System.Drawing.Size(880, 39)
        Me.Frame14.TabIndex = 76
        Me.Frame14.TabStop = False
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(7, 14)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(139, 19)
        Me.Label12.TabIndex = 77
        Me.Label12.Text = "Today's Reminder In"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Sk_FrmHolidayManagement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(880, 499)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Check2)
        Me.Controls.Add(Me.Frame12)
        Me.Controls.Add(Me.Frame14)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 35)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Sk_FrmHolidayManagement"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Meeting Detail"
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame2.ResumeLayout(False)
        Me.SSTab1.ResumeLayout(False)
        Me._SSTab1_TabPage0.ResumeLayout(False)
        Me.Picture1.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Picture4.ResumeLayout(False)
        Me.Picture4.PerformLayout()
        Me.Frame9.ResumeLayout(False)
        Me._SSTab1_TabPage1.ResumeLayout(False)
        Me.Picture2.ResumeLayout(False)
        Me.Frame10.ResumeLayout(False)
        Me.Frame10.PerformLayout()
        Me.Frame6.ResumeLayout(False)
        Me.Frame6.PerformLayout()
        Me.Frame7.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.Frame8.ResumeLayout(False)
        Me.Frame11.ResumeLayout(False)
        Me._SSTab1_TabPage2.ResumeLayout(False)
        Me.Picture3.ResumeLayout(False)
        Me.Frame18.ResumeLayout(False)
        Me.Frame13.ResumeLayout(False)
        Me.Frame13.PerformLayout()
        Me.Frame15.ResumeLayout(False)
        Me.Frame16.ResumeLayout(False)
        Me.Frame16.PerformLayout()
        CType(Me.contactimage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame12.ResumeLayout(False)
        CType(Me.Image2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame14.ResumeLayout(False)
        Me.Frame14.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region
    Friend WithEvents MSHFlexGrid2 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
End Class
