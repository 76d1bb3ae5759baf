Partial Class Sk_FrmPurchasePlan
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Sk_FrmPurchasePlan))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Command6 = New System.Windows.Forms.Button()
        Me.List2 = New System.Windows.Forms.ListBox()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.FrameDiscount = New System.Windows.Forms.GroupBox()
        Me._txtLabel_0 = New System.Windows.Forms.TextBox()
        Me._txtLabel_1 = New System.Windows.Forms.TextBox()
        Me._txtLabel_2 = New System.Windows.Forms.TextBox()
        Me._txtLabel_3 = New System.Windows.Forms.TextBox()
        Me.txtdisc4 = New System.Windows.Forms.TextBox()
        Me.txtdisc3 = New System.Windows.Forms.TextBox()
        Me.txtdisc2 = New System.Windows.Forms.TextBox()
        Me.txtdisc1 = New System.Windows.Forms.TextBox()
        Me.lblCallerForm = New System.Windows.Forms.Label()
        Me.chkdisc = New System.Windows.Forms.CheckBox()
        Me.Frame12 = New System.Windows.Forms.GroupBox()
        Me.Frame14 = New System.Windows.Forms.GroupBox()
        Me.Text16 = New System.Windows.Forms.TextBox()
        Me.Text17 = New System.Windows.Forms.TextBox()
        Me.Text15 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Frame13 = New System.Windows.Forms.Panel()
        Me.txtInd = New System.Windows.Forms.TextBox()
        Me.Frame10 = New System.Windows.Forms.GroupBox()
        Me.MSHFlexGrid3 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Option2 = New System.Windows.Forms.RadioButton()
        Me.Option1 = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Check17 = New System.Windows.Forms.CheckBox()
        Me.Check16 = New System.Windows.Forms.CheckBox()
        Me.Check15 = New System.Windows.Forms.CheckBox()
        Me.Check11 = New System.Windows.Forms.CheckBox()
        Me.Check10 = New System.Windows.Forms.CheckBox()
        Me.Check9 = New System.Windows.Forms.CheckBox()
        Me.Check8 = New System.Windows.Forms.CheckBox()
        Me.Check7 = New System.Windows.Forms.CheckBox()
        Me.Check6 = New System.Windows.Forms.CheckBox()
        Me.Check5 = New System.Windows.Forms.CheckBox()
        Me.Check4 = New System.Windows.Forms.CheckBox()
        Me.Check3 = New System.Windows.Forms.CheckBox()
        Me.Check2 = New System.Windows.Forms.CheckBox()
        Me.Frame6 = New System.Windows.Forms.GroupBox()
        Me.Check18 = New System.Windows.Forms.CheckBox()
        Me.Text14 = New System.Windows.Forms.TextBox()
        Me.Text11 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Frame7 = New System.Windows.Forms.GroupBox()
        Me.Text24 = New System.Windows.Forms.TextBox()
        Me.Frame8 = New System.Windows.Forms.GroupBox()
        Me.List1 = New System.Windows.Forms.ListBox()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Frame9 = New System.Windows.Forms.GroupBox()
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.Text12 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Picture4 = New System.Windows.Forms.Panel()
        Me.Text20 = New System.Windows.Forms.TextBox()
        Me.Text19 = New System.Windows.Forms.TextBox()
        Me.Text18 = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Check19 = New System.Windows.Forms.CheckBox()
        Me.Check14 = New System.Windows.Forms.CheckBox()
        Me.Picture2 = New System.Windows.Forms.Panel()
        Me.Text7 = New System.Windows.Forms.TextBox()
        Me.Text6 = New System.Windows.Forms.TextBox()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Check13 = New System.Windows.Forms.CheckBox()
        Me.Picture1 = New System.Windows.Forms.Panel()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Check12 = New System.Windows.Forms.CheckBox()
        Me.Picture3 = New System.Windows.Forms.Panel()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me.Text9 = New System.Windows.Forms.TextBox()
        Me.Text8 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Frame11 = New System.Windows.Forms.GroupBox()
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.txtLabel = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.FrameDiscount.SuspendLayout()
        Me.Frame12.SuspendLayout()
        Me.Frame14.SuspendLayout()
        Me.Frame13.SuspendLayout()
        Me.Frame10.SuspendLayout()
        CType(Me.MSHFlexGrid3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.Frame7.SuspendLayout()
        Me.Frame8.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame9.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Picture4.SuspendLayout()
        Me.Picture2.SuspendLayout()
        Me.Picture1.SuspendLayout()
        Me.Picture3.SuspendLayout()
        Me.Frame11.SuspendLayout()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "Purchase Plan"
        '
        'Command6
        '
        Me.Command6.BackColor = System.Drawing.Color.Lime
        Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command6.Font = New System.Drawing.Font("Symbol", 8.25!)
        Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command6.Location = New System.Drawing.Point(537, 36)
        Me.Command6.Name = "Command6"
        Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command6.Size = New System.Drawing.Size(27, 20)
        Me.Command6.TabIndex = 9
        Me.Command6.TabStop = False
        Me.Command6.Text = "!"
        Me.ToolTip1.SetToolTip(Me.Command6, "To Edit Lable Caption.")
        Me.Command6.UseVisualStyleBackColor = False
        '
        'List2
        '
        Me.List2.BackColor = System.Drawing.SystemColors.Window
        Me.List2.Cursor = System.Windows.Forms.Cursors.Default
        Me.List2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List2.Location = New System.Drawing.Point(3, 5)
        Me.List2.Name = "List2"
        Me.List2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List2.Size = New System.Drawing.Size(223, 212)
        Me.List2.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.List2, "Press Enter /Double Click To Open List For Selection ")
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(93, 12)
        Me.Text1.MaxLength = 20
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(277, 20)
        Me.Text1.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.Text1, "1.Enter The Plan Name." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2.Press F2 To See Previous Plan Name. ")
        '
        'Command5
        '
        Me.Command5.BackColor = System.Drawing.Color.Lime
        Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command5.Location = New System.Drawing.Point(408, 16)
        Me.Command5.Name = "Command5"
        Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command5.Size = New System.Drawing.Size(153, 25)
        Me.Command5.TabIndex = 2
        Me.Command5.TabStop = False
        Me.Command5.Text = "Applicable &supplier"
        Me.Command5.UseVisualStyleBackColor = False
        '
        'FrameDiscount
        '
        Me.FrameDiscount.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.FrameDiscount.Controls.Add(Me.Command6)
        Me.FrameDiscount.Controls.Add(Me._txtLabel_0)
        Me.FrameDiscount.Controls.Add(Me._txtLabel_1)
        Me.FrameDiscount.Controls.Add(Me._txtLabel_2)
        Me.FrameDiscount.Controls.Add(Me._txtLabel_3)
        Me.FrameDiscount.Controls.Add(Me.txtdisc4)
        Me.FrameDiscount.Controls.Add(Me.txtdisc3)
        Me.FrameDiscount.Controls.Add(Me.txtdisc2)
        Me.FrameDiscount.Controls.Add(Me.txtdisc1)
        Me.FrameDiscount.Controls.Add(Me.lblCallerForm)
        Me.FrameDiscount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameDiscount.Location = New System.Drawing.Point(3, 528)
        Me.FrameDiscount.Name = "FrameDiscount"
        Me.FrameDiscount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameDiscount.Size = New System.Drawing.Size(567, 61)
        Me.FrameDiscount.TabIndex = 10
        Me.FrameDiscount.TabStop = False
        Me.FrameDiscount.Text = "Discount Settings "
        '
        '_txtLabel_0
        '
        Me._txtLabel_0.AcceptsReturn = True
        Me._txtLabel_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._txtLabel_0.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtLabel_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLabel_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLabel.SetIndex(Me._txtLabel_0, CType(0, Short))
        Me._txtLabel_0.Location = New System.Drawing.Point(18, 18)
        Me._txtLabel_0.MaxLength = 15
        Me._txtLabel_0.Name = "_txtLabel_0"
        Me._txtLabel_0.ReadOnly = True
        Me._txtLabel_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLabel_0.Size = New System.Drawing.Size(77, 13)
        Me._txtLabel_0.TabIndex = 0
        Me._txtLabel_0.TabStop = False
        Me._txtLabel_0.Tag = "Discount1"
        Me._txtLabel_0.Text = "Discount1"
        '
        '_txtLabel_1
        '
        Me._txtLabel_1.AcceptsReturn = True
        Me._txtLabel_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._txtLabel_1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtLabel_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLabel_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLabel.SetIndex(Me._txtLabel_1, CType(1, Short))
        Me._txtLabel_1.Location = New System.Drawing.Point(285, 18)
        Me._txtLabel_1.MaxLength = 15
        Me._txtLabel_1.Name = "_txtLabel_1"
        Me._txtLabel_1.ReadOnly = True
        Me._txtLabel_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLabel_1.Size = New System.Drawing.Size(71, 13)
        Me._txtLabel_1.TabIndex = 5
        Me._txtLabel_1.TabStop = False
        Me._txtLabel_1.Tag = "Discount2"
        Me._txtLabel_1.Text = "Discount2"
        '
        '_txtLabel_2
        '
        Me._txtLabel_2.AcceptsReturn = True
        Me._txtLabel_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._txtLabel_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtLabel_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLabel_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLabel.SetIndex(Me._txtLabel_2, CType(2, Short))
        Me._txtLabel_2.Location = New System.Drawing.Point(18, 39)
        Me._txtLabel_2.MaxLength = 15
        Me._txtLabel_2.Name = "_txtLabel_2"
        Me._txtLabel_2.ReadOnly = True
        Me._txtLabel_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLabel_2.Size = New System.Drawing.Size(77, 13)
        Me._txtLabel_2.TabIndex = 2
        Me._txtLabel_2.TabStop = False
        Me._txtLabel_2.Tag = "Discount3"
        Me._txtLabel_2.Text = "Discount3"
        '
        '_txtLabel_3
        '
        Me._txtLabel_3.AcceptsReturn = True
        Me._txtLabel_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._txtLabel_3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtLabel_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLabel_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLabel.SetIndex(Me._txtLabel_3, CType(3, Short))
        Me._txtLabel_3.Location = New System.Drawing.Point(285, 43)
        Me._txtLabel_3.MaxLength = 15
        Me._txtLabel_3.Name = "_txtLabel_3"
        Me._txtLabel_3.ReadOnly = True
        Me._txtLabel_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLabel_3.Size = New System.Drawing.Size(71, 13)
        Me._txtLabel_3.TabIndex = 7
        Me._txtLabel_3.TabStop = False
        Me._txtLabel_3.Tag = "Discount4"
        Me._txtLabel_3.Text = "Discount4"
        '
        'txtdisc4
        '
        Me.txtdisc4.AcceptsReturn = True
        Me.txtdisc4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtdisc4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdisc4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdisc4.Location = New System.Drawing.Point(357, 39)
        Me.txtdisc4.MaxLength = 0
        Me.txtdisc4.Name = "txtdisc4"
        Me.txtdisc4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdisc4.Size = New System.Drawing.Size(175, 20)
        Me.txtdisc4.TabIndex = 8
        '
        'txtdisc3
        '
        Me.txtdisc3.AcceptsReturn = True
        Me.txtdisc3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtdisc3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdisc3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdisc3.Location = New System.Drawing.Point(96, 38)
        Me.txtdisc3.MaxLength = 0
        Me.txtdisc3.Name = "txtdisc3"
        Me.txtdisc3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdisc3.Size = New System.Drawing.Size(175, 20)
        Me.txtdisc3.TabIndex = 3
        '
        'txtdisc2
        '
        Me.txtdisc2.AcceptsReturn = True
        Me.txtdisc2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtdisc2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdisc2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdisc2.Location = New System.Drawing.Point(357, 15)
        Me.txtdisc2.MaxLength = 0
        Me.txtdisc2.Name = "txtdisc2"
        Me.txtdisc2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdisc2.Size = New System.Drawing.Size(175, 20)
        Me.txtdisc2.TabIndex = 6
        '
        'txtdisc1
        '
        Me.txtdisc1.AcceptsReturn = True
        Me.txtdisc1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtdisc1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdisc1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtdisc1.Location = New System.Drawing.Point(96, 15)
        Me.txtdisc1.MaxLength = 0
        Me.txtdisc1.Name = "txtdisc1"
        Me.txtdisc1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdisc1.Size = New System.Drawing.Size(175, 20)
        Me.txtdisc1.TabIndex = 1
        '
        'lblCallerForm
        '
        Me.lblCallerForm.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblCallerForm.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCallerForm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCallerForm.Location = New System.Drawing.Point(279, 9)
        Me.lblCallerForm.Name = "lblCallerForm"
        Me.lblCallerForm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCallerForm.Size = New System.Drawing.Size(75, 7)
        Me.lblCallerForm.TabIndex = 4
        Me.lblCallerForm.Visible = False
        '
        'chkdisc
        '
        Me.chkdisc.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkdisc.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkdisc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkdisc.Location = New System.Drawing.Point(9, 509)
        Me.chkdisc.Name = "chkdisc"
        Me.chkdisc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkdisc.Size = New System.Drawing.Size(219, 16)
        Me.chkdisc.TabIndex = 9
        Me.chkdisc.Text = "Discount Plan"
        Me.chkdisc.UseVisualStyleBackColor = False
        '
        'Frame12
        '
        Me.Frame12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame12.Controls.Add(Me.Frame14)
        Me.Frame12.Controls.Add(Me.Frame13)
        Me.Frame12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame12.Location = New System.Drawing.Point(339, 40)
        Me.Frame12.Name = "Frame12"
        Me.Frame12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame12.Size = New System.Drawing.Size(233, 268)
        Me.Frame12.TabIndex = 3
        Me.Frame12.TabStop = False
        Me.Frame12.Visible = False
        '
        'Frame14
        '
        Me.Frame14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame14.Controls.Add(Me.Text16)
        Me.Frame14.Controls.Add(Me.Text17)
        Me.Frame14.Controls.Add(Me.Text15)
        Me.Frame14.Controls.Add(Me.Label17)
        Me.Frame14.Controls.Add(Me.Label16)
        Me.Frame14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame14.Location = New System.Drawing.Point(0, 8)
        Me.Frame14.Name = "Frame14"
        Me.Frame14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame14.Size = New System.Drawing.Size(225, 57)
        Me.Frame14.TabIndex = 0
        Me.Frame14.TabStop = False
        '
        'Text16
        '
        Me.Text16.AcceptsReturn = True
        Me.Text16.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text16.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text16.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text16.Location = New System.Drawing.Point(3, 33)
        Me.Text16.MaxLength = 0
        Me.Text16.Name = "Text16"
        Me.Text16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text16.Size = New System.Drawing.Size(221, 20)
        Me.Text16.TabIndex = 86
        '
        'Text17
        '
        Me.Text17.AcceptsReturn = True
        Me.Text17.BackColor = System.Drawing.SystemColors.Window
        Me.Text17.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text17.Location = New System.Drawing.Point(9, 8)
        Me.Text17.MaxLength = 0
        Me.Text17.Name = "Text17"
        Me.Text17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text17.Size = New System.Drawing.Size(33, 20)
        Me.Text17.TabIndex = 0
        Me.Text17.Visible = False
        '
        'Text15
        '
        Me.Text15.AcceptsReturn = True
        Me.Text15.BackColor = System.Drawing.SystemColors.Window
        Me.Text15.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text15.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text15.Location = New System.Drawing.Point(288, 4)
        Me.Text15.MaxLength = 0
        Me.Text15.Name = "Text15"
        Me.Text15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text15.Size = New System.Drawing.Size(25, 20)
        Me.Text15.TabIndex = 83
        Me.Text15.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Text15.Visible = False
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Red
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.Location = New System.Drawing.Point(204, 8)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(17, 25)
        Me.Label17.TabIndex = 1
        Me.Label17.Text = "X"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(3, 12)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(221, 17)
        Me.Label16.TabIndex = 85
        Me.Label16.Text = "SUPPLIER NAME"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Frame13
        '
        Me.Frame13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame13.Controls.Add(Me.List2)
        Me.Frame13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame13.Location = New System.Drawing.Point(0, 57)
        Me.Frame13.Name = "Frame13"
        Me.Frame13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame13.Size = New System.Drawing.Size(229, 229)
        Me.Frame13.TabIndex = 1
        '
        'txtInd
        '
        Me.txtInd.AcceptsReturn = True
        Me.txtInd.BackColor = System.Drawing.SystemColors.Window
        Me.txtInd.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtInd.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtInd.Location = New System.Drawing.Point(687, 32)
        Me.txtInd.MaxLength = 0
        Me.txtInd.Name = "txtInd"
        Me.txtInd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtInd.Size = New System.Drawing.Size(49, 20)
        Me.txtInd.TabIndex = 78
        '
        'Frame10
        '
        Me.Frame10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame10.Controls.Add(Me.MSHFlexGrid3)
        Me.Frame10.Controls.Add(Me.Label12)
        Me.Frame10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame10.Location = New System.Drawing.Point(624, 200)
        Me.Frame10.Name = "Frame10"
        Me.Frame10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame10.Size = New System.Drawing.Size(121, 49)
        Me.Frame10.TabIndex = 65
        Me.Frame10.TabStop = False
        Me.Frame10.Visible = False
        '
        'MSHFlexGrid3
        '
        Me.MSHFlexGrid3.DataSource = Nothing
        Me.MSHFlexGrid3.Location = New System.Drawing.Point(4, 6)
        Me.MSHFlexGrid3.Name = "MSHFlexGrid3"
        Me.MSHFlexGrid3.OcxState = CType(resources.GetObject("MSHFlexGrid3.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid3.Size = New System.Drawing.Size(200, 315)
        Me.MSHFlexGrid3.TabIndex = 66
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label12.Location = New System.Drawing.Point(3, 332)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(233, 13)
        Me.Label12.TabIndex = 67
        Me.Label12.Text = "Label2"
        '
        'Check1
        '
        Me.Check1.BackColor = System.Drawing.SystemColors.Control
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.Location = New System.Drawing.Point(648, 152)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(77, 21)
        Me.Check1.TabIndex = 50
        Me.Check1.TabStop = False
        Me.Check1.Text = "Check1"
        Me.Check1.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame1.Controls.Add(Me.Command5)
        Me.Frame1.Controls.Add(Me.Text1)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(3, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(569, 49)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(9, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(97, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "PLAN NAME"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame2.Controls.Add(Me.Option2)
        Me.Frame2.Controls.Add(Me.Option1)
        Me.Frame2.Controls.Add(Me.Label2)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(3, 40)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(569, 29)
        Me.Frame2.TabIndex = 1
        Me.Frame2.TabStop = False
        '
        'Option2
        '
        Me.Option2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Option2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option2.Location = New System.Drawing.Point(300, 10)
        Me.Option2.Name = "Option2"
        Me.Option2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option2.Size = New System.Drawing.Size(85, 17)
        Me.Option2.TabIndex = 2
        Me.Option2.TabStop = True
        Me.Option2.Text = "MANUAL"
        Me.Option2.UseVisualStyleBackColor = False
        '
        'Option1
        '
        Me.Option1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Option1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.Location = New System.Drawing.Point(228, 10)
        Me.Option1.Name = "Option1"
        Me.Option1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option1.Size = New System.Drawing.Size(69, 17)
        Me.Option1.TabIndex = 1
        Me.Option1.TabStop = True
        Me.Option1.Text = "AUTO"
        Me.Option1.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(9, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(213, 17)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "PURCHASE NET CALCULATION"
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame3.Controls.Add(Me.Check17)
        Me.Frame3.Controls.Add(Me.Check16)
        Me.Frame3.Controls.Add(Me.Check15)
        Me.Frame3.Controls.Add(Me.Check11)
        Me.Frame3.Controls.Add(Me.Check10)
        Me.Frame3.Controls.Add(Me.Check9)
        Me.Frame3.Controls.Add(Me.Check8)
        Me.Frame3.Controls.Add(Me.Check7)
        Me.Frame3.Controls.Add(Me.Check6)
        Me.Frame3.Controls.Add(Me.Check5)
        Me.Frame3.Controls.Add(Me.Check4)
        Me.Frame3.Controls.Add(Me.Check3)
        Me.Frame3.Controls.Add(Me.Check2)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(3, 57)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(385, 155)
        Me.Frame3.TabIndex = 2
        Me.Frame3.TabStop = False
        '
        'Check17
        '
        Me.Check17.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check17.Location = New System.Drawing.Point(204, 116)
        Me.Check17.Name = "Check17"
        Me.Check17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check17.Size = New System.Drawing.Size(173, 18)
        Me.Check17.TabIndex = 12
        Me.Check17.Text = "STOP ON DISCOUNT"
        Me.Check17.UseVisualStyleBackColor = False
        '
        'Check16
        '
        Me.Check16.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check16.Location = New System.Drawing.Point(204, 96)
        Me.Check16.Name = "Check16"
        Me.Check16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check16.Size = New System.Drawing.Size(173, 18)
        Me.Check16.TabIndex = 11
        Me.Check16.Text = "STOP ON S.DIS."
        Me.Check16.UseVisualStyleBackColor = False
        '
        'Check15
        '
        Me.Check15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check15.Location = New System.Drawing.Point(9, 96)
        Me.Check15.Name = "Check15"
        Me.Check15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check15.Size = New System.Drawing.Size(189, 18)
        Me.Check15.TabIndex = 4
        Me.Check15.Text = "STOP ON FALSE EXCISE"
        Me.Check15.UseVisualStyleBackColor = False
        '
        'Check11
        '
        Me.Check11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check11.Location = New System.Drawing.Point(204, 76)
        Me.Check11.Name = "Check11"
        Me.Check11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check11.Size = New System.Drawing.Size(173, 18)
        Me.Check11.TabIndex = 10
        Me.Check11.Text = "STOP ON INST RATE"
        Me.Check11.UseVisualStyleBackColor = False
        '
        'Check10
        '
        Me.Check10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check10.Location = New System.Drawing.Point(204, 56)
        Me.Check10.Name = "Check10"
        Me.Check10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check10.Size = New System.Drawing.Size(173, 18)
        Me.Check10.TabIndex = 9
        Me.Check10.Text = "STOP ON SALE RATE"
        Me.Check10.UseVisualStyleBackColor = False
        '
        'Check9
        '
        Me.Check9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check9.Location = New System.Drawing.Point(204, 36)
        Me.Check9.Name = "Check9"
        Me.Check9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check9.Size = New System.Drawing.Size(173, 18)
        Me.Check9.TabIndex = 8
        Me.Check9.Text = "STOP ON TRADE RATE"
        Me.Check9.UseVisualStyleBackColor = False
        '
        'Check8
        '
        Me.Check8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check8.Location = New System.Drawing.Point(204, 16)
        Me.Check8.Name = "Check8"
        Me.Check8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check8.Size = New System.Drawing.Size(173, 18)
        Me.Check8.TabIndex = 7
        Me.Check8.Text = "STOP ON TAX PLAN"
        Me.Check8.UseVisualStyleBackColor = False
        '
        'Check7
        '
        Me.Check7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check7.Location = New System.Drawing.Point(9, 136)
        Me.Check7.Name = "Check7"
        Me.Check7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check7.Size = New System.Drawing.Size(189, 18)
        Me.Check7.TabIndex = 6
        Me.Check7.Text = "STOP ON EXP. DATE"
        Me.Check7.UseVisualStyleBackColor = False
        '
        'Check6
        '
        Me.Check6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check6.Location = New System.Drawing.Point(9, 116)
        Me.Check6.Name = "Check6"
        Me.Check6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check6.Size = New System.Drawing.Size(189, 18)
        Me.Check6.TabIndex = 5
        Me.Check6.Text = "STOP ON FALSE SCHEME"
        Me.Check6.UseVisualStyleBackColor = False
        '
        'Check5
        '
        Me.Check5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check5.Location = New System.Drawing.Point(9, 76)
        Me.Check5.Name = "Check5"
        Me.Check5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check5.Size = New System.Drawing.Size(189, 18)
        Me.Check5.TabIndex = 3
        Me.Check5.Text = "STOP ON EXCISE + CST"
        Me.Check5.UseVisualStyleBackColor = False
        '
        'Check4
        '
        Me.Check4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check4.Location = New System.Drawing.Point(9, 57)
        Me.Check4.Name = "Check4"
        Me.Check4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check4.Size = New System.Drawing.Size(189, 18)
        Me.Check4.TabIndex = 2
        Me.Check4.Text = "STOP ON RPL"
        Me.Check4.UseVisualStyleBackColor = False
        '
        'Check3
        '
        Me.Check3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check3.Location = New System.Drawing.Point(9, 36)
        Me.Check3.Name = "Check3"
        Me.Check3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check3.Size = New System.Drawing.Size(189, 18)
        Me.Check3.TabIndex = 1
        Me.Check3.Text = "STOP ON REMARKS"
        Me.Check3.UseVisualStyleBackColor = False
        '
        'Check2
        '
        Me.Check2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.Location = New System.Drawing.Point(9, 16)
        Me.Check2.Name = "Check2"
        Me.Check2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check2.Size = New System.Drawing.Size(189, 18)
        Me.Check2.TabIndex = 0
        Me.Check2.Text = "STOP ON EXTRA FIELDS"
        Me.Check2.UseVisualStyleBackColor = False
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame6.Controls.Add(Me.Check18)
        Me.Frame6.Controls.Add(Me.Text14)
        Me.Frame6.Controls.Add(Me.Text11)
        Me.Frame6.Controls.Add(Me.Label13)
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(3, 206)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(385, 36)
        Me.Frame6.TabIndex = 5
        Me.Frame6.TabStop = False
        '
        'Check18
        '
        Me.Check18.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check18.Location = New System.Drawing.Point(177, 9)
        Me.Check18.Name = "Check18"
        Me.Check18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check18.Size = New System.Drawing.Size(201, 25)
        Me.Check18.TabIndex = 2
        Me.Check18.TabStop = False
        Me.Check18.Text = "Company/Group Wise setting"
        Me.Check18.UseVisualStyleBackColor = False
        '
        'Text14
        '
        Me.Text14.AcceptsReturn = True
        Me.Text14.BackColor = System.Drawing.SystemColors.Window
        Me.Text14.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text14.Location = New System.Drawing.Point(336, 10)
        Me.Text14.MaxLength = 0
        Me.Text14.Name = "Text14"
        Me.Text14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text14.Size = New System.Drawing.Size(33, 20)
        Me.Text14.TabIndex = 3
        Me.Text14.TabStop = False
        '
        'Text11
        '
        Me.Text11.AcceptsReturn = True
        Me.Text11.BackColor = System.Drawing.SystemColors.Window
        Me.Text11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text11.Location = New System.Drawing.Point(96, 12)
        Me.Text11.MaxLength = 10
        Me.Text11.Name = "Text11"
        Me.Text11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text11.Size = New System.Drawing.Size(73, 20)
        Me.Text11.TabIndex = 1
        Me.Text11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(9, 13)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(85, 17)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "K.O.T VALUE "
        '
        'Frame7
        '
        Me.Frame7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame7.Controls.Add(Me.Text24)
        Me.Frame7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame7.Location = New System.Drawing.Point(387, 60)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame7.Size = New System.Drawing.Size(185, 41)
        Me.Frame7.TabIndex = 3
        Me.Frame7.TabStop = False
        '
        'Text24
        '
        Me.Text24.AcceptsReturn = True
        Me.Text24.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text24.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text24.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text24.Location = New System.Drawing.Point(3, 12)
        Me.Text24.MaxLength = 30
        Me.Text24.Name = "Text24"
        Me.Text24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text24.Size = New System.Drawing.Size(177, 20)
        Me.Text24.TabIndex = 0
        '
        'Frame8
        '
        Me.Frame8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame8.Controls.Add(Me.List1)
        Me.Frame8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame8.Location = New System.Drawing.Point(387, 92)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame8.Size = New System.Drawing.Size(185, 150)
        Me.Frame8.TabIndex = 4
        Me.Frame8.TabStop = False
        '
        'List1
        '
        Me.List1.BackColor = System.Drawing.SystemColors.Window
        Me.List1.Cursor = System.Windows.Forms.Cursors.Default
        Me.List1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List1.Location = New System.Drawing.Point(3, 12)
        Me.List1.Name = "List1"
        Me.List1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List1.Size = New System.Drawing.Size(177, 134)
        Me.List1.TabIndex = 0
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame5.CausesValidation = False
        Me.Frame5.Controls.Add(Me.Command2)
        Me.Frame5.Controls.Add(Me.Command3)
        Me.Frame5.Controls.Add(Me.Command4)
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(3, 583)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(569, 42)
        Me.Frame5.TabIndex = 11
        Me.Frame5.TabStop = False
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.Color.Lime
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(9, 8)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(121, 25)
        Me.Command2.TabIndex = 0
        Me.Command2.Text = "&Accept"
        Me.Command2.UseVisualStyleBackColor = False
        '
        'Command3
        '
        Me.Command3.BackColor = System.Drawing.Color.Lime
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Location = New System.Drawing.Point(216, 10)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(121, 25)
        Me.Command3.TabIndex = 1
        Me.Command3.Text = "&Delete"
        Me.Command3.UseVisualStyleBackColor = False
        '
        'Command4
        '
        Me.Command4.BackColor = System.Drawing.Color.Lime
        Me.Command4.CausesValidation = False
        Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command4.Location = New System.Drawing.Point(435, 10)
        Me.Command4.Name = "Command4"
        Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command4.Size = New System.Drawing.Size(121, 25)
        Me.Command4.TabIndex = 2
        Me.Command4.Text = "&Close"
        Me.Command4.UseVisualStyleBackColor = False
        '
        'Frame9
        '
        Me.Frame9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame9.Controls.Add(Me.Text13)
        Me.Frame9.Controls.Add(Me.Text12)
        Me.Frame9.Controls.Add(Me.Label15)
        Me.Frame9.Controls.Add(Me.Label14)
        Me.Frame9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame9.Location = New System.Drawing.Point(3, 234)
        Me.Frame9.Name = "Frame9"
        Me.Frame9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame9.Size = New System.Drawing.Size(569, 32)
        Me.Frame9.TabIndex = 6
        Me.Frame9.TabStop = False
        Me.Frame9.Visible = False
        '
        'Text13
        '
        Me.Text13.AcceptsReturn = True
        Me.Text13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text13.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text13.Location = New System.Drawing.Point(408, 8)
        Me.Text13.MaxLength = 50
        Me.Text13.Name = "Text13"
        Me.Text13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text13.Size = New System.Drawing.Size(141, 20)
        Me.Text13.TabIndex = 20
        '
        'Text12
        '
        Me.Text12.AcceptsReturn = True
        Me.Text12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text12.Location = New System.Drawing.Point(120, 9)
        Me.Text12.MaxLength = 50
        Me.Text12.Name = "Text12"
        Me.Text12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text12.Size = New System.Drawing.Size(173, 20)
        Me.Text12.TabIndex = 1
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(297, 10)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(105, 17)
        Me.Label15.TabIndex = 2
        Me.Label15.Text = "GROUP NAME"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(9, 10)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(113, 17)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "COMPANY NAME"
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame4.Controls.Add(Me.Command1)
        Me.Frame4.Controls.Add(Me.Picture4)
        Me.Frame4.Controls.Add(Me.Check19)
        Me.Frame4.Controls.Add(Me.Check14)
        Me.Frame4.Controls.Add(Me.Picture2)
        Me.Frame4.Controls.Add(Me.Check13)
        Me.Frame4.Controls.Add(Me.Picture1)
        Me.Frame4.Controls.Add(Me.Check12)
        Me.Frame4.Controls.Add(Me.Picture3)
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(3, 260)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(569, 175)
        Me.Frame4.TabIndex = 7
        Me.Frame4.TabStop = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.Color.Lime
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(504, 145)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(41, 25)
        Me.Command1.TabIndex = 8
        Me.Command1.TabStop = False
        Me.Command1.Text = "&OK"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Picture4
        '
        Me.Picture4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Picture4.Controls.Add(Me.Text20)
        Me.Picture4.Controls.Add(Me.Text19)
        Me.Picture4.Controls.Add(Me.Text18)
        Me.Picture4.Controls.Add(Me.Label20)
        Me.Picture4.Controls.Add(Me.Label19)
        Me.Picture4.Controls.Add(Me.Label18)
        Me.Picture4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture4.Location = New System.Drawing.Point(201, 132)
        Me.Picture4.Name = "Picture4"
        Me.Picture4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture4.Size = New System.Drawing.Size(301, 41)
        Me.Picture4.TabIndex = 7
        Me.Picture4.TabStop = True
        '
        'Text20
        '
        Me.Text20.AcceptsReturn = True
        Me.Text20.BackColor = System.Drawing.SystemColors.Window
        Me.Text20.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text20.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text20.Location = New System.Drawing.Point(228, 16)
        Me.Text20.MaxLength = 6
        Me.Text20.Name = "Text20"
        Me.Text20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text20.Size = New System.Drawing.Size(69, 20)
        Me.Text20.TabIndex = 5
        Me.Text20.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Text19
        '
        Me.Text19.AcceptsReturn = True
        Me.Text19.BackColor = System.Drawing.SystemColors.Window
        Me.Text19.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text19.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text19.Location = New System.Drawing.Point(201, 16)
        Me.Text19.MaxLength = 1
        Me.Text19.Name = "Text19"
        Me.Text19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text19.Size = New System.Drawing.Size(25, 20)
        Me.Text19.TabIndex = 3
        Me.Text19.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Text18
        '
        Me.Text18.AcceptsReturn = True
        Me.Text18.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text18.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text18.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text18.Location = New System.Drawing.Point(9, 16)
        Me.Text18.MaxLength = 50
        Me.Text18.Name = "Text18"
        Me.Text18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text18.Size = New System.Drawing.Size(189, 20)
        Me.Text18.TabIndex = 1
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(228, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(65, 17)
        Me.Label20.TabIndex = 4
        Me.Label20.Text = "Percent(%)"
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(201, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(21, 17)
        Me.Label19.TabIndex = 2
        Me.Label19.Text = "+/-"
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(0, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(89, 17)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "- RATE TYPE"
        '
        'Check19
        '
        Me.Check19.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check19.Location = New System.Drawing.Point(9, 132)
        Me.Check19.Name = "Check19"
        Me.Check19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check19.Size = New System.Drawing.Size(193, 20)
        Me.Check19.TabIndex = 6
        Me.Check19.Text = "MRP RATE CALCULATION"
        Me.Check19.UseVisualStyleBackColor = False
        '
        'Check14
        '
        Me.Check14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check14.Location = New System.Drawing.Point(9, 92)
        Me.Check14.Name = "Check14"
        Me.Check14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check14.Size = New System.Drawing.Size(193, 20)
        Me.Check14.TabIndex = 4
        Me.Check14.Text = "INST RATE CALCULATION"
        Me.Check14.UseVisualStyleBackColor = False
        '
        'Picture2
        '
        Me.Picture2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Picture2.Controls.Add(Me.Text7)
        Me.Picture2.Controls.Add(Me.Text6)
        Me.Picture2.Controls.Add(Me.Text5)
        Me.Picture2.Controls.Add(Me.Label8)
        Me.Picture2.Controls.Add(Me.Label7)
        Me.Picture2.Controls.Add(Me.Label6)
        Me.Picture2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture2.Location = New System.Drawing.Point(207, 54)
        Me.Picture2.Name = "Picture2"
        Me.Picture2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture2.Size = New System.Drawing.Size(349, 37)
        Me.Picture2.TabIndex = 3
        Me.Picture2.TabStop = True
        '
        'Text7
        '
        Me.Text7.AcceptsReturn = True
        Me.Text7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text7.Location = New System.Drawing.Point(0, 15)
        Me.Text7.MaxLength = 50
        Me.Text7.Name = "Text7"
        Me.Text7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text7.Size = New System.Drawing.Size(189, 20)
        Me.Text7.TabIndex = 1
        '
        'Text6
        '
        Me.Text6.AcceptsReturn = True
        Me.Text6.BackColor = System.Drawing.SystemColors.Window
        Me.Text6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text6.Location = New System.Drawing.Point(192, 15)
        Me.Text6.MaxLength = 1
        Me.Text6.Name = "Text6"
        Me.Text6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text6.Size = New System.Drawing.Size(25, 20)
        Me.Text6.TabIndex = 2
        Me.Text6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Text5
        '
        Me.Text5.AcceptsReturn = True
        Me.Text5.BackColor = System.Drawing.SystemColors.Window
        Me.Text5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text5.Location = New System.Drawing.Point(219, 14)
        Me.Text5.MaxLength = 6
        Me.Text5.Name = "Text5"
        Me.Text5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text5.Size = New System.Drawing.Size(69, 20)
        Me.Text5.TabIndex = 3
        Me.Text5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(3, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(89, 17)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "- RATE TYPE"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(195, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(21, 17)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "+/-"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(219, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(65, 17)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Percent(%)"
        '
        'Check13
        '
        Me.Check13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check13.Location = New System.Drawing.Point(9, 54)
        Me.Check13.Name = "Check13"
        Me.Check13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check13.Size = New System.Drawing.Size(205, 20)
        Me.Check13.TabIndex = 2
        Me.Check13.Text = "TRADE RATE CALCULATION"
        Me.Check13.UseVisualStyleBackColor = False
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Picture1.Controls.Add(Me.Text4)
        Me.Picture1.Controls.Add(Me.Text3)
        Me.Picture1.Controls.Add(Me.Text2)
        Me.Picture1.Controls.Add(Me.Label5)
        Me.Picture1.Controls.Add(Me.Label4)
        Me.Picture1.Controls.Add(Me.Label3)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture1.Location = New System.Drawing.Point(201, 16)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(361, 41)
        Me.Picture1.TabIndex = 1
        Me.Picture1.TabStop = True
        '
        'Text4
        '
        Me.Text4.AcceptsReturn = True
        Me.Text4.BackColor = System.Drawing.SystemColors.Window
        Me.Text4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text4.Location = New System.Drawing.Point(228, 16)
        Me.Text4.MaxLength = 6
        Me.Text4.Name = "Text4"
        Me.Text4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text4.Size = New System.Drawing.Size(69, 20)
        Me.Text4.TabIndex = 24
        Me.Text4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Text3
        '
        Me.Text3.AcceptsReturn = True
        Me.Text3.BackColor = System.Drawing.SystemColors.Window
        Me.Text3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text3.Location = New System.Drawing.Point(201, 16)
        Me.Text3.MaxLength = 1
        Me.Text3.Name = "Text3"
        Me.Text3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text3.Size = New System.Drawing.Size(25, 20)
        Me.Text3.TabIndex = 23
        Me.Text3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Text2
        '
        Me.Text2.AcceptsReturn = True
        Me.Text2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text2.Location = New System.Drawing.Point(9, 16)
        Me.Text2.MaxLength = 50
        Me.Text2.Name = "Text2"
        Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text2.Size = New System.Drawing.Size(189, 20)
        Me.Text2.TabIndex = 1
        Me.Text2.Text = "PRATE-DIS-SCH-EXDIS"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(228, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(65, 17)
        Me.Label5.TabIndex = 55
        Me.Label5.Text = "Percent(%)"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(201, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(21, 17)
        Me.Label4.TabIndex = 54
        Me.Label4.Text = "+/-"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(89, 17)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "- RATE TYPE"
        '
        'Check12
        '
        Me.Check12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check12.Location = New System.Drawing.Point(9, 16)
        Me.Check12.Name = "Check12"
        Me.Check12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check12.Size = New System.Drawing.Size(193, 20)
        Me.Check12.TabIndex = 0
        Me.Check12.Text = "SALE RATE CALCULATION"
        Me.Check12.UseVisualStyleBackColor = False
        '
        'Picture3
        '
        Me.Picture3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Picture3.Controls.Add(Me.Text10)
        Me.Picture3.Controls.Add(Me.Text9)
        Me.Picture3.Controls.Add(Me.Text8)
        Me.Picture3.Controls.Add(Me.Label11)
        Me.Picture3.Controls.Add(Me.Label10)
        Me.Picture3.Controls.Add(Me.Label9)
        Me.Picture3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture3.Location = New System.Drawing.Point(201, 92)
        Me.Picture3.Name = "Picture3"
        Me.Picture3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture3.Size = New System.Drawing.Size(337, 41)
        Me.Picture3.TabIndex = 5
        Me.Picture3.TabStop = True
        '
        'Text10
        '
        Me.Text10.AcceptsReturn = True
        Me.Text10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text10.Location = New System.Drawing.Point(9, 16)
        Me.Text10.MaxLength = 50
        Me.Text10.Name = "Text10"
        Me.Text10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text10.Size = New System.Drawing.Size(189, 20)
        Me.Text10.TabIndex = 1
        '
        'Text9
        '
        Me.Text9.AcceptsReturn = True
        Me.Text9.BackColor = System.Drawing.SystemColors.Window
        Me.Text9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text9.Location = New System.Drawing.Point(201, 16)
        Me.Text9.MaxLength = 1
        Me.Text9.Name = "Text9"
        Me.Text9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text9.Size = New System.Drawing.Size(25, 20)
        Me.Text9.TabIndex = 3
        Me.Text9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Text8
        '
        Me.Text8.AcceptsReturn = True
        Me.Text8.BackColor = System.Drawing.SystemColors.Window
        Me.Text8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text8.Location = New System.Drawing.Point(228, 16)
        Me.Text8.MaxLength = 6
        Me.Text8.Name = "Text8"
        Me.Text8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text8.Size = New System.Drawing.Size(69, 20)
        Me.Text8.TabIndex = 5
        Me.Text8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(0, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(89, 17)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "- RATE TYPE"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(201, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(21, 17)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "+/-"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(228, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(65, 17)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Percent(%)"
        '
        'Frame11
        '
        Me.Frame11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame11.Controls.Add(Me.MSHFlexGrid1)
        Me.Frame11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame11.Location = New System.Drawing.Point(3, 429)
        Me.Frame11.Name = "Frame11"
        Me.Frame11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame11.Size = New System.Drawing.Size(569, 82)
        Me.Frame11.TabIndex = 8
        Me.Frame11.TabStop = False
        Me.Frame11.Visible = False
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.DataSource = Nothing
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(0, 10)
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.OcxState = CType(resources.GetObject("MSHFlexGrid1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(569, 64)
        Me.MSHFlexGrid1.TabIndex = 76
        '
        'Sk_FrmPurchasePlan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(574, 634)
        Me.Controls.Add(Me.FrameDiscount)
        Me.Controls.Add(Me.chkdisc)
        Me.Controls.Add(Me.Frame12)
        Me.Controls.Add(Me.txtInd)
        Me.Controls.Add(Me.Frame10)
        Me.Controls.Add(Me.Check1)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame6)
        Me.Controls.Add(Me.Frame7)
        Me.Controls.Add(Me.Frame8)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.Frame9)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.Frame11)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 21)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Sk_FrmPurchasePlan"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Purchase Plan"
        Me.FrameDiscount.ResumeLayout(False)
        Me.FrameDiscount.PerformLayout()
        Me.Frame12.ResumeLayout(False)
        Me.Frame14.ResumeLayout(False)
        Me.Frame14.PerformLayout()
        Me.Frame13.ResumeLayout(False)
        Me.Frame10.ResumeLayout(False)
        CType(Me.MSHFlexGrid3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame6.ResumeLayout(False)
        Me.Frame6.PerformLayout()
        Me.Frame7.ResumeLayout(False)
        Me.Frame7.PerformLayout()
        Me.Frame8.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Frame9.ResumeLayout(False)
        Me.Frame9.PerformLayout()
        Me.Frame4.ResumeLayout(False)
        Me.Picture4.ResumeLayout(False)
        Me.Picture4.PerformLayout()
        Me.Picture2.ResumeLayout(False)
        Me.Picture2.PerformLayout()
        Me.Picture1.ResumeLayout(False)
        Me.Picture1.PerformLayout()
        Me.Picture3.ResumeLayout(False)
        Me.Picture3.PerformLayout()
        Me.Frame11.ResumeLayout(False)
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLabel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
