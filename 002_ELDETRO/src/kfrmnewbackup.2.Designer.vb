Partial Class kfrmnewbackup
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(kfrmnewbackup))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Command10 = New System.Windows.Forms.Button
        Me.Command9 = New System.Windows.Forms.Button
        Me.Command11 = New System.Windows.Forms.Button
        Me.MaskEdBox1 = New System.Windows.Forms.MaskedTextBox
        Me.Command12 = New System.Windows.Forms.Button
        Me.TxtTotalFileIn = New System.Windows.Forms.TextBox
        Me.cheRealTime = New System.Windows.Forms.CheckBox
        Me.MaskRealTime = New System.Windows.Forms.MaskedTextBox
        Me.Check3 = New System.Windows.Forms.CheckBox
        Me.Frame12 = New System.Windows.Forms.GroupBox
        Me.Image3 = New System.Windows.Forms.PictureBox
        Me.TxtHiddenPath = New System.Windows.Forms.TextBox
        Me.CommonDialog2Open = New System.Windows.Forms.OpenFileDialog
        Me.CommonDialog2Save = New System.Windows.Forms.SaveFileDialog
        Me.CommonDialog2Font = New System.Windows.Forms.FontDialog
        Me.CommonDialog2Color = New System.Windows.Forms.ColorDialog
        Me.CommonDialog2Print = New System.Windows.Forms.PrintDialog
        Me.CommonDialog1Open = New System.Windows.Forms.OpenFileDialog
        Me.CommonDialog1Save = New System.Windows.Forms.SaveFileDialog
        Me.CommonDialog1Font = New System.Windows.Forms.FontDialog
        Me.CommonDialog1Color = New System.Windows.Forms.ColorDialog
        Me.CommonDialog1Print = New System.Windows.Forms.PrintDialog
        Me.SSTab1 = New System.Windows.Forms.TabControl
        Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.cmdCloudBackup = New System.Windows.Forms.Button
        Me.Option2 = New System.Windows.Forms.RadioButton
        Me.Option1 = New System.Windows.Forms.RadioButton
        Me.txtAltpath = New System.Windows.Forms.TextBox
        Me.Check4 = New System.Windows.Forms.CheckBox
        Me.ChkSaveDefBAPath = New System.Windows.Forms.CheckBox
        Me.ChkSaveBaOpt = New System.Windows.Forms.CheckBox
        Me.Frame6 = New System.Windows.Forms.GroupBox
        Me.Txt7 = New System.Windows.Forms.TextBox
        Me.Txt6 = New System.Windows.Forms.TextBox
        Me.Txt5 = New System.Windows.Forms.TextBox
        Me.Opt7 = New System.Windows.Forms.RadioButton
        Me.Opt6 = New System.Windows.Forms.RadioButton
        Me.Opt5 = New System.Windows.Forms.RadioButton
        Me.OptDefComp = New System.Windows.Forms.RadioButton
        Me.optfullsubd = New System.Windows.Forms.RadioButton
        Me.optdata = New System.Windows.Forms.RadioButton
        Me.optfull = New System.Windows.Forms.RadioButton
        Me.LblBAPMSPath = New System.Windows.Forms.Label
        Me.LblBaPath = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.LblDefaultCompany = New System.Windows.Forms.Label
        Me.lbldatas = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Command3 = New System.Windows.Forms.Button
        Me.txtcurrentpath = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Picture2 = New System.Windows.Forms.Panel
        Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.Combo4 = New System.Windows.Forms.ComboBox
        Me.MSHFlexGrid3 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Me.Option4 = New System.Windows.Forms.RadioButton
        Me.Option3 = New System.Windows.Forms.RadioButton
        Me.Command1 = New System.Windows.Forms.Button
        Me.Command4 = New System.Windows.Forms.Button
        Me.Combo1 = New System.Windows.Forms.ComboBox
        Me.txtmatchr = New System.Windows.Forms.TextBox
        Me.Combo2 = New System.Windows.Forms.ComboBox
        Me.ComMypath = New System.Windows.Forms.ComboBox
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Me.drive2 = New System.Windows.Forms.ComboBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.lbltotalr = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Picture1 = New System.Windows.Forms.Panel
        Me._SSTab1_TabPage2 = New System.Windows.Forms.TabPage
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me.Option6 = New System.Windows.Forms.RadioButton
        Me.Option5 = New System.Windows.Forms.RadioButton
        Me.Command7 = New System.Windows.Forms.Button
        Me.drive3 = New System.Windows.Forms.ComboBox
        Me.Command2 = New System.Windows.Forms.Button
        Me.txtmatch = New System.Windows.Forms.TextBox
        Me.MSHFlexGrid2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Me.Combo3 = New System.Windows.Forms.ComboBox
        Me.MaskEdBox2 = New System.Windows.Forms.MaskedTextBox
        Me.ComMyClenPath = New System.Windows.Forms.ComboBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lbltotald = New System.Windows.Forms.Label
        Me.Picture3 = New System.Windows.Forms.Panel
        Me._SSTab1_TabPage3 = New System.Windows.Forms.TabPage
        Me.Frame8 = New System.Windows.Forms.GroupBox
        Me.Combo8 = New System.Windows.Forms.ComboBox
        Me.Combo5 = New System.Windows.Forms.ComboBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Picture5 = New System.Windows.Forms.Panel
        Me._SSTab1_TabPage4 = New System.Windows.Forms.TabPage
        Me.Frame7 = New System.Windows.Forms.GroupBox
        Me.Picture8 = New System.Windows.Forms.Panel
        Me.Frame13 = New System.Windows.Forms.GroupBox
        Me.Check5 = New System.Windows.Forms.CheckBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.Picture7 = New System.Windows.Forms.Panel
        Me.Frame11 = New System.Windows.Forms.GroupBox
        Me.txtautobackupPath = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Picture6 = New System.Windows.Forms.Panel
        Me.Frame10 = New System.Windows.Forms.GroupBox
        Me.Check2 = New System.Windows.Forms.CheckBox
        Me.Check1 = New System.Windows.Forms.CheckBox
        Me.Frame14 = New System.Windows.Forms.GroupBox
        Me.Frame15 = New System.Windows.Forms.GroupBox
        Me.txtdays = New System.Windows.Forms.TextBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.ChkDontShow = New System.Windows.Forms.CheckBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Picture4 = New System.Windows.Forms.Panel
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.File2 = New Microsoft.VisualBasic.Compatibility.VB6.FileListBox
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.lblremindermsg = New System.Windows.Forms.Label
        Me.lblbackuptype = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.lbllasttime = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.lbllastdate = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.List1 = New System.Windows.Forms.ListBox
        Me.File1 = New Microsoft.VisualBasic.Compatibility.VB6.FileListBox
        Me.Frame9 = New System.Windows.Forms.GroupBox
        Me.lblStatus = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.LblInternet = New System.Windows.Forms.Label
        Me.lablicno = New System.Windows.Forms.Label
        Me.Frame5 = New System.Windows.Forms.GroupBox
        Me.Command5 = New System.Windows.Forms.Button
        Me.Command8 = New System.Windows.Forms.Button
        Me.Command6 = New System.Windows.Forms.Button
        Me.Commandx = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblpath = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Frame12.SuspendLayout()
        CType(Me.Image3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSTab1.SuspendLayout()
        Me._SSTab1_TabPage0.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me._SSTab1_TabPage1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        CType(Me.MSHFlexGrid3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._SSTab1_TabPage2.SuspendLayout()
        Me.Frame4.SuspendLayout()
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._SSTab1_TabPage3.SuspendLayout()
        Me.Frame8.SuspendLayout()
        Me._SSTab1_TabPage4.SuspendLayout()
        Me.Frame7.SuspendLayout()
        Me.Picture8.SuspendLayout()
        Me.Frame13.SuspendLayout()
        Me.Picture7.SuspendLayout()
        Me.Frame11.SuspendLayout()
        Me.Picture6.SuspendLayout()
        Me.Frame10.SuspendLayout()
        Me.Frame14.SuspendLayout()
        Me.Frame15.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame9.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.SuspendLayout()
        '
        'Command10
        '
        Me.Command10.BackColor = System.Drawing.Color.Lime
        Me.Command10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command10.Font = New System.Drawing.Font("Wingdings 3", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command10.Location = New System.Drawing.Point(819, 44)
        Me.Command10.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Command10.Name = "Command10"
        Me.Command10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command10.Size = New System.Drawing.Size(24, 22)
        Me.Command10.TabIndex = 6
        Me.Command10.Text = "8"
        Me.ToolTip1.SetToolTip(Me.Command10, "Click To Select Folder Or Dir.")
        Me.Command10.UseVisualStyleBackColor = False
        '
        'Command9
        '
        Me.Command9.BackColor = System.Drawing.Color.Lime
        Me.Command9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command9.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command9.Font = New System.Drawing.Font("Wingdings 3", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command9.Location = New System.Drawing.Point(819, 17)
        Me.Command9.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Command9.Name = "Command9"
        Me.Command9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command9.Size = New System.Drawing.Size(24, 22)
        Me.Command9.TabIndex = 3
        Me.Command9.Text = "8"
        Me.ToolTip1.SetToolTip(Me.Command9, "Click To Select Folder Or Dir.")
        Me.Command9.UseVisualStyleBackColor = False
        '
        'Command11
        '
        Me.Command11.BackColor = System.Drawing.Color.Lime
        Me.Command11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command11.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command11.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command11.Location = New System.Drawing.Point(630, 250)
        Me.Command11.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Command11.Name = "Command11"
        Me.Command11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command11.Size = New System.Drawing.Size(210, 30)
        Me.Command11.TabIndex = 130
        Me.Command11.Text = "Ad&v Repair"
        Me.ToolTip1.SetToolTip(Me.Command11, "Advance Repair")
        Me.Command11.UseVisualStyleBackColor = False
        '
        'MaskEdBox1
        '
        Me.MaskEdBox1.AllowPromptAsInput = False
        Me.MaskEdBox1.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskEdBox1.Location = New System.Drawing.Point(160, 47)
        Me.MaskEdBox1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MaskEdBox1.Mask = "##:##"
        Me.MaskEdBox1.Name = "MaskEdBox1"
        Me.MaskEdBox1.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskEdBox1.Size = New System.Drawing.Size(102, 22)
        Me.MaskEdBox1.TabIndex = 124
        Me.ToolTip1.SetToolTip(Me.MaskEdBox1, "Enter Time In (HH:MM)")
        Me.MaskEdBox1.Visible = False
        '
        'Command12
        '
        Me.Command12.BackColor = System.Drawing.Color.Lime
        Me.Command12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command12.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command12.Font = New System.Drawing.Font("Wingdings 3", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command12.Location = New System.Drawing.Point(242, 128)
        Me.Command12.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Command12.Name = "Command12"
        Me.Command12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command12.Size = New System.Drawing.Size(24, 25)
        Me.Command12.TabIndex = 118
        Me.Command12.Text = "8"
        Me.ToolTip1.SetToolTip(Me.Command12, "Click To Select Folder Or Dir.")
        Me.Command12.UseVisualStyleBackColor = False
        '
        'TxtTotalFileIn
        '
        Me.TxtTotalFileIn.AcceptsReturn = True
        Me.TxtTotalFileIn.BackColor = System.Drawing.SystemColors.Window
        Me.TxtTotalFileIn.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtTotalFileIn.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotalFileIn.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtTotalFileIn.Location = New System.Drawing.Point(158, 73)
        Me.TxtTotalFileIn.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtTotalFileIn.Name = "TxtTotalFileIn"
        Me.TxtTotalFileIn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtTotalFileIn.Size = New System.Drawing.Size(102, 22)
        Me.TxtTotalFileIn.TabIndex = 115
        Me.TxtTotalFileIn.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.TxtTotalFileIn, "Enter Number For Total File To Keep Back Up In.")
        '
        'cheRealTime
        '
        Me.cheRealTime.BackColor = System.Drawing.SystemColors.Window
        Me.cheRealTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.cheRealTime.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cheRealTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cheRealTime.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cheRealTime.Location = New System.Drawing.Point(10, 25)
        Me.cheRealTime.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cheRealTime.Name = "cheRealTime"
        Me.cheRealTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cheRealTime.Size = New System.Drawing.Size(253, 18)
        Me.cheRealTime.TabIndex = 111
        Me.cheRealTime.Text = "Enable Auto Backup"
        Me.ToolTip1.SetToolTip(Me.cheRealTime, "To Create BackUp in specified Time")
        Me.cheRealTime.UseVisualStyleBackColor = False
        '
        'MaskRealTime
        '
        Me.MaskRealTime.AllowPromptAsInput = False
        Me.MaskRealTime.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskRealTime.Location = New System.Drawing.Point(158, 47)
        Me.MaskRealTime.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MaskRealTime.Mask = "##:##"
        Me.MaskRealTime.Name = "MaskRealTime"
        Me.MaskRealTime.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskRealTime.Size = New System.Drawing.Size(102, 22)
        Me.MaskRealTime.TabIndex = 113
        Me.ToolTip1.SetToolTip(Me.MaskRealTime, "Enter Time In (HH:MM)")
        '
        'Check3
        '
        Me.Check3.BackColor = System.Drawing.SystemColors.Window
        Me.Check3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Check3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Check3.Location = New System.Drawing.Point(10, 25)
        Me.Check3.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Check3.Name = "Check3"
        Me.Check3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check3.Size = New System.Drawing.Size(253, 18)
        Me.Check3.TabIndex = 103
        Me.Check3.Text = "E&mergency BackUp"
        Me.ToolTip1.SetToolTip(Me.Check3, "Emergency BackUp On Click Ok Button")
        Me.Check3.UseVisualStyleBackColor = False
        '
        'Frame12
        '
        Me.Frame12.BackColor = System.Drawing.SystemColors.Control
        Me.Frame12.Controls.Add(Me.Image3)
        Me.Frame12.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame12.Location = New System.Drawing.Point(626, 575)
        Me.Frame12.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Frame12.Name = "Frame12"
        Me.Frame12.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Frame12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame12.Size = New System.Drawing.Size(211, 55)
        Me.Frame12.TabIndex = 86
        Me.Frame12.TabStop = False
        Me.Frame12.Text = "Frame12"
        '
        'Image3
        '
        Me.Image3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image3.Image = CType(resources.GetObject("Image3.Image"), System.Drawing.Image)
        Me.Image3.Location = New System.Drawing.Point(10, 17)
        Me.Image3.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Image3.Name = "Image3"
        Me.Image3.Size = New System.Drawing.Size(25, 23)
        Me.Image3.TabIndex = 0
        Me.Image3.TabStop = False
        '
        'TxtHiddenPath
        '
        Me.TxtHiddenPath.AcceptsReturn = True
        Me.TxtHiddenPath.BackColor = System.Drawing.SystemColors.Window
        Me.TxtHiddenPath.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtHiddenPath.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHiddenPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtHiddenPath.Location = New System.Drawing.Point(150, 583)
        Me.TxtHiddenPath.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TxtHiddenPath.Name = "TxtHiddenPath"
        Me.TxtHiddenPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtHiddenPath.Size = New System.Drawing.Size(392, 20)
        Me.TxtHiddenPath.TabIndex = 84
        Me.TxtHiddenPath.Text = "C:\WINDOWS\PMS\"
        Me.TxtHiddenPath.Visible = False
        '
        'SSTab1
        '
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage2)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage3)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage4)
        Me.SSTab1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab1.HotTrack = True
        Me.SSTab1.ItemSize = New System.Drawing.Size(42, 18)
        Me.SSTab1.Location = New System.Drawing.Point(4, 133)
        Me.SSTab1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 0
        Me.SSTab1.Size = New System.Drawing.Size(855, 306)
        Me.SSTab1.TabIndex = 0
        '
        '_SSTab1_TabPage0
        '
        Me._SSTab1_TabPage0.Controls.Add(Me.Frame1)
        Me._SSTab1_TabPage0.Controls.Add(Me.Picture2)
        Me._SSTab1_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage0.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
        Me._SSTab1_TabPage0.Size = New System.Drawing.Size(847, 280)
        Me._SSTab1_TabPage0.TabIndex = 0
        Me._SSTab1_TabPage0.Text = "Backup"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame1.Controls.Add(Me.cmdCloudBackup)
        Me.Frame1.Controls.Add(Me.Option2)
        Me.Frame1.Controls.Add(Me.Option1)
        Me.Frame1.Controls.Add(Me.txtAltpath)
        Me.Frame1.Controls.Add(Me.Command10)
        Me.Frame1.Controls.Add(Me.Command9)
        Me.Frame1.Controls.Add(Me.Check4)
        Me.Frame1.Controls.Add(Me.ChkSaveDefBAPath)
        Me.Frame1.Controls.Add(Me.ChkSaveBaOpt)
        Me.Frame1.Controls.Add(Me.Frame6)
        Me.Frame1.Controls.Add(Me.Command3)
        Me.Frame1.Controls.Add(Me.txtcurrentpath)
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.Controls.Add(Me.Label5)
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(852, 288)
        Me.Frame1.TabIndex = 71
        Me.Frame1.TabStop = False
        '
        'cmdCloudBackup
        '
        Me.cmdCloudBackup.BackColor = System.Drawing.Color.Lime
        Me.cmdCloudBackup.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCloudBackup.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCloudBackup.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.cmdCloudBackup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCloudBackup.Location = New System.Drawing.Point(410, 241)
        Me.cmdCloudBackup.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cmdCloudBackup.Name = "cmdCloudBackup"
        Me.cmdCloudBackup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCloudBackup.Size = New System.Drawing.Size(255, 32)
        Me.cmdCloudBackup.TabIndex = 21
        Me.cmdCloudBackup.Text = "Backup To PMS Cloud Drive"
        Me.cmdCloudBackup.UseVisualStyleBackColor = False
        Me.cmdCloudBackup.Visible = False
        '
        'Option2
        '
        Me.Option2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Option2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Option2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option2.Location = New System.Drawing.Point(18, 44)
        Me.Option2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Option2.Name = "Option2"
        Me.Option2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option2.Size = New System.Drawing.Size(167, 22)
        Me.Option2.TabIndex = 4
        Me.Option2.TabStop = True
        Me.Option2.Text = "Alter Backup &Path"
        '
        'Option1
        '
        Me.Option1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Option1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Option1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.Location = New System.Drawing.Point(18, 17)
        Me.Option1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Option1.Name = "Option1"
        Me.Option1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option1.Size = New System.Drawing.Size(167, 22)
        Me.Option1.TabIndex = 1
        Me.Option1.TabStop = True
        Me.Option1.Text = "Current Backup &Path"
        '
        'txtAltpath
        '
        Me.txtAltpath.AcceptsReturn = True
        Me.txtAltpath.BackColor = System.Drawing.SystemColors.Window
        Me.txtAltpath.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAltpath.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAltpath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAltpath.Location = New System.Drawing.Point(182, 44)
        Me.txtAltpath.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtAltpath.Name = "txtAltpath"
        Me.txtAltpath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAltpath.Size = New System.Drawing.Size(635, 22)
        Me.txtAltpath.TabIndex = 5
        '
        'Check4
        '
        Me.Check4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Check4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check4.Location = New System.Drawing.Point(18, 260)
        Me.Check4.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Check4.Name = "Check4"
        Me.Check4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check4.Size = New System.Drawing.Size(409, 21)
        Me.Check4.TabIndex = 19
        Me.Check4.Text = "Backup In Zip File"
        '
        'ChkSaveDefBAPath
        '
        Me.ChkSaveDefBAPath.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkSaveDefBAPath.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ChkSaveDefBAPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSaveDefBAPath.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkSaveDefBAPath.Location = New System.Drawing.Point(18, 239)
        Me.ChkSaveDefBAPath.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ChkSaveDefBAPath.Name = "ChkSaveDefBAPath"
        Me.ChkSaveDefBAPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkSaveDefBAPath.Size = New System.Drawing.Size(350, 21)
        Me.ChkSaveDefBAPath.TabIndex = 18
        Me.ChkSaveDefBAPath.Text = "Save As Default Backup Path "
        '
        'ChkSaveBaOpt
        '
        Me.ChkSaveBaOpt.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkSaveBaOpt.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ChkSaveBaOpt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSaveBaOpt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkSaveBaOpt.Location = New System.Drawing.Point(18, 218)
        Me.ChkSaveBaOpt.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ChkSaveBaOpt.Name = "ChkSaveBaOpt"
        Me.ChkSaveBaOpt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkSaveBaOpt.Size = New System.Drawing.Size(350, 21)
        Me.ChkSaveBaOpt.TabIndex = 17
        Me.ChkSaveBaOpt.Text = "Save As Default Backup Option "
        '
        'Frame6
        '
        Me.Frame6.Controls.Add(Me.Txt7)
        Me.Frame6.Controls.Add(Me.Txt6)
        Me.Frame6.Controls.Add(Me.Txt5)
        Me.Frame6.Controls.Add(Me.Opt7)
        Me.Frame6.Controls.Add(Me.Opt6)
        Me.Frame6.Controls.Add(Me.Opt5)
        Me.Frame6.Controls.Add(Me.OptDefComp)
        Me.Frame6.Controls.Add(Me.optfullsubd)
        Me.Frame6.Controls.Add(Me.optdata)
        Me.Frame6.Controls.Add(Me.optfull)
        Me.Frame6.Controls.Add(Me.LblBAPMSPath)
        Me.Frame6.Controls.Add(Me.LblBaPath)
        Me.Frame6.Controls.Add(Me.Label18)
        Me.Frame6.Controls.Add(Me.Label17)
        Me.Frame6.Controls.Add(Me.Label16)
        Me.Frame6.Controls.Add(Me.LblDefaultCompany)
        Me.Frame6.Controls.Add(Me.lbldatas)
        Me.Frame6.Controls.Add(Me.Label6)
        Me.Frame6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(10, 73)
        Me.Frame6.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(832, 147)
        Me.Frame6.TabIndex = 73
        Me.Frame6.TabStop = False
        Me.Frame6.Text = " Backup Options "
        '
        'Txt7
        '
        Me.Txt7.AcceptsReturn = True
        Me.Txt7.BackColor = System.Drawing.SystemColors.Window
        Me.Txt7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txt7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt7.Location = New System.Drawing.Point(662, 69)
        Me.Txt7.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Txt7.Name = "Txt7"
        Me.Txt7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt7.Size = New System.Drawing.Size(42, 22)
        Me.Txt7.TabIndex = 16
        Me.Txt7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Txt6
        '
        Me.Txt6.AcceptsReturn = True
        Me.Txt6.BackColor = System.Drawing.SystemColors.Window
        Me.Txt6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txt6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt6.Location = New System.Drawing.Point(662, 43)
        Me.Txt6.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Txt6.Name = "Txt6"
        Me.Txt6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt6.Size = New System.Drawing.Size(42, 22)
        Me.Txt6.TabIndex = 14
        Me.Txt6.Text = "30"
        Me.Txt6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Txt5
        '
        Me.Txt5.AcceptsReturn = True
        Me.Txt5.BackColor = System.Drawing.SystemColors.Window
        Me.Txt5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txt5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt5.Location = New System.Drawing.Point(662, 17)
        Me.Txt5.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Txt5.Name = "Txt5"
        Me.Txt5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt5.Size = New System.Drawing.Size(42, 22)
        Me.Txt5.TabIndex = 12
        Me.Txt5.Text = "15"
        Me.Txt5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Opt7
        '
        Me.Opt7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Opt7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Opt7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt7.Location = New System.Drawing.Point(402, 69)
        Me.Opt7.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Opt7.Name = "Opt7"
        Me.Opt7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt7.Size = New System.Drawing.Size(260, 22)
        Me.Opt7.TabIndex = 15
        Me.Opt7.TabStop = True
        Me.Opt7.Text = "Backup PMS Default && Files For"
        '
        'Opt6
        '
        Me.Opt6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Opt6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Opt6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt6.Location = New System.Drawing.Point(402, 43)
        Me.Opt6.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Opt6.Name = "Opt6"
        Me.Opt6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt6.Size = New System.Drawing.Size(260, 22)
        Me.Opt6.TabIndex = 13
        Me.Opt6.TabStop = True
        Me.Opt6.Text = "Backup Data With Files For"
        '
        'Opt5
        '
        Me.Opt5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Opt5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Opt5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt5.Location = New System.Drawing.Point(402, 17)
        Me.Opt5.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Opt5.Name = "Opt5"
        Me.Opt5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt5.Size = New System.Drawing.Size(260, 22)
        Me.Opt5.TabIndex = 11
        Me.Opt5.TabStop = True
        Me.Opt5.Text = "Only Transacted Companies For"
        '
        'OptDefComp
        '
        Me.OptDefComp.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptDefComp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.OptDefComp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptDefComp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptDefComp.Location = New System.Drawing.Point(45, 17)
        Me.OptDefComp.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.OptDefComp.Name = "OptDefComp"
        Me.OptDefComp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptDefComp.Size = New System.Drawing.Size(349, 22)
        Me.OptDefComp.TabIndex = 7
        Me.OptDefComp.TabStop = True
        Me.OptDefComp.Text = "Only Default Company"
        '
        'optfullsubd
        '
        Me.optfullsubd.Cursor = System.Windows.Forms.Cursors.Default
        Me.optfullsubd.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.optfullsubd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optfullsubd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optfullsubd.Location = New System.Drawing.Point(45, 95)
        Me.optfullsubd.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.optfullsubd.Name = "optfullsubd"
        Me.optfullsubd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optfullsubd.Size = New System.Drawing.Size(349, 22)
        Me.optfullsubd.TabIndex = 10
        Me.optfullsubd.TabStop = True
        Me.optfullsubd.Text = "F&ull Backup ( Including Sub Directory )"
        '
        'optdata
        '
        Me.optdata.Cursor = System.Windows.Forms.Cursors.Default
        Me.optdata.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.optdata.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optdata.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optdata.Location = New System.Drawing.Point(45, 43)
        Me.optdata.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.optdata.Name = "optdata"
        Me.optdata.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optdata.Size = New System.Drawing.Size(349, 22)
        Me.optdata.TabIndex = 8
        Me.optdata.TabStop = True
        Me.optdata.Text = "Only Current Data Bac&kup"
        '
        'optfull
        '
        Me.optfull.Cursor = System.Windows.Forms.Cursors.Default
        Me.optfull.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.optfull.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optfull.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optfull.Location = New System.Drawing.Point(45, 69)
        Me.optfull.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.optfull.Name = "optfull"
        Me.optfull.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optfull.Size = New System.Drawing.Size(349, 22)
        Me.optfull.TabIndex = 9
        Me.optfull.TabStop = True
        Me.optfull.Text = "&Full Backup"
        '
        'LblBAPMSPath
        '
        Me.LblBAPMSPath.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblBAPMSPath.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblBAPMSPath.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblBAPMSPath.Location = New System.Drawing.Point(402, 120)
        Me.LblBAPMSPath.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblBAPMSPath.Name = "LblBAPMSPath"
        Me.LblBAPMSPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblBAPMSPath.Size = New System.Drawing.Size(405, 17)
        Me.LblBAPMSPath.TabIndex = 82
        Me.LblBAPMSPath.Visible = False
        '
        'LblBaPath
        '
        Me.LblBaPath.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblBaPath.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblBaPath.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblBaPath.Location = New System.Drawing.Point(402, 112)
        Me.LblBaPath.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblBaPath.Name = "LblBaPath"
        Me.LblBaPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblBaPath.Size = New System.Drawing.Size(400, 17)
        Me.LblBaPath.TabIndex = 81
        Me.LblBaPath.Visible = False
        '
        'Label18
        '
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(710, 69)
        Me.Label18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(41, 22)
        Me.Label18.TabIndex = 80
        Me.Label18.Text = "Days"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(710, 43)
        Me.Label17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(41, 22)
        Me.Label17.TabIndex = 79
        Me.Label17.Text = "Days"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(710, 17)
        Me.Label16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(41, 22)
        Me.Label16.TabIndex = 78
        Me.Label16.Text = "Days"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblDefaultCompany
        '
        Me.LblDefaultCompany.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblDefaultCompany.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDefaultCompany.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblDefaultCompany.Location = New System.Drawing.Point(774, 82)
        Me.LblDefaultCompany.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblDefaultCompany.Name = "LblDefaultCompany"
        Me.LblDefaultCompany.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblDefaultCompany.Size = New System.Drawing.Size(46, 17)
        Me.LblDefaultCompany.TabIndex = 77
        Me.LblDefaultCompany.Visible = False
        '
        'lbldatas
        '
        Me.lbldatas.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbldatas.Font = New System.Drawing.Font("Courier New", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldatas.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldatas.Location = New System.Drawing.Point(264, 120)
        Me.lbldatas.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbldatas.Name = "lbldatas"
        Me.lbldatas.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbldatas.Size = New System.Drawing.Size(136, 22)
        Me.lbldatas.TabIndex = 75
        '
        'Label6
        '
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label6.Location = New System.Drawing.Point(10, 120)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(246, 22)
        Me.Label6.TabIndex = 74
        Me.Label6.Text = "Backup Size In MB :"
        '
        'Command3
        '
        Me.Command3.BackColor = System.Drawing.Color.Lime
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Location = New System.Drawing.Point(676, 240)
        Me.Command3.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(167, 32)
        Me.Command3.TabIndex = 20
        Me.Command3.Text = "Backup"
        Me.Command3.UseVisualStyleBackColor = False
        '
        'txtcurrentpath
        '
        Me.txtcurrentpath.AcceptsReturn = True
        Me.txtcurrentpath.BackColor = System.Drawing.SystemColors.Window
        Me.txtcurrentpath.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtcurrentpath.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcurrentpath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtcurrentpath.Location = New System.Drawing.Point(182, 17)
        Me.txtcurrentpath.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtcurrentpath.Name = "txtcurrentpath"
        Me.txtcurrentpath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtcurrentpath.Size = New System.Drawing.Size(635, 22)
        Me.txtcurrentpath.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(18, 47)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(148, 17)
        Me.Label4.TabIndex = 83
        Me.Label4.Text = "Alter Backup &Path"
        '
        'Label5
        '
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(18, 22)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(148, 17)
        Me.Label5.TabIndex = 72
        Me.Label5.Text = "Current Backup &Path"
        '
        'Picture2
        '
        Me.Picture2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture2.Location = New System.Drawing.Point(4, 25)
        Me.Picture2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Picture2.Name = "Picture2"
        Me.Picture2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture2.Size = New System.Drawing.Size(846, 271)
        Me.Picture2.TabIndex = 63
        Me.Picture2.TabStop = True
        '
        '_SSTab1_TabPage1
        '
        Me._SSTab1_TabPage1.Controls.Add(Me.Frame2)
        Me._SSTab1_TabPage1.Controls.Add(Me.Picture1)
        Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
        Me._SSTab1_TabPage1.Size = New System.Drawing.Size(847, 280)
        Me._SSTab1_TabPage1.TabIndex = 1
        Me._SSTab1_TabPage1.Text = "Restore"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame2.Controls.Add(Me.Combo4)
        Me.Frame2.Controls.Add(Me.MSHFlexGrid3)
        Me.Frame2.Controls.Add(Me.Option4)
        Me.Frame2.Controls.Add(Me.Option3)
        Me.Frame2.Controls.Add(Me.Command1)
        Me.Frame2.Controls.Add(Me.Command4)
        Me.Frame2.Controls.Add(Me.Combo1)
        Me.Frame2.Controls.Add(Me.txtmatchr)
        Me.Frame2.Controls.Add(Me.Combo2)
        Me.Frame2.Controls.Add(Me.ComMypath)
        Me.Frame2.Controls.Add(Me.MSHFlexGrid1)
        Me.Frame2.Controls.Add(Me.drive2)
        Me.Frame2.Controls.Add(Me.Label22)
        Me.Frame2.Controls.Add(Me.Label7)
        Me.Frame2.Controls.Add(Me.Label13)
        Me.Frame2.Controls.Add(Me.Label15)
        Me.Frame2.Controls.Add(Me.lbltotalr)
        Me.Frame2.Controls.Add(Me.Label2)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(0, 0)
        Me.Frame2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(852, 288)
        Me.Frame2.TabIndex = 65
        Me.Frame2.TabStop = False
        '
        'Combo4
        '
        Me.Combo4.BackColor = System.Drawing.SystemColors.Window
        Me.Combo4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo4.Location = New System.Drawing.Point(424, 9)
        Me.Combo4.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Combo4.Name = "Combo4"
        Me.Combo4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo4.Size = New System.Drawing.Size(96, 22)
        Me.Combo4.TabIndex = 25
        '
        'MSHFlexGrid3
        '
        Me.MSHFlexGrid3.DataSource = Nothing
        Me.MSHFlexGrid3.Location = New System.Drawing.Point(4, 60)
        Me.MSHFlexGrid3.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MSHFlexGrid3.Name = "MSHFlexGrid3"
        Me.MSHFlexGrid3.OcxState = CType(resources.GetObject("MSHFlexGrid3.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid3.Size = New System.Drawing.Size(836, 190)
        Me.MSHFlexGrid3.TabIndex = 35
        '
        'Option4
        '
        Me.Option4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Option4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Option4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option4.Location = New System.Drawing.Point(168, 11)
        Me.Option4.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Option4.Name = "Option4"
        Me.Option4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option4.Size = New System.Drawing.Size(150, 18)
        Me.Option4.TabIndex = 23
        Me.Option4.TabStop = True
        Me.Option4.Text = "Search My Path"
        Me.Option4.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'Option3
        '
        Me.Option3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Option3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Option3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option3.Location = New System.Drawing.Point(4, 11)
        Me.Option3.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Option3.Name = "Option3"
        Me.Option3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option3.Size = New System.Drawing.Size(150, 18)
        Me.Option3.TabIndex = 22
        Me.Option3.TabStop = True
        Me.Option3.Text = "Search System Path"
        Me.Option3.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.Color.Lime
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(630, 250)
        Me.Command1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(210, 30)
        Me.Command1.TabIndex = 37
        Me.Command1.Text = "Restore"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Command4
        '
        Me.Command4.BackColor = System.Drawing.Color.Lime
        Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command4.Location = New System.Drawing.Point(458, 33)
        Me.Command4.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Command4.Name = "Command4"
        Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command4.Size = New System.Drawing.Size(66, 22)
        Me.Command4.TabIndex = 32
        Me.Command4.Text = "Search"
        Me.Command4.UseVisualStyleBackColor = False
        '
        'Combo1
        '
        Me.Combo1.BackColor = System.Drawing.SystemColors.Window
        Me.Combo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo1.Location = New System.Drawing.Point(528, 32)
        Me.Combo1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Combo1.Name = "Combo1"
        Me.Combo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo1.Size = New System.Drawing.Size(310, 24)
        Me.Combo1.TabIndex = 33
        '
        'txtmatchr
        '
        Me.txtmatchr.AcceptsReturn = True
        Me.txtmatchr.BackColor = System.Drawing.SystemColors.Window
        Me.txtmatchr.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtmatchr.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtmatchr.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtmatchr.Location = New System.Drawing.Point(392, 33)
        Me.txtmatchr.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtmatchr.Name = "txtmatchr"
        Me.txtmatchr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtmatchr.Size = New System.Drawing.Size(64, 22)
        Me.txtmatchr.TabIndex = 31
        '
        'Combo2
        '
        Me.Combo2.BackColor = System.Drawing.SystemColors.Window
        Me.Combo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo2.Location = New System.Drawing.Point(732, 35)
        Me.Combo2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Combo2.Name = "Combo2"
        Me.Combo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo2.Size = New System.Drawing.Size(106, 24)
        Me.Combo2.TabIndex = 66
        Me.Combo2.Visible = False
        '
        'ComMypath
        '
        Me.ComMypath.BackColor = System.Drawing.SystemColors.Window
        Me.ComMypath.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComMypath.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComMypath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComMypath.Location = New System.Drawing.Point(102, 32)
        Me.ComMypath.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ComMypath.Name = "ComMypath"
        Me.ComMypath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComMypath.Size = New System.Drawing.Size(169, 24)
        Me.ComMypath.TabIndex = 29
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.DataSource = Nothing
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(6, 60)
        Me.MSHFlexGrid1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.OcxState = CType(resources.GetObject("MSHFlexGrid1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(834, 190)
        Me.MSHFlexGrid1.TabIndex = 34
        '
        'drive2
        '
        Me.drive2.BackColor = System.Drawing.SystemColors.Window
        Me.drive2.Cursor = System.Windows.Forms.Cursors.Default
        Me.drive2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.drive2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.drive2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.drive2.Location = New System.Drawing.Point(102, 35)
        Me.drive2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.drive2.Name = "drive2"
        Me.drive2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.drive2.Size = New System.Drawing.Size(169, 24)
        Me.drive2.TabIndex = 38
        '
        'Label22
        '
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(326, 13)
        Me.Label22.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(97, 18)
        Me.Label22.TabIndex = 24
        Me.Label22.Text = "Select Lic No :"
        '
        'Label7
        '
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(4, 35)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(97, 22)
        Me.Label7.TabIndex = 28
        Me.Label7.Text = "Search Path :"
        '
        'Label13
        '
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(528, 13)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(92, 22)
        Me.Label13.TabIndex = 26
        Me.Label13.Text = "Restore As : "
        '
        'Label15
        '
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(276, 35)
        Me.Label15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(113, 22)
        Me.Label15.TabIndex = 30
        Me.Label15.Text = "Search Creteria"
        '
        'lbltotalr
        '
        Me.lbltotalr.AutoSize = True
        Me.lbltotalr.BackColor = System.Drawing.Color.Transparent
        Me.lbltotalr.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbltotalr.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltotalr.Location = New System.Drawing.Point(4, 235)
        Me.lbltotalr.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltotalr.Name = "lbltotalr"
        Me.lbltotalr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbltotalr.Size = New System.Drawing.Size(56, 16)
        Me.lbltotalr.TabIndex = 36
        Me.lbltotalr.Text = "            "
        '
        'Label2
        '
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(620, 8)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(218, 25)
        Me.Label2.TabIndex = 27
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Picture1
        '
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Location = New System.Drawing.Point(4, 25)
        Me.Picture1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(846, 271)
        Me.Picture1.TabIndex = 62
        Me.Picture1.TabStop = True
        '
        '_SSTab1_TabPage2
        '
        Me._SSTab1_TabPage2.Controls.Add(Me.Frame4)
        Me._SSTab1_TabPage2.Controls.Add(Me.Picture3)
        Me._SSTab1_TabPage2.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me._SSTab1_TabPage2.Name = "_SSTab1_TabPage2"
        Me._SSTab1_TabPage2.Size = New System.Drawing.Size(847, 280)
        Me._SSTab1_TabPage2.TabIndex = 2
        Me._SSTab1_TabPage2.Text = "Cleaning"
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame4.Controls.Add(Me.Option6)
        Me.Frame4.Controls.Add(Me.Option5)
        Me.Frame4.Controls.Add(Me.Command7)
        Me.Frame4.Controls.Add(Me.drive3)
        Me.Frame4.Controls.Add(Me.Command2)
        Me.Frame4.Controls.Add(Me.txtmatch)
        Me.Frame4.Controls.Add(Me.MSHFlexGrid2)
        Me.Frame4.Controls.Add(Me.Combo3)
        Me.Frame4.Controls.Add(Me.MaskEdBox2)
        Me.Frame4.Controls.Add(Me.ComMyClenPath)
        Me.Frame4.Controls.Add(Me.Label19)
        Me.Frame4.Controls.Add(Me.Label9)
        Me.Frame4.Controls.Add(Me.Label8)
        Me.Frame4.Controls.Add(Me.lbltotald)
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(0, 0)
        Me.Frame4.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(852, 288)
        Me.Frame4.TabIndex = 67
        Me.Frame4.TabStop = False
        '
        'Option6
        '
        Me.Option6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Option6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Option6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option6.Location = New System.Drawing.Point(4, 11)
        Me.Option6.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Option6.Name = "Option6"
        Me.Option6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option6.Size = New System.Drawing.Size(150, 18)
        Me.Option6.TabIndex = 39
        Me.Option6.TabStop = True
        Me.Option6.Text = "Search System Path"
        '
        'Option5
        '
        Me.Option5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Option5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Option5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option5.Location = New System.Drawing.Point(168, 11)
        Me.Option5.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Option5.Name = "Option5"
        Me.Option5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option5.Size = New System.Drawing.Size(150, 18)
        Me.Option5.TabIndex = 40
        Me.Option5.TabStop = True
        Me.Option5.Text = "Search My Path"
        '
        'Command7
        '
        Me.Command7.BackColor = System.Drawing.Color.Lime
        Me.Command7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command7.Location = New System.Drawing.Point(766, 33)
        Me.Command7.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Command7.Name = "Command7"
        Me.Command7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command7.Size = New System.Drawing.Size(74, 22)
        Me.Command7.TabIndex = 46
        Me.Command7.Text = "Search"
        Me.Command7.UseVisualStyleBackColor = False
        '
        'drive3
        '
        Me.drive3.BackColor = System.Drawing.SystemColors.Window
        Me.drive3.Cursor = System.Windows.Forms.Cursors.Default
        Me.drive3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.drive3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.drive3.Location = New System.Drawing.Point(102, 32)
        Me.drive3.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.drive3.Name = "drive3"
        Me.drive3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.drive3.Size = New System.Drawing.Size(347, 24)
        Me.drive3.TabIndex = 43
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.Color.Lime
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(630, 250)
        Me.Command2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(210, 30)
        Me.Command2.TabIndex = 48
        Me.Command2.Text = "Delete"
        Me.Command2.UseVisualStyleBackColor = False
        '
        'txtmatch
        '
        Me.txtmatch.AcceptsReturn = True
        Me.txtmatch.BackColor = System.Drawing.SystemColors.Window
        Me.txtmatch.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtmatch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtmatch.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtmatch.Location = New System.Drawing.Point(644, 32)
        Me.txtmatch.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtmatch.Name = "txtmatch"
        Me.txtmatch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtmatch.Size = New System.Drawing.Size(88, 22)
        Me.txtmatch.TabIndex = 44
        Me.txtmatch.Text = "*.bak"
        '
        'MSHFlexGrid2
        '
        Me.MSHFlexGrid2.DataSource = Nothing
        Me.MSHFlexGrid2.Location = New System.Drawing.Point(4, 60)
        Me.MSHFlexGrid2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MSHFlexGrid2.Name = "MSHFlexGrid2"
        Me.MSHFlexGrid2.OcxState = CType(resources.GetObject("MSHFlexGrid2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid2.Size = New System.Drawing.Size(835, 190)
        Me.MSHFlexGrid2.TabIndex = 47
        '
        'Combo3
        '
        Me.Combo3.BackColor = System.Drawing.SystemColors.Window
        Me.Combo3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo3.Items.AddRange(New Object() {"*.bak", "*.old", "*.tmr", "*.txt", "*.tmp", "*.log", "b*.mdb", "*.*"})
        Me.Combo3.Location = New System.Drawing.Point(644, 32)
        Me.Combo3.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Combo3.Name = "Combo3"
        Me.Combo3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo3.Size = New System.Drawing.Size(112, 24)
        Me.Combo3.TabIndex = 45
        Me.Combo3.TabStop = False
        '
        'MaskEdBox2
        '
        Me.MaskEdBox2.AllowPromptAsInput = False
        Me.MaskEdBox2.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskEdBox2.Location = New System.Drawing.Point(560, 10)
        Me.MaskEdBox2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MaskEdBox2.Mask = "##/##/####"
        Me.MaskEdBox2.Name = "MaskEdBox2"
        Me.MaskEdBox2.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskEdBox2.Size = New System.Drawing.Size(103, 22)
        Me.MaskEdBox2.TabIndex = 41
        '
        'ComMyClenPath
        '
        Me.ComMyClenPath.BackColor = System.Drawing.SystemColors.Window
        Me.ComMyClenPath.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComMyClenPath.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComMyClenPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComMyClenPath.Location = New System.Drawing.Point(102, 32)
        Me.ComMyClenPath.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ComMyClenPath.Name = "ComMyClenPath"
        Me.ComMyClenPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComMyClenPath.Size = New System.Drawing.Size(347, 24)
        Me.ComMyClenPath.TabIndex = 42
        '
        'Label19
        '
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(326, 13)
        Me.Label19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(225, 18)
        Me.Label19.TabIndex = 85
        Me.Label19.Text = "Delete Selected Items Before"
        '
        'Label9
        '
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(476, 37)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(162, 22)
        Me.Label9.TabIndex = 70
        Me.Label9.Text = "Search Files Createria"
        '
        'Label8
        '
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(4, 35)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(109, 22)
        Me.Label8.TabIndex = 69
        Me.Label8.Text = "Cleaning Path :"
        '
        'lbltotald
        '
        Me.lbltotald.AutoSize = True
        Me.lbltotald.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbltotald.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltotald.Location = New System.Drawing.Point(4, 250)
        Me.lbltotald.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltotald.Name = "lbltotald"
        Me.lbltotald.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbltotald.Size = New System.Drawing.Size(88, 16)
        Me.lbltotald.TabIndex = 68
        Me.lbltotald.Text = "   >               "
        '
        'Picture3
        '
        Me.Picture3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture3.Location = New System.Drawing.Point(4, 25)
        Me.Picture3.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Picture3.Name = "Picture3"
        Me.Picture3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture3.Size = New System.Drawing.Size(846, 271)
        Me.Picture3.TabIndex = 64
        Me.Picture3.TabStop = True
        '
        '_SSTab1_TabPage3
        '
        Me._SSTab1_TabPage3.Controls.Add(Me.Frame8)
        Me._SSTab1_TabPage3.Controls.Add(Me.Picture5)
        Me._SSTab1_TabPage3.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage3.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me._SSTab1_TabPage3.Name = "_SSTab1_TabPage3"
        Me._SSTab1_TabPage3.Size = New System.Drawing.Size(847, 280)
        Me._SSTab1_TabPage3.TabIndex = 3
        Me._SSTab1_TabPage3.Text = "Advance Repair"
        '
        'Frame8
        '
        Me.Frame8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame8.Controls.Add(Me.Command11)
        Me.Frame8.Controls.Add(Me.Combo8)
        Me.Frame8.Controls.Add(Me.Combo5)
        Me.Frame8.Controls.Add(Me.Label23)
        Me.Frame8.Controls.Add(Me.Label26)
        Me.Frame8.Controls.Add(Me.Label24)
        Me.Frame8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame8.Location = New System.Drawing.Point(0, 0)
        Me.Frame8.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Frame8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame8.Size = New System.Drawing.Size(852, 288)
        Me.Frame8.TabIndex = 91
        Me.Frame8.TabStop = False
        '
        'Combo8
        '
        Me.Combo8.BackColor = System.Drawing.SystemColors.Window
        Me.Combo8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo8.Location = New System.Drawing.Point(242, 35)
        Me.Combo8.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Combo8.Name = "Combo8"
        Me.Combo8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo8.Size = New System.Drawing.Size(488, 24)
        Me.Combo8.TabIndex = 93
        '
        'Combo5
        '
        Me.Combo5.BackColor = System.Drawing.SystemColors.Window
        Me.Combo5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo5.Location = New System.Drawing.Point(242, 35)
        Me.Combo5.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Combo5.Name = "Combo5"
        Me.Combo5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo5.Size = New System.Drawing.Size(106, 24)
        Me.Combo5.TabIndex = 92
        Me.Combo5.TabStop = False
        Me.Combo5.Visible = False
        '
        'Label23
        '
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(242, 68)
        Me.Label23.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(489, 25)
        Me.Label23.TabIndex = 94
        '
        'Label26
        '
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label26.Location = New System.Drawing.Point(94, 35)
        Me.Label26.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(164, 25)
        Me.Label26.TabIndex = 96
        Me.Label26.Text = "Select Branch :"
        '
        'Label24
        '
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(94, 68)
        Me.Label24.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(154, 25)
        Me.Label24.TabIndex = 95
        Me.Label24.Text = "Repair For       :"
        '
        'Picture5
        '
        Me.Picture5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture5.Location = New System.Drawing.Point(4, 25)
        Me.Picture5.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Picture5.Name = "Picture5"
        Me.Picture5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture5.Size = New System.Drawing.Size(846, 271)
        Me.Picture5.TabIndex = 90
        Me.Picture5.TabStop = True
        '
        '_SSTab1_TabPage4
        '
        Me._SSTab1_TabPage4.Controls.Add(Me.Frame7)
        Me._SSTab1_TabPage4.Controls.Add(Me.Picture4)
        Me._SSTab1_TabPage4.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage4.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me._SSTab1_TabPage4.Name = "_SSTab1_TabPage4"
        Me._SSTab1_TabPage4.Size = New System.Drawing.Size(847, 280)
        Me._SSTab1_TabPage4.TabIndex = 4
        Me._SSTab1_TabPage4.Text = "Settings"
        '
        'Frame7
        '
        Me.Frame7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame7.Controls.Add(Me.Picture8)
        Me.Frame7.Controls.Add(Me.Picture7)
        Me.Frame7.Controls.Add(Me.Picture6)
        Me.Frame7.Controls.Add(Me.ChkDontShow)
        Me.Frame7.Controls.Add(Me.Label27)
        Me.Frame7.Controls.Add(Me.Label21)
        Me.Frame7.Controls.Add(Me.Label20)
        Me.Frame7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame7.Location = New System.Drawing.Point(0, 0)
        Me.Frame7.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame7.Size = New System.Drawing.Size(852, 288)
        Me.Frame7.TabIndex = 89
        Me.Frame7.TabStop = False
        '
        'Picture8
        '
        Me.Picture8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture8.Controls.Add(Me.Frame13)
        Me.Picture8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture8.Location = New System.Drawing.Point(568, 43)
        Me.Picture8.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Picture8.Name = "Picture8"
        Me.Picture8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture8.Size = New System.Drawing.Size(271, 206)
        Me.Picture8.TabIndex = 120
        Me.Picture8.TabStop = True
        '
        'Frame13
        '
        Me.Frame13.BackColor = System.Drawing.Color.White
        Me.Frame13.Controls.Add(Me.Check5)
        Me.Frame13.Controls.Add(Me.MaskEdBox1)
        Me.Frame13.Controls.Add(Me.Label28)
        Me.Frame13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame13.Location = New System.Drawing.Point(-1, 0)
        Me.Frame13.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Frame13.Name = "Frame13"
        Me.Frame13.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Frame13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame13.Size = New System.Drawing.Size(309, 224)
        Me.Frame13.TabIndex = 121
        Me.Frame13.TabStop = False
        '
        'Check5
        '
        Me.Check5.BackColor = System.Drawing.SystemColors.Window
        Me.Check5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Check5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Check5.Location = New System.Drawing.Point(10, 25)
        Me.Check5.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Check5.Name = "Check5"
        Me.Check5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check5.Size = New System.Drawing.Size(253, 18)
        Me.Check5.TabIndex = 122
        Me.Check5.Text = "Enable Pms Cloud"
        Me.Check5.UseVisualStyleBackColor = False
        Me.Check5.Visible = False
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.SystemColors.Window
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label28.Location = New System.Drawing.Point(10, 50)
        Me.Label28.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(253, 24)
        Me.Label28.TabIndex = 123
        Me.Label28.Text = "Auto Start Sync In"
        Me.Label28.Visible = False
        '
        'Picture7
        '
        Me.Picture7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture7.Controls.Add(Me.Frame11)
        Me.Picture7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture7.Location = New System.Drawing.Point(288, 43)
        Me.Picture7.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Picture7.Name = "Picture7"
        Me.Picture7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture7.Size = New System.Drawing.Size(271, 206)
        Me.Picture7.TabIndex = 109
        Me.Picture7.TabStop = True
        '
        'Frame11
        '
        Me.Frame11.BackColor = System.Drawing.Color.White
        Me.Frame11.Controls.Add(Me.Command12)
        Me.Frame11.Controls.Add(Me.txtautobackupPath)
        Me.Frame11.Controls.Add(Me.TxtTotalFileIn)
        Me.Frame11.Controls.Add(Me.cheRealTime)
        Me.Frame11.Controls.Add(Me.MaskRealTime)
        Me.Frame11.Controls.Add(Me.Label31)
        Me.Frame11.Controls.Add(Me.Label25)
        Me.Frame11.Controls.Add(Me.Label29)
        Me.Frame11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame11.Location = New System.Drawing.Point(-1, 0)
        Me.Frame11.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Frame11.Name = "Frame11"
        Me.Frame11.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Frame11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame11.Size = New System.Drawing.Size(337, 224)
        Me.Frame11.TabIndex = 110
        Me.Frame11.TabStop = False
        '
        'txtautobackupPath
        '
        Me.txtautobackupPath.AcceptsReturn = True
        Me.txtautobackupPath.BackColor = System.Drawing.SystemColors.Window
        Me.txtautobackupPath.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtautobackupPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtautobackupPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtautobackupPath.Location = New System.Drawing.Point(10, 128)
        Me.txtautobackupPath.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtautobackupPath.Name = "txtautobackupPath"
        Me.txtautobackupPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtautobackupPath.Size = New System.Drawing.Size(234, 22)
        Me.txtautobackupPath.TabIndex = 117
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.SystemColors.Window
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label31.Location = New System.Drawing.Point(10, 112)
        Me.Label31.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label31.Size = New System.Drawing.Size(244, 23)
        Me.Label31.TabIndex = 116
        Me.Label31.Text = "Backup &Path"
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.SystemColors.Window
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label25.Location = New System.Drawing.Point(10, 74)
        Me.Label25.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(253, 24)
        Me.Label25.TabIndex = 114
        Me.Label25.Text = " Upto Files"
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.SystemColors.Window
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label29.Location = New System.Drawing.Point(10, 50)
        Me.Label29.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label29.Size = New System.Drawing.Size(253, 24)
        Me.Label29.TabIndex = 112
        Me.Label29.Text = "Start Backup In"
        '
        'Picture6
        '
        Me.Picture6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture6.Controls.Add(Me.Frame10)
        Me.Picture6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture6.Location = New System.Drawing.Point(8, 43)
        Me.Picture6.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Picture6.Name = "Picture6"
        Me.Picture6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture6.Size = New System.Drawing.Size(271, 206)
        Me.Picture6.TabIndex = 98
        Me.Picture6.TabStop = True
        '
        'Frame10
        '
        Me.Frame10.BackColor = System.Drawing.Color.White
        Me.Frame10.Controls.Add(Me.Check2)
        Me.Frame10.Controls.Add(Me.Check1)
        Me.Frame10.Controls.Add(Me.Frame14)
        Me.Frame10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame10.Location = New System.Drawing.Point(-1, 0)
        Me.Frame10.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Frame10.Name = "Frame10"
        Me.Frame10.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Frame10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame10.Size = New System.Drawing.Size(337, 224)
        Me.Frame10.TabIndex = 99
        Me.Frame10.TabStop = False
        Me.Frame10.Text = "Create Backup"
        '
        'Check2
        '
        Me.Check2.BackColor = System.Drawing.SystemColors.Window
        Me.Check2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Check2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Check2.Location = New System.Drawing.Point(10, 50)
        Me.Check2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Check2.Name = "Check2"
        Me.Check2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check2.Size = New System.Drawing.Size(253, 18)
        Me.Check2.TabIndex = 101
        Me.Check2.Text = "Default &While Closing  PMS"
        Me.Check2.UseVisualStyleBackColor = False
        '
        'Check1
        '
        Me.Check1.BackColor = System.Drawing.SystemColors.Window
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Check1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Check1.Location = New System.Drawing.Point(10, 25)
        Me.Check1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(253, 18)
        Me.Check1.TabIndex = 100
        Me.Check1.Text = "Defaul&t Before Opening  PMS"
        Me.Check1.UseVisualStyleBackColor = False
        '
        'Frame14
        '
        Me.Frame14.BackColor = System.Drawing.Color.White
        Me.Frame14.Controls.Add(Me.Check3)
        Me.Frame14.Controls.Add(Me.Frame15)
        Me.Frame14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame14.Location = New System.Drawing.Point(0, 77)
        Me.Frame14.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Frame14.Name = "Frame14"
        Me.Frame14.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Frame14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame14.Size = New System.Drawing.Size(337, 224)
        Me.Frame14.TabIndex = 102
        Me.Frame14.TabStop = False
        Me.Frame14.Text = "Create"
        '
        'Frame15
        '
        Me.Frame15.BackColor = System.Drawing.Color.White
        Me.Frame15.Controls.Add(Me.txtdays)
        Me.Frame15.Controls.Add(Me.Label30)
        Me.Frame15.Controls.Add(Me.Label11)
        Me.Frame15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame15.Location = New System.Drawing.Point(0, 52)
        Me.Frame15.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Frame15.Name = "Frame15"
        Me.Frame15.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Frame15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame15.Size = New System.Drawing.Size(337, 224)
        Me.Frame15.TabIndex = 104
        Me.Frame15.TabStop = False
        Me.Frame15.Text = "BackUp Bulletins"
        '
        'txtdays
        '
        Me.txtdays.AcceptsReturn = True
        Me.txtdays.BackColor = System.Drawing.SystemColors.Window
        Me.txtdays.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdays.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdays.ForeColor = System.Drawing.Color.Red
        Me.txtdays.Location = New System.Drawing.Point(168, 25)
        Me.txtdays.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtdays.Name = "txtdays"
        Me.txtdays.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtdays.Size = New System.Drawing.Size(56, 22)
        Me.txtdays.TabIndex = 106
        Me.txtdays.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.White
        Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label30.Location = New System.Drawing.Point(214, 29)
        Me.Label30.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label30.Name = "Label30"
        Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label30.Size = New System.Drawing.Size(48, 18)
        Me.Label30.TabIndex = 107
        Me.Label30.Text = "Days"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Window
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label11.Location = New System.Drawing.Point(10, 29)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(160, 18)
        Me.Label11.TabIndex = 105
        Me.Label11.Text = "Remind For Backup In"
        '
        'ChkDontShow
        '
        Me.ChkDontShow.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkDontShow.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkDontShow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkDontShow.Location = New System.Drawing.Point(784, 248)
        Me.ChkDontShow.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ChkDontShow.Name = "ChkDontShow"
        Me.ChkDontShow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkDontShow.Size = New System.Drawing.Size(28, 18)
        Me.ChkDontShow.TabIndex = 125
        Me.ChkDontShow.TabStop = False
        Me.ChkDontShow.Text = "Don't Show Backup As First Screen"
        Me.ChkDontShow.Visible = False
        '
        'Label27
        '
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(570, 17)
        Me.Label27.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(272, 24)
        Me.Label27.TabIndex = 119
        Me.Label27.Text = "Cloud setting"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label21
        '
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(290, 17)
        Me.Label21.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(272, 24)
        Me.Label21.TabIndex = 108
        Me.Label21.Text = "Auto Backup Setting"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label20
        '
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(10, 17)
        Me.Label20.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(272, 24)
        Me.Label20.TabIndex = 97
        Me.Label20.Text = "Default Backup Setting"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Picture4
        '
        Me.Picture4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture4.Location = New System.Drawing.Point(4, 25)
        Me.Picture4.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Picture4.Name = "Picture4"
        Me.Picture4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture4.Size = New System.Drawing.Size(846, 271)
        Me.Picture4.TabIndex = 88
        Me.Picture4.TabStop = True
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 200
        '
        'File2
        '
        Me.File2.BackColor = System.Drawing.SystemColors.Window
        Me.File2.Cursor = System.Windows.Forms.Cursors.Default
        Me.File2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.File2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.File2.FormattingEnabled = True
        Me.File2.Location = New System.Drawing.Point(448, 565)
        Me.File2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.File2.Name = "File2"
        Me.File2.Pattern = "*.*"
        Me.File2.Size = New System.Drawing.Size(98, 4)
        Me.File2.TabIndex = 59
        Me.File2.Visible = False
        '
        'Frame3
        '
        Me.Frame3.Controls.Add(Me.lblremindermsg)
        Me.Frame3.Controls.Add(Me.lblbackuptype)
        Me.Frame3.Controls.Add(Me.Label14)
        Me.Frame3.Controls.Add(Me.lbllasttime)
        Me.Frame3.Controls.Add(Me.Label12)
        Me.Frame3.Controls.Add(Me.lbllastdate)
        Me.Frame3.Controls.Add(Me.Label10)
        Me.Frame3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.Color.Red
        Me.Frame3.Location = New System.Drawing.Point(4, 25)
        Me.Frame3.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(673, 104)
        Me.Frame3.TabIndex = 51
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "BackUp Bulletins"
        '
        'lblremindermsg
        '
        Me.lblremindermsg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblremindermsg.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblremindermsg.ForeColor = System.Drawing.Color.Yellow
        Me.lblremindermsg.Location = New System.Drawing.Point(336, 22)
        Me.lblremindermsg.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblremindermsg.Name = "lblremindermsg"
        Me.lblremindermsg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblremindermsg.Size = New System.Drawing.Size(329, 72)
        Me.lblremindermsg.TabIndex = 76
        Me.lblremindermsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblremindermsg.Visible = False
        '
        'lblbackuptype
        '
        Me.lblbackuptype.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblbackuptype.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblbackuptype.Location = New System.Drawing.Point(130, 76)
        Me.lblbackuptype.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblbackuptype.Name = "lblbackuptype"
        Me.lblbackuptype.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblbackuptype.Size = New System.Drawing.Size(200, 17)
        Me.lblbackuptype.TabIndex = 57
        '
        'Label14
        '
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(11, 76)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(113, 17)
        Me.Label14.TabIndex = 56
        Me.Label14.Text = "Backup Type:"
        '
        'lbllasttime
        '
        Me.lbllasttime.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbllasttime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbllasttime.Location = New System.Drawing.Point(130, 50)
        Me.lbllasttime.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbllasttime.Name = "lbllasttime"
        Me.lbllasttime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbllasttime.Size = New System.Drawing.Size(200, 17)
        Me.lbllasttime.TabIndex = 55
        '
        'Label12
        '
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(11, 50)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(113, 17)
        Me.Label12.TabIndex = 54
        Me.Label12.Text = "Last Time:"
        '
        'lbllastdate
        '
        Me.lbllastdate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbllastdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbllastdate.Location = New System.Drawing.Point(130, 24)
        Me.lbllastdate.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbllastdate.Name = "lbllastdate"
        Me.lbllastdate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbllastdate.Size = New System.Drawing.Size(200, 17)
        Me.lbllastdate.TabIndex = 53
        '
        'Label10
        '
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(11, 24)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(113, 17)
        Me.Label10.TabIndex = 52
        Me.Label10.Text = "Last Date:"
        '
        'List1
        '
        Me.List1.BackColor = System.Drawing.SystemColors.Window
        Me.List1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.List1.Cursor = System.Windows.Forms.Cursors.Default
        Me.List1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List1.ItemHeight = 16
        Me.List1.Items.AddRange(New Object() {"List1"})
        Me.List1.Location = New System.Drawing.Point(686, 31)
        Me.List1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.List1.Name = "List1"
        Me.List1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List1.Size = New System.Drawing.Size(173, 98)
        Me.List1.TabIndex = 60
        Me.List1.TabStop = False
        '
        'File1
        '
        Me.File1.BackColor = System.Drawing.SystemColors.Window
        Me.File1.Cursor = System.Windows.Forms.Cursors.Default
        Me.File1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.File1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.File1.FormattingEnabled = True
        Me.File1.Location = New System.Drawing.Point(382, 562)
        Me.File1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.File1.Name = "File1"
        Me.File1.Pattern = "*.*"
        Me.File1.Size = New System.Drawing.Size(60, 4)
        Me.File1.TabIndex = 58
        Me.File1.Visible = False
        '
        'Frame9
        '
        Me.Frame9.Controls.Add(Me.lblStatus)
        Me.Frame9.Controls.Add(Me.ProgressBar1)
        Me.Frame9.Controls.Add(Me.LblInternet)
        Me.Frame9.Controls.Add(Me.lablicno)
        Me.Frame9.Controls.Add(Me.Frame5)
        Me.Frame9.Controls.Add(Me.Command6)
        Me.Frame9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame9.Location = New System.Drawing.Point(4, 426)
        Me.Frame9.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Frame9.Name = "Frame9"
        Me.Frame9.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Frame9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame9.Size = New System.Drawing.Size(855, 129)
        Me.Frame9.TabIndex = 87
        Me.Frame9.TabStop = False
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.BackColor = System.Drawing.SystemColors.Control
        Me.lblStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStatus.Location = New System.Drawing.Point(299, 56)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(0, 14)
        Me.lblStatus.TabIndex = 131
        Me.lblStatus.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 51)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(601, 23)
        Me.ProgressBar1.TabIndex = 130
        Me.ProgressBar1.Visible = False
        '
        'LblInternet
        '
        Me.LblInternet.AutoSize = True
        Me.LblInternet.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LblInternet.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblInternet.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblInternet.ForeColor = System.Drawing.Color.DimGray
        Me.LblInternet.Location = New System.Drawing.Point(8, 20)
        Me.LblInternet.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblInternet.Name = "LblInternet"
        Me.LblInternet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblInternet.Size = New System.Drawing.Size(179, 18)
        Me.LblInternet.TabIndex = 129
        Me.LblInternet.Text = "Internet is not connected."
        Me.LblInternet.Visible = False
        '
        'lablicno
        '
        Me.lablicno.AutoSize = True
        Me.lablicno.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.lablicno.Cursor = System.Windows.Forms.Cursors.Default
        Me.lablicno.Font = New System.Drawing.Font("Courier New", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lablicno.ForeColor = System.Drawing.Color.Yellow
        Me.lablicno.Location = New System.Drawing.Point(8, 95)
        Me.lablicno.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lablicno.Name = "lablicno"
        Me.lablicno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lablicno.Size = New System.Drawing.Size(87, 22)
        Me.lablicno.TabIndex = 128
        Me.lablicno.Text = "LIC NO."
        '
        'Frame5
        '
        Me.Frame5.Controls.Add(Me.Command5)
        Me.Frame5.Controls.Add(Me.Command8)
        Me.Frame5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(620, 60)
        Me.Frame5.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(235, 65)
        Me.Frame5.TabIndex = 127
        Me.Frame5.TabStop = False
        '
        'Command5
        '
        Me.Command5.BackColor = System.Drawing.Color.Lime
        Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command5.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command5.Location = New System.Drawing.Point(126, 22)
        Me.Command5.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Command5.Name = "Command5"
        Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command5.Size = New System.Drawing.Size(99, 32)
        Me.Command5.TabIndex = 129
        Me.Command5.Text = "&Cancel"
        Me.Command5.UseVisualStyleBackColor = False
        '
        'Command8
        '
        Me.Command8.BackColor = System.Drawing.Color.Lime
        Me.Command8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command8.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Command8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command8.Location = New System.Drawing.Point(14, 22)
        Me.Command8.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Command8.Name = "Command8"
        Me.Command8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command8.Size = New System.Drawing.Size(99, 32)
        Me.Command8.TabIndex = 128
        Me.Command8.Text = "&OK"
        Me.Command8.UseVisualStyleBackColor = False
        '
        'Command6
        '
        Me.Command6.BackColor = System.Drawing.Color.Lime
        Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command6.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command6.Location = New System.Drawing.Point(634, 19)
        Me.Command6.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Command6.Name = "Command6"
        Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command6.Size = New System.Drawing.Size(213, 32)
        Me.Command6.TabIndex = 126
        Me.Command6.Text = "&Emergency Backup"
        Me.Command6.UseVisualStyleBackColor = False
        '
        'Commandx
        '
        Me.Commandx.BackColor = System.Drawing.Color.Lime
        Me.Commandx.Cursor = System.Windows.Forms.Cursors.Default
        Me.Commandx.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Commandx.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Commandx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Commandx.Location = New System.Drawing.Point(750, 507)
        Me.Commandx.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Commandx.Name = "Commandx"
        Me.Commandx.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Commandx.Size = New System.Drawing.Size(99, 36)
        Me.Commandx.TabIndex = 131
        Me.Commandx.Text = "&Cancel"
        Me.Commandx.UseVisualStyleBackColor = False
        Me.Commandx.Visible = False
        '
        'Label3
        '
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(686, 5)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(174, 17)
        Me.Label3.TabIndex = 61
        Me.Label3.Text = "Avaliable Space"
        '
        'lblpath
        '
        Me.lblpath.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblpath.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpath.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblpath.Location = New System.Drawing.Point(130, 3)
        Me.lblpath.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblpath.Name = "lblpath"
        Me.lblpath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblpath.Size = New System.Drawing.Size(542, 21)
        Me.lblpath.TabIndex = 50
        '
        'Label1
        '
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(4, 3)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(120, 21)
        Me.Label1.TabIndex = 49
        Me.Label1.Text = "Application Path"
        '
        'kfrmnewbackup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(862, 555)
        Me.ControlBox = False
        Me.Controls.Add(Me.Frame12)
        Me.Controls.Add(Me.TxtHiddenPath)
        Me.Controls.Add(Me.SSTab1)
        Me.Controls.Add(Me.File2)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.List1)
        Me.Controls.Add(Me.File1)
        Me.Controls.Add(Me.Frame9)
        Me.Controls.Add(Me.Commandx)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblpath)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 29)
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "kfrmnewbackup"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " BACKUP"
        Me.Frame12.ResumeLayout(False)
        CType(Me.Image3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSTab1.ResumeLayout(False)
        Me._SSTab1_TabPage0.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.Frame6.ResumeLayout(False)
        Me.Frame6.PerformLayout()
        Me._SSTab1_TabPage1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        CType(Me.MSHFlexGrid3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me._SSTab1_TabPage2.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me._SSTab1_TabPage3.ResumeLayout(False)
        Me.Frame8.ResumeLayout(False)
        Me._SSTab1_TabPage4.ResumeLayout(False)
        Me.Frame7.ResumeLayout(False)
        Me.Picture8.ResumeLayout(False)
        Me.Frame13.ResumeLayout(False)
        Me.Frame13.PerformLayout()
        Me.Picture7.ResumeLayout(False)
        Me.Frame11.ResumeLayout(False)
        Me.Frame11.PerformLayout()
        Me.Picture6.ResumeLayout(False)
        Me.Frame10.ResumeLayout(False)
        Me.Frame14.ResumeLayout(False)
        Me.Frame15.ResumeLayout(False)
        Me.Frame15.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.Frame9.ResumeLayout(False)
        Me.Frame9.PerformLayout()
        Me.Frame5.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
