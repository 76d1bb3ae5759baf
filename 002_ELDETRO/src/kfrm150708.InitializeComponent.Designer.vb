Partial Class kfrm150708
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lstMaster = New System.Windows.Forms.ListBox()
        Me.FrameList = New System.Windows.Forms.GroupBox()
        Me.Command13 = New System.Windows.Forms.Button()
        Me.chkReceipt = New System.Windows.Forms.CheckBox()
        Me.chkF9 = New System.Windows.Forms.CheckBox()
        Me.txtPcode = New System.Windows.Forms.TextBox()
        Me.Command12 = New System.Windows.Forms.Button()
        Me.Command11 = New System.Windows.Forms.Button()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.Text8 = New System.Windows.Forms.TextBox()
        Me.Text9 = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.frameProblem = New System.Windows.Forms.GroupBox()
        Me.txtMIndex = New System.Windows.Forms.TextBox()
        Me.Text29 = New System.Windows.Forms.TextBox()
        Me.Text28 = New System.Windows.Forms.TextBox()
        Me.Text27 = New System.Windows.Forms.TextBox()
        Me.Text26 = New System.Windows.Forms.TextBox()
        Me.Text24 = New System.Windows.Forms.TextBox()
        Me.Check3 = New System.Windows.Forms.CheckBox()
        Me.Check2 = New System.Windows.Forms.CheckBox()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.Text21 = New System.Windows.Forms.TextBox()
        Me.Combo3 = New System.Windows.Forms.ComboBox()
        Me.Text19 = New System.Windows.Forms.TextBox()
        Me.Combo2 = New System.Windows.Forms.ComboBox()
        Me.Text17 = New System.Windows.Forms.TextBox()
        Me.Combo1 = New System.Windows.Forms.ComboBox()
        Me.Text15 = New System.Windows.Forms.TextBox()
        Me.cmbregno = New System.Windows.Forms.ComboBox()
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.cmbtype = New System.Windows.Forms.ComboBox()
        Me.MSHFlexGrid2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Frame15 = New System.Windows.Forms.GroupBox()
        Me.Command9 = New System.Windows.Forms.Button()
        Me.Text20 = New System.Windows.Forms.TextBox()
        Me.Text18 = New System.Windows.Forms.TextBox()
        Me.Command7 = New System.Windows.Forms.Button()
        Me.Text11 = New System.Windows.Forms.TextBox()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me._Label26_1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Text91 = New System.Windows.Forms.TextBox()
        Me.Text12 = New System.Windows.Forms.TextBox()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.MaskEdBox1 = New System.Windows.Forms.MaskedTextBox()
        Me.DTPicker1 = New AxMSComCtl2.AxDTPicker()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dg = New System.Windows.Forms.DataGridView()
        Me.DgDaignosis = New System.Windows.Forms.DataGridView()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Frame6 = New System.Windows.Forms.GroupBox()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.MaskEdBox2 = New System.Windows.Forms.MaskedTextBox()
        Me.DTPicker2 = New AxMSComCtl2.AxDTPicker()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.txtListPrecaution = New System.Windows.Forms.TextBox()
        Me.txtListDiag = New System.Windows.Forms.TextBox()
        Me.txtListProb = New System.Windows.Forms.TextBox()
        Me.txtListID = New System.Windows.Forms.TextBox()
        Me.txtConsultAfter = New System.Windows.Forms.TextBox()
        Me.Check4 = New System.Windows.Forms.CheckBox()
        Me.Text23 = New System.Windows.Forms.TextBox()
        Me.Text22 = New System.Windows.Forms.TextBox()
        Me.Text16 = New System.Windows.Forms.TextBox()
        Me.Command8 = New System.Windows.Forms.Button()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me._Label26_0 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lblregno = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Txtmobileno = New System.Windows.Forms.TextBox()
        Me.cmbAgeMask = New System.Windows.Forms.ComboBox()
        Me.cmbDay = New System.Windows.Forms.ComboBox()
        Me.cmbMonth = New System.Windows.Forms.ComboBox()
        Me.cmbYear = New System.Windows.Forms.ComboBox()
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me.txtOtherMove = New System.Windows.Forms.TextBox()
        Me._Command10_1 = New System.Windows.Forms.Button()
        Me.txtDiagNo = New System.Windows.Forms.TextBox()
        Me.comboDiag = New System.Windows.Forms.ComboBox()
        Me.MSFLEXOther = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.frameOther = New System.Windows.Forms.GroupBox()
        Me.txtageIntext = New System.Windows.Forms.TextBox()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Text7 = New System.Windows.Forms.TextBox()
        Me.Option2 = New System.Windows.Forms.RadioButton()
        Me.Option1 = New System.Windows.Forms.RadioButton()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me.Text6 = New System.Windows.Forms.TextBox()
        Me.Text25 = New System.Windows.Forms.TextBox()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Command6 = New System.Windows.Forms.Button()
        Me.Text14 = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me._Label34_3 = New System.Windows.Forms.Label()
        Me._Label34_2 = New System.Windows.Forms.Label()
        Me._Label34_1 = New System.Windows.Forms.Label()
        Me._Label34_0 = New System.Windows.Forms.Label()
        Me._Label9_1 = New System.Windows.Forms.Label()
        Me._Label9_0 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.DTPicker4 = New AxMSComCtl2.AxDTPicker()
        Me.DTPicker3 = New AxMSComCtl2.AxDTPicker()
        Me.MaskEdBox3 = New System.Windows.Forms.MaskedTextBox()
        Me.MaskEdBox4 = New System.Windows.Forms.MaskedTextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.frameDateRange = New System.Windows.Forms.GroupBox()
        Me.FLX3 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.lblCompHeading = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.lblComposition = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Command10 = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
        Me.Label26 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Label34 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Label9 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.DataGridViewComboBoxColumn1 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column0 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTPicker1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTPicker2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSFLEXOther, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTPicker4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTPicker3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLX3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DgDaignosis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Command10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label34, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(6, 14)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(70, 20)
        Me.Label15.Text = "Type"
        '
        'Text12
        '
        Me.Text12.Location = New System.Drawing.Point(82, 14)
        Me.Text12.Name = "Text12"
        Me.Text12.Size = New System.Drawing.Size(110, 20)
        Me.Text12.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(198, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 20)
        Me.Label1.Text = "No."
        '
        'Text1
        '
        Me.Text1.Location = New System.Drawing.Point(274, 14)
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(110, 20)
        Me.Text1.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(390, 14)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 20)
        Me.Label4.Text = "Date"
        '
        'MaskEdBox1
        '
        Me.MaskEdBox1.Location = New System.Drawing.Point(466, 14)
        Me.MaskEdBox1.Name = "MaskEdBox1"
        Me.MaskEdBox1.Size = New System.Drawing.Size(80, 20)
        Me.MaskEdBox1.TabIndex = 2
        '
        'DTPicker1
        '
        Me.DTPicker1.Location = New System.Drawing.Point(552, 14)
        Me.DTPicker1.Name = "DTPicker1"
        Me.DTPicker1.Size = New System.Drawing.Size(20, 20)
        Me.DTPicker1.TabIndex = 3
        '
        'Text91
        '
        Me.Text91.Location = New System.Drawing.Point(578, 14)
        Me.Text91.Name = "Text91"
        Me.Text91.Size = New System.Drawing.Size(110, 20)
        Me.Text91.TabIndex = 4
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Text12)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Text1)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.MaskEdBox1)
        Me.GroupBox1.Controls.Add(Me.DTPicker1)
        Me.GroupBox1.Controls.Add(Me.Text91)
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(4, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(990, 48)
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(6, 14)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(70, 20)
        Me.Label29.Text = "Patient No."
        '
        'Text14
        '
        Me.Text14.Location = New System.Drawing.Point(82, 14)
        Me.Text14.Name = "Text14"
        Me.Text14.Size = New System.Drawing.Size(110, 20)
        Me.Text14.TabIndex = 5
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(198, 14)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(70, 20)
        '
        'Text6
        '
        Me.Text6.Location = New System.Drawing.Point(274, 14)
        Me.Text6.Name = "Text6"
        Me.Text6.Size = New System.Drawing.Size(110, 20)
        Me.Text6.TabIndex = 6
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(390, 14)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(70, 20)
        Me.Label14.Text = "Name"
        '
        'Text25
        '
        Me.Text25.Location = New System.Drawing.Point(466, 14)
        Me.Text25.Name = "Text25"
        Me.Text25.Size = New System.Drawing.Size(110, 20)
        Me.Text25.TabIndex = 7
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(582, 14)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(70, 20)
        Me.Label21.Text = "Address"
        '
        'Text2
        '
        Me.Text2.Location = New System.Drawing.Point(658, 14)
        Me.Text2.Name = "Text2"
        Me.Text2.Size = New System.Drawing.Size(110, 20)
        Me.Text2.TabIndex = 8
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(774, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 20)
        Me.Label3.Text = "City"
        '
        'Text3
        '
        Me.Text3.Location = New System.Drawing.Point(850, 14)
        Me.Text3.Name = "Text3"
        Me.Text3.Size = New System.Drawing.Size(110, 20)
        Me.Text3.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(6, 40)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 20)
        '
        'Option1
        '
        Me.Option1.Location = New System.Drawing.Point(82, 40)
        Me.Option1.Name = "Option1"
        Me.Option1.Size = New System.Drawing.Size(70, 20)
        Me.Option1.TabIndex = 10
        Me.Option1.Text = "Male"
        '
        'Option2
        '
        Me.Option2.Location = New System.Drawing.Point(158, 40)
        Me.Option2.Name = "Option2"
        Me.Option2.Size = New System.Drawing.Size(70, 20)
        Me.Option2.TabIndex = 11
        Me.Option2.Text = "Female"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(234, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 20)
        Me.Label2.Text = "Age"
        '
        'Text5
        '
        Me.Text5.Location = New System.Drawing.Point(310, 40)
        Me.Text5.Name = "Text5"
        Me.Text5.Size = New System.Drawing.Size(110, 20)
        Me.Text5.TabIndex = 12
        '
        'txtageIntext
        '
        Me.txtageIntext.Location = New System.Drawing.Point(426, 40)
        Me.txtageIntext.Name = "txtageIntext"
        Me.txtageIntext.Size = New System.Drawing.Size(110, 20)
        Me.txtageIntext.TabIndex = 13
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(542, 40)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(70, 20)
        '
        'Text7
        '
        Me.Text7.Location = New System.Drawing.Point(618, 40)
        Me.Text7.Name = "Text7"
        Me.Text7.Size = New System.Drawing.Size(110, 20)
        Me.Text7.TabIndex = 14
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(734, 40)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(70, 20)
        Me.Label10.Text = "Weight"
        '
        '_Label34_0
        '
        Me._Label34_0.Location = New System.Drawing.Point(810, 40)
        Me._Label34_0.Name = "_Label34_0"
        Me._Label34_0.Size = New System.Drawing.Size(70, 20)
        '
        '_Label34_1
        '
        Me._Label34_1.Location = New System.Drawing.Point(886, 40)
        Me._Label34_1.Name = "_Label34_1"
        Me._Label34_1.Size = New System.Drawing.Size(70, 20)
        '
        '_Label34_2
        '
        Me._Label34_2.Location = New System.Drawing.Point(6, 66)
        Me._Label34_2.Name = "_Label34_2"
        Me._Label34_2.Size = New System.Drawing.Size(70, 20)
        '
        '_Label34_3
        '
        Me._Label34_3.Location = New System.Drawing.Point(82, 66)
        Me._Label34_3.Name = "_Label34_3"
        Me._Label34_3.Size = New System.Drawing.Size(70, 20)
        '
        '_Label9_0
        '
        Me._Label9_0.Location = New System.Drawing.Point(158, 66)
        Me._Label9_0.Name = "_Label9_0"
        Me._Label9_0.Size = New System.Drawing.Size(70, 20)
        '
        '_Label9_1
        '
        Me._Label9_1.Location = New System.Drawing.Point(234, 66)
        Me._Label9_1.Name = "_Label9_1"
        Me._Label9_1.Size = New System.Drawing.Size(70, 20)
        '
        'Command5
        '
        Me.Command5.Location = New System.Drawing.Point(310, 66)
        Me.Command5.Name = "Command5"
        Me.Command5.Size = New System.Drawing.Size(90, 22)
        Me.Command5.TabIndex = 15
        '
        'Command6
        '
        Me.Command6.Location = New System.Drawing.Point(406, 66)
        Me.Command6.Name = "Command6"
        Me.Command6.Size = New System.Drawing.Size(90, 22)
        Me.Command6.TabIndex = 16
        Me.Frame4.Controls.Add(Me.Label29)
        Me.Frame4.Controls.Add(Me.Text14)
        Me.Frame4.Controls.Add(Me.Label38)
        Me.Frame4.Controls.Add(Me.Text6)
        Me.Frame4.Controls.Add(Me.Label14)
        Me.Frame4.Controls.Add(Me.Text25)
        Me.Frame4.Controls.Add(Me.Label21)
        Me.Frame4.Controls.Add(Me.Text2)
        Me.Frame4.Controls.Add(Me.Label3)
        Me.Frame4.Controls.Add(Me.Text3)
        Me.Frame4.Controls.Add(Me.Label5)
        Me.Frame4.Controls.Add(Me.Option1)
        Me.Frame4.Controls.Add(Me.Option2)
        Me.Frame4.Controls.Add(Me.Label2)
        Me.Frame4.Controls.Add(Me.Text5)
        Me.Frame4.Controls.Add(Me.txtageIntext)
        Me.Frame4.Controls.Add(Me.Label25)
        Me.Frame4.Controls.Add(Me.Text7)
        Me.Frame4.Controls.Add(Me.Label10)
        Me.Frame4.Controls.Add(Me._Label34_0)
        Me.Frame4.Controls.Add(Me._Label34_1)
        Me.Frame4.Controls.Add(Me._Label34_2)
        Me.Frame4.Controls.Add(Me._Label34_3)
        Me.Frame4.Controls.Add(Me._Label9_0)
        Me.Frame4.Controls.Add(Me._Label9_1)
        Me.Frame4.Controls.Add(Me.Command5)
        Me.Frame4.Controls.Add(Me.Command6)
        '
        'Frame4
        '
        Me.Frame4.Location = New System.Drawing.Point(4, 54)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Size = New System.Drawing.Size(990, 104)
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(6, 14)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 20)
        Me.Label7.Text = "Type"
        '
        'cmbtype
        '
        Me.cmbtype.Location = New System.Drawing.Point(82, 14)
        Me.cmbtype.Name = "cmbtype"
        Me.cmbtype.Size = New System.Drawing.Size(110, 20)
        Me.cmbtype.TabIndex = 17
        '
        'lblregno
        '
        Me.lblregno.Location = New System.Drawing.Point(198, 14)
        Me.lblregno.Name = "lblregno"
        Me.lblregno.Size = New System.Drawing.Size(70, 20)
        '
        'cmbregno
        '
        Me.cmbregno.Location = New System.Drawing.Point(274, 14)
        Me.cmbregno.Name = "cmbregno"
        Me.cmbregno.Size = New System.Drawing.Size(110, 20)
        Me.cmbregno.TabIndex = 18
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(390, 14)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(70, 20)
        Me.Label11.Text = "Reg. No."
        '
        'Text13
        '
        Me.Text13.Location = New System.Drawing.Point(466, 14)
        Me.Text13.Name = "Text13"
        Me.Text13.Size = New System.Drawing.Size(110, 20)
        Me.Text13.TabIndex = 19
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(582, 14)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(70, 20)
        '
        'Text15
        '
        Me.Text15.Location = New System.Drawing.Point(658, 14)
        Me.Text15.Name = "Text15"
        Me.Text15.Size = New System.Drawing.Size(110, 20)
        Me.Text15.TabIndex = 20
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(774, 14)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(70, 20)
        '
        'Text16
        '
        Me.Text16.Location = New System.Drawing.Point(850, 14)
        Me.Text16.Name = "Text16"
        Me.Text16.Size = New System.Drawing.Size(110, 20)
        Me.Text16.TabIndex = 21
        '
        '_Label26_0
        '
        Me._Label26_0.Location = New System.Drawing.Point(6, 40)
        Me._Label26_0.Name = "_Label26_0"
        Me._Label26_0.Size = New System.Drawing.Size(70, 20)
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(82, 40)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(70, 20)
        '
        'Text22
        '
        Me.Text22.Location = New System.Drawing.Point(158, 40)
        Me.Text22.Name = "Text22"
        Me.Text22.Size = New System.Drawing.Size(110, 20)
        Me.Text22.TabIndex = 22
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(274, 40)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(70, 20)
        '
        'Text23
        '
        Me.Text23.Location = New System.Drawing.Point(350, 40)
        Me.Text23.Name = "Text23"
        Me.Text23.Size = New System.Drawing.Size(110, 20)
        Me.Text23.TabIndex = 23
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(466, 40)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(70, 20)
        '
        'Check4
        '
        Me.Check4.Location = New System.Drawing.Point(542, 40)
        Me.Check4.Name = "Check4"
        Me.Check4.Size = New System.Drawing.Size(110, 20)
        Me.Check4.TabIndex = 24
        Me.Check4.Text = "Cash Receipt"
        '
        'Command8
        '
        Me.Command8.Location = New System.Drawing.Point(658, 40)
        Me.Command8.Name = "Command8"
        Me.Command8.Size = New System.Drawing.Size(90, 22)
        Me.Command8.TabIndex = 25
        '
        'txtConsultAfter
        '
        Me.txtConsultAfter.Location = New System.Drawing.Point(754, 40)
        Me.txtConsultAfter.Name = "txtConsultAfter"
        Me.txtConsultAfter.Size = New System.Drawing.Size(110, 20)
        Me.txtConsultAfter.TabIndex = 26
        '
        'txtListID
        '
        Me.txtListID.Location = New System.Drawing.Point(870, 40)
        Me.txtListID.Name = "txtListID"
        Me.txtListID.Size = New System.Drawing.Size(110, 20)
        Me.txtListID.TabIndex = 27
        '
        'txtListProb
        '
        Me.txtListProb.Location = New System.Drawing.Point(6, 66)
        Me.txtListProb.Name = "txtListProb"
        Me.txtListProb.Size = New System.Drawing.Size(110, 20)
        Me.txtListProb.TabIndex = 28
        '
        'txtListDiag
        '
        Me.txtListDiag.Location = New System.Drawing.Point(122, 66)
        Me.txtListDiag.Name = "txtListDiag"
        Me.txtListDiag.Size = New System.Drawing.Size(110, 20)
        Me.txtListDiag.TabIndex = 29
        '
        'txtListPrecaution
        '
        Me.txtListPrecaution.Location = New System.Drawing.Point(238, 66)
        Me.txtListPrecaution.Name = "txtListPrecaution"
        Me.txtListPrecaution.Size = New System.Drawing.Size(110, 20)
        Me.txtListPrecaution.TabIndex = 30
        Me.Frame3.Controls.Add(Me.Label7)
        Me.Frame3.Controls.Add(Me.cmbtype)
        Me.Frame3.Controls.Add(Me.lblregno)
        Me.Frame3.Controls.Add(Me.cmbregno)
        Me.Frame3.Controls.Add(Me.Label11)
        Me.Frame3.Controls.Add(Me.Text13)
        Me.Frame3.Controls.Add(Me.Label19)
        Me.Frame3.Controls.Add(Me.Text15)
        Me.Frame3.Controls.Add(Me.Label20)
        Me.Frame3.Controls.Add(Me.Text16)
        Me.Frame3.Controls.Add(Me._Label26_0)
        Me.Frame3.Controls.Add(Me.Label28)
        Me.Frame3.Controls.Add(Me.Text22)
        Me.Frame3.Controls.Add(Me.Label31)
        Me.Frame3.Controls.Add(Me.Text23)
        Me.Frame3.Controls.Add(Me.Label32)
        Me.Frame3.Controls.Add(Me.Check4)
        Me.Frame3.Controls.Add(Me.Command8)
        Me.Frame3.Controls.Add(Me.txtConsultAfter)
        Me.Frame3.Controls.Add(Me.txtListID)
        Me.Frame3.Controls.Add(Me.txtListProb)
        Me.Frame3.Controls.Add(Me.txtListDiag)
        Me.Frame3.Controls.Add(Me.txtListPrecaution)
        '
        'Frame3
        '
        Me.Frame3.Location = New System.Drawing.Point(4, 160)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Size = New System.Drawing.Size(990, 80)
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(6, 14)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(70, 20)
        Me.Label35.Text = "Problem"
        '
        'Text4
        '
        Me.Text4.Location = New System.Drawing.Point(82, 14)
        Me.Text4.Name = "Text4"
        Me.Text4.Size = New System.Drawing.Size(244, 90)
        Me.Text4.TabIndex = 31
        Me.Text4.Multiline = True
        Me.Text4.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(332, 14)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(70, 20)
        Me.Label36.Text = "Diagnosis"
        '
        'Text8
        '
        Me.Text8.Location = New System.Drawing.Point(408, 14)
        Me.Text8.Name = "Text8"
        Me.Text8.Size = New System.Drawing.Size(244, 90)
        Me.Text8.TabIndex = 32
        Me.Text8.Multiline = True
        Me.Text8.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(658, 14)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(70, 20)
        Me.Label37.Text = "Prescription"
        '
        'Text9
        '
        Me.Text9.Location = New System.Drawing.Point(734, 14)
        Me.Text9.Name = "Text9"
        Me.Text9.Size = New System.Drawing.Size(244, 90)
        Me.Text9.TabIndex = 33
        Me.Text9.Multiline = True
        Me.Text9.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(6, 110)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(70, 20)
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(82, 110)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(70, 20)
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(158, 110)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(70, 20)
        Me.frameProblem.Controls.Add(Me.Label35)
        Me.frameProblem.Controls.Add(Me.Text4)
        Me.frameProblem.Controls.Add(Me.Label36)
        Me.frameProblem.Controls.Add(Me.Text8)
        Me.frameProblem.Controls.Add(Me.Label37)
        Me.frameProblem.Controls.Add(Me.Text9)
        Me.frameProblem.Controls.Add(Me.Label16)
        Me.frameProblem.Controls.Add(Me.Label17)
        Me.frameProblem.Controls.Add(Me.Label18)
        '
        'frameProblem
        '
        Me.frameProblem.Location = New System.Drawing.Point(4, 242)
        Me.frameProblem.Name = "frameProblem"
        Me.frameProblem.Size = New System.Drawing.Size(990, 136)
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(6, 14)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(70, 20)
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(82, 14)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(70, 20)
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(158, 14)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(70, 20)
        Me.Frame6.Controls.Add(Me.Label8)
        Me.Frame6.Controls.Add(Me.Label12)
        Me.Frame6.Controls.Add(Me.Label13)
        '
        'Frame6
        '
        Me.Frame6.Location = New System.Drawing.Point(4, 380)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Size = New System.Drawing.Size(300, 110)
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(6, 14)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(70, 20)
        Me.Label30.Text = "Diagnosis"
        '
        'comboDiag
        '
        Me.comboDiag.Location = New System.Drawing.Point(82, 14)
        Me.comboDiag.Name = "comboDiag"
        Me.comboDiag.Size = New System.Drawing.Size(110, 20)
        Me.comboDiag.TabIndex = 34
        '
        'txtDiagNo
        '
        Me.txtDiagNo.Location = New System.Drawing.Point(198, 14)
        Me.txtDiagNo.Name = "txtDiagNo"
        Me.txtDiagNo.Size = New System.Drawing.Size(110, 20)
        Me.txtDiagNo.TabIndex = 35
        '
        '_Command10_1
        '
        Me._Command10_1.Location = New System.Drawing.Point(314, 14)
        Me._Command10_1.Name = "_Command10_1"
        Me._Command10_1.Size = New System.Drawing.Size(90, 22)
        Me._Command10_1.TabIndex = 36
        Me._Command10_1.Text = "Add"
        '
        'txtOtherMove
        '
        Me.txtOtherMove.Location = New System.Drawing.Point(410, 14)
        Me.txtOtherMove.Name = "txtOtherMove"
        Me.txtOtherMove.Size = New System.Drawing.Size(110, 20)
        Me.txtOtherMove.TabIndex = 37
        '
        'MSFLEXOther
        '
        Me.MSFLEXOther.Location = New System.Drawing.Point(6, 40)
        Me.MSFLEXOther.Name = "MSFLEXOther"
        Me.MSFLEXOther.Size = New System.Drawing.Size(674, 50)
        Me.MSFLEXOther.TabIndex = 38
        Me.frameOther.Controls.Add(Me.Label30)
        Me.frameOther.Controls.Add(Me.comboDiag)
        Me.frameOther.Controls.Add(Me.txtDiagNo)
        Me.frameOther.Controls.Add(Me._Command10_1)
        Me.frameOther.Controls.Add(Me.txtOtherMove)
        Me.frameOther.Controls.Add(Me.MSFLEXOther)
        '
        'frameOther
        '
        Me.frameOther.Location = New System.Drawing.Point(308, 380)
        Me.frameOther.Name = "frameOther"
        Me.frameOther.Size = New System.Drawing.Size(686, 110)
        '
        'Command1
        '
        Me.Command1.Location = New System.Drawing.Point(6, 14)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(90, 22)
        Me.Command1.TabIndex = 39
        Me.Command1.Text = "&Accept"
        '
        'Command4
        '
        Me.Command4.Location = New System.Drawing.Point(102, 14)
        Me.Command4.Name = "Command4"
        Me.Command4.Size = New System.Drawing.Size(90, 22)
        Me.Command4.TabIndex = 40
        Me.Command4.Text = "Accept &Print"
        '
        'Command2
        '
        Me.Command2.Location = New System.Drawing.Point(198, 14)
        Me.Command2.Name = "Command2"
        Me.Command2.Size = New System.Drawing.Size(90, 22)
        Me.Command2.TabIndex = 41
        Me.Command2.Text = "&Reject"
        '
        'Command3
        '
        Me.Command3.Location = New System.Drawing.Point(294, 14)
        Me.Command3.Name = "Command3"
        Me.Command3.Size = New System.Drawing.Size(90, 22)
        Me.Command3.TabIndex = 42
        Me.Command3.Text = "&Delete"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(390, 14)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 20)
        Me.Label6.Text = "Next Visit"
        '
        'MaskEdBox2
        '
        Me.MaskEdBox2.Location = New System.Drawing.Point(466, 14)
        Me.MaskEdBox2.Name = "MaskEdBox2"
        Me.MaskEdBox2.Size = New System.Drawing.Size(80, 20)
        Me.MaskEdBox2.TabIndex = 43
        '
        'DTPicker2
        '
        Me.DTPicker2.Location = New System.Drawing.Point(552, 14)
        Me.DTPicker2.Name = "DTPicker2"
        Me.DTPicker2.Size = New System.Drawing.Size(20, 20)
        Me.DTPicker2.TabIndex = 44
        Me.Frame2.Controls.Add(Me.Command1)
        Me.Frame2.Controls.Add(Me.Command4)
        Me.Frame2.Controls.Add(Me.Command2)
        Me.Frame2.Controls.Add(Me.Command3)
        Me.Frame2.Controls.Add(Me.Label6)
        Me.Frame2.Controls.Add(Me.MaskEdBox2)
        Me.Frame2.Controls.Add(Me.DTPicker2)
        '
        'Frame2
        '
        Me.Frame2.Location = New System.Drawing.Point(4, 492)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(990, 48)
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(6, 14)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(70, 20)
        Me.frameDateRange.Controls.Add(Me.Label27)
        Me.frameDateRange.Controls.Add(Me.Frame5)
        '
        'frameDateRange
        '
        Me.frameDateRange.Location = New System.Drawing.Point(640, 4)
        Me.frameDateRange.Name = "frameDateRange"
        Me.frameDateRange.Size = New System.Drawing.Size(354, 48)
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(6, 14)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(70, 20)
        Me.Label23.Text = "From"
        '
        'MaskEdBox3
        '
        Me.MaskEdBox3.Location = New System.Drawing.Point(82, 14)
        Me.MaskEdBox3.Name = "MaskEdBox3"
        Me.MaskEdBox3.Size = New System.Drawing.Size(80, 20)
        Me.MaskEdBox3.TabIndex = 45
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(168, 14)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(70, 20)
        Me.Label24.Text = "To"
        '
        'MaskEdBox4
        '
        Me.MaskEdBox4.Location = New System.Drawing.Point(6, 40)
        Me.MaskEdBox4.Name = "MaskEdBox4"
        Me.MaskEdBox4.Size = New System.Drawing.Size(80, 20)
        Me.MaskEdBox4.TabIndex = 46
        '
        'DTPicker3
        '
        Me.DTPicker3.Location = New System.Drawing.Point(92, 40)
        Me.DTPicker3.Name = "DTPicker3"
        Me.DTPicker3.Size = New System.Drawing.Size(20, 20)
        Me.DTPicker3.TabIndex = 47
        Me.Frame5.Controls.Add(Me.Label23)
        Me.Frame5.Controls.Add(Me.MaskEdBox3)
        Me.Frame5.Controls.Add(Me.Label24)
        Me.Frame5.Controls.Add(Me.MaskEdBox4)
        Me.Frame5.Controls.Add(Me.DTPicker3)
        '
        'Frame5
        '
        Me.Frame5.Location = New System.Drawing.Point(60, 8)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Size = New System.Drawing.Size(290, 36)
        '
        'MSHFlexGrid2
        '
        Me.MSHFlexGrid2.Location = New System.Drawing.Point(4, 14)
        Me.MSHFlexGrid2.Name = "MSHFlexGrid2"
        Me.MSHFlexGrid2.Size = New System.Drawing.Size(392, 182)
        Me.MSHFlexGrid2.TabIndex = 48
        Me.Frame1.Controls.Add(Me.MSHFlexGrid2)
        '
        'Frame1
        '
        Me.Frame1.Location = New System.Drawing.Point(300, 160)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(400, 200)
        Me.Frame1.Visible = False
        '
        'Label68
        '
        Me.Label68.Location = New System.Drawing.Point(4, 12)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(492, 14)
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(4, 28)
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(492, 228)
        Me.MSHFlexGrid1.TabIndex = 49
        Me.Frame15.Controls.Add(Me.Label68)
        Me.Frame15.Controls.Add(Me.MSHFlexGrid1)
        '
        'Frame15
        '
        Me.Frame15.Location = New System.Drawing.Point(300, 54)
        Me.Frame15.Name = "Frame15"
        Me.Frame15.Size = New System.Drawing.Size(500, 260)
        Me.Frame15.Visible = False
        '
        'lstMaster
        '
        Me.lstMaster.Location = New System.Drawing.Point(4, 14)
        Me.lstMaster.Name = "lstMaster"
        Me.lstMaster.Size = New System.Drawing.Size(292, 202)
        Me.lstMaster.TabIndex = 50
        Me.FrameList.Controls.Add(Me.lstMaster)
        '
        'FrameList
        '
        Me.FrameList.Location = New System.Drawing.Point(600, 242)
        Me.FrameList.Name = "FrameList"
        Me.FrameList.Size = New System.Drawing.Size(300, 220)
        Me.FrameList.Visible = False
        '
        ' dg holds the medicines (name, dosage, days, medicine code, dosage code)
        '
        '
        'dg
        '
        Me.dg.Location = New System.Drawing.Point(4, 544)
        Me.dg.Name = "dg"
        Me.dg.Size = New System.Drawing.Size(600, 150)
        Me.dg.TabIndex = 51
        Me.dg.AllowUserToAddRows = False
        Me.dg.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column0, Me.Column1, Me.Column2, Me.Column3, Me.Column4})
        Me.Column0.HeaderText = "Medicine"
        Me.Column0.Name = "Column0"
        Me.Column1.HeaderText = "Dosage"
        Me.Column1.Name = "Column1"
        Me.Column2.HeaderText = "Days"
        Me.Column2.Name = "Column2"
        Me.Column3.HeaderText = "Medicine Code"
        Me.Column3.Name = "Column3"
        Me.Column3.Visible = False
        Me.Column4.HeaderText = "Dosage Code"
        Me.Column4.Name = "Column4"
        Me.Column4.Visible = False
        '
        'DgDaignosis
        '
        Me.DgDaignosis.Location = New System.Drawing.Point(608, 544)
        Me.DgDaignosis.Name = "DgDaignosis"
        Me.DgDaignosis.Size = New System.Drawing.Size(386, 150)
        Me.DgDaignosis.TabIndex = 52
        Me.DgDaignosis.AllowUserToAddRows = False
        Me.DgDaignosis.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewComboBoxColumn1, Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2})
        Me.DataGridViewComboBoxColumn1.HeaderText = "Diagnosis"
        Me.DataGridViewComboBoxColumn1.Name = "DataGridViewComboBoxColumn1"
        Me.DataGridViewTextBoxColumn1.HeaderText = "Detail"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn2.HeaderText = "Code"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'Command13
        '
        Me.Command13.Location = New System.Drawing.Point(4, 700)
        Me.Command13.Name = "Command13"
        Me.Command13.Size = New System.Drawing.Size(90, 22)
        Me.Command13.TabIndex = 53
        '
        'chkReceipt
        '
        Me.chkReceipt.Location = New System.Drawing.Point(100, 700)
        Me.chkReceipt.Name = "chkReceipt"
        Me.chkReceipt.Size = New System.Drawing.Size(110, 20)
        Me.chkReceipt.TabIndex = 54
        Me.chkReceipt.Text = "Receipt"
        '
        'chkF9
        '
        Me.chkF9.Location = New System.Drawing.Point(216, 700)
        Me.chkF9.Name = "chkF9"
        Me.chkF9.Size = New System.Drawing.Size(110, 20)
        Me.chkF9.TabIndex = 55
        Me.chkF9.Text = "F9"
        '
        'txtPcode
        '
        Me.txtPcode.Location = New System.Drawing.Point(332, 700)
        Me.txtPcode.Name = "txtPcode"
        Me.txtPcode.Size = New System.Drawing.Size(110, 20)
        Me.txtPcode.TabIndex = 56
        '
        'Command12
        '
        Me.Command12.Location = New System.Drawing.Point(448, 700)
        Me.Command12.Name = "Command12"
        Me.Command12.Size = New System.Drawing.Size(90, 22)
        Me.Command12.TabIndex = 57
        '
        'Command11
        '
        Me.Command11.Location = New System.Drawing.Point(544, 700)
        Me.Command11.Name = "Command11"
        Me.Command11.Size = New System.Drawing.Size(90, 22)
        Me.Command11.TabIndex = 58
        '
        'txtMIndex
        '
        Me.txtMIndex.Location = New System.Drawing.Point(640, 700)
        Me.txtMIndex.Name = "txtMIndex"
        Me.txtMIndex.Size = New System.Drawing.Size(110, 20)
        Me.txtMIndex.TabIndex = 59
        '
        'Text29
        '
        Me.Text29.Location = New System.Drawing.Point(756, 700)
        Me.Text29.Name = "Text29"
        Me.Text29.Size = New System.Drawing.Size(110, 20)
        Me.Text29.TabIndex = 60
        '
        'Text28
        '
        Me.Text28.Location = New System.Drawing.Point(872, 700)
        Me.Text28.Name = "Text28"
        Me.Text28.Size = New System.Drawing.Size(110, 20)
        Me.Text28.TabIndex = 61
        '
        'Text27
        '
        Me.Text27.Location = New System.Drawing.Point(4, 726)
        Me.Text27.Name = "Text27"
        Me.Text27.Size = New System.Drawing.Size(110, 20)
        Me.Text27.TabIndex = 62
        '
        'Text26
        '
        Me.Text26.Location = New System.Drawing.Point(120, 726)
        Me.Text26.Name = "Text26"
        Me.Text26.Size = New System.Drawing.Size(110, 20)
        Me.Text26.TabIndex = 63
        '
        'Text24
        '
        Me.Text24.Location = New System.Drawing.Point(236, 726)
        Me.Text24.Name = "Text24"
        Me.Text24.Size = New System.Drawing.Size(110, 20)
        Me.Text24.TabIndex = 64
        '
        'Check3
        '
        Me.Check3.Location = New System.Drawing.Point(352, 726)
        Me.Check3.Name = "Check3"
        Me.Check3.Size = New System.Drawing.Size(110, 20)
        Me.Check3.TabIndex = 65
        '
        'Check2
        '
        Me.Check2.Location = New System.Drawing.Point(468, 726)
        Me.Check2.Name = "Check2"
        Me.Check2.Size = New System.Drawing.Size(110, 20)
        Me.Check2.TabIndex = 66
        '
        'Check1
        '
        Me.Check1.Location = New System.Drawing.Point(584, 726)
        Me.Check1.Name = "Check1"
        Me.Check1.Size = New System.Drawing.Size(110, 20)
        Me.Check1.TabIndex = 67
        '
        'Text21
        '
        Me.Text21.Location = New System.Drawing.Point(700, 726)
        Me.Text21.Name = "Text21"
        Me.Text21.Size = New System.Drawing.Size(110, 20)
        Me.Text21.TabIndex = 68
        '
        'Combo3
        '
        Me.Combo3.Location = New System.Drawing.Point(816, 726)
        Me.Combo3.Name = "Combo3"
        Me.Combo3.Size = New System.Drawing.Size(110, 20)
        Me.Combo3.TabIndex = 69
        '
        'Text19
        '
        Me.Text19.Location = New System.Drawing.Point(4, 752)
        Me.Text19.Name = "Text19"
        Me.Text19.Size = New System.Drawing.Size(110, 20)
        Me.Text19.TabIndex = 70
        '
        'Combo2
        '
        Me.Combo2.Location = New System.Drawing.Point(120, 752)
        Me.Combo2.Name = "Combo2"
        Me.Combo2.Size = New System.Drawing.Size(110, 20)
        Me.Combo2.TabIndex = 71
        '
        'Text17
        '
        Me.Text17.Location = New System.Drawing.Point(236, 752)
        Me.Text17.Name = "Text17"
        Me.Text17.Size = New System.Drawing.Size(110, 20)
        Me.Text17.TabIndex = 72
        '
        'Combo1
        '
        Me.Combo1.Location = New System.Drawing.Point(352, 752)
        Me.Combo1.Name = "Combo1"
        Me.Combo1.Size = New System.Drawing.Size(110, 20)
        Me.Combo1.TabIndex = 73
        '
        'Command9
        '
        Me.Command9.Location = New System.Drawing.Point(468, 752)
        Me.Command9.Name = "Command9"
        Me.Command9.Size = New System.Drawing.Size(90, 22)
        Me.Command9.TabIndex = 74
        '
        'Text20
        '
        Me.Text20.Location = New System.Drawing.Point(564, 752)
        Me.Text20.Name = "Text20"
        Me.Text20.Size = New System.Drawing.Size(110, 20)
        Me.Text20.TabIndex = 75
        '
        'Text18
        '
        Me.Text18.Location = New System.Drawing.Point(680, 752)
        Me.Text18.Name = "Text18"
        Me.Text18.Size = New System.Drawing.Size(110, 20)
        Me.Text18.TabIndex = 76
        '
        'Command7
        '
        Me.Command7.Location = New System.Drawing.Point(796, 752)
        Me.Command7.Name = "Command7"
        Me.Command7.Size = New System.Drawing.Size(90, 22)
        Me.Command7.TabIndex = 77
        '
        'Text11
        '
        Me.Text11.Location = New System.Drawing.Point(4, 778)
        Me.Text11.Name = "Text11"
        Me.Text11.Size = New System.Drawing.Size(110, 20)
        Me.Text11.TabIndex = 78
        '
        'Text10
        '
        Me.Text10.Location = New System.Drawing.Point(120, 778)
        Me.Text10.Name = "Text10"
        Me.Text10.Size = New System.Drawing.Size(110, 20)
        Me.Text10.TabIndex = 79
        '
        '_Label26_1
        '
        Me._Label26_1.Location = New System.Drawing.Point(236, 778)
        Me._Label26_1.Name = "_Label26_1"
        Me._Label26_1.Size = New System.Drawing.Size(70, 20)
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(312, 778)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(90, 22)
        Me.btnClose.TabIndex = 80
        Me.btnClose.Text = "&Close"
        '
        'Txtmobileno
        '
        Me.Txtmobileno.Location = New System.Drawing.Point(408, 778)
        Me.Txtmobileno.Name = "Txtmobileno"
        Me.Txtmobileno.Size = New System.Drawing.Size(110, 20)
        Me.Txtmobileno.TabIndex = 81
        '
        'cmbAgeMask
        '
        Me.cmbAgeMask.Location = New System.Drawing.Point(524, 778)
        Me.cmbAgeMask.Name = "cmbAgeMask"
        Me.cmbAgeMask.Size = New System.Drawing.Size(110, 20)
        Me.cmbAgeMask.TabIndex = 82
        '
        'cmbDay
        '
        Me.cmbDay.Location = New System.Drawing.Point(640, 778)
        Me.cmbDay.Name = "cmbDay"
        Me.cmbDay.Size = New System.Drawing.Size(110, 20)
        Me.cmbDay.TabIndex = 83
        '
        'cmbMonth
        '
        Me.cmbMonth.Location = New System.Drawing.Point(756, 778)
        Me.cmbMonth.Name = "cmbMonth"
        Me.cmbMonth.Size = New System.Drawing.Size(110, 20)
        Me.cmbMonth.TabIndex = 84
        '
        'cmbYear
        '
        Me.cmbYear.Location = New System.Drawing.Point(872, 778)
        Me.cmbYear.Name = "cmbYear"
        Me.cmbYear.Size = New System.Drawing.Size(110, 20)
        Me.cmbYear.TabIndex = 85
        '
        'Picture1
        '
        Me.Picture1.Location = New System.Drawing.Point(4, 804)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.Size = New System.Drawing.Size(32, 20)
        '
        'DTPicker4
        '
        Me.DTPicker4.Location = New System.Drawing.Point(42, 804)
        Me.DTPicker4.Name = "DTPicker4"
        Me.DTPicker4.Size = New System.Drawing.Size(20, 20)
        Me.DTPicker4.TabIndex = 86
        '
        'FLX3
        '
        Me.FLX3.Location = New System.Drawing.Point(68, 804)
        Me.FLX3.Name = "FLX3"
        Me.FLX3.Size = New System.Drawing.Size(300, 90)
        Me.FLX3.TabIndex = 87
        '
        'lblCompHeading
        '
        Me.lblCompHeading.Location = New System.Drawing.Point(374, 804)
        Me.lblCompHeading.Name = "lblCompHeading"
        Me.lblCompHeading.Size = New System.Drawing.Size(70, 20)
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(450, 804)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(70, 20)
        '
        'lblComposition
        '
        Me.lblComposition.Location = New System.Drawing.Point(526, 804)
        Me.lblComposition.Name = "lblComposition"
        Me.lblComposition.Size = New System.Drawing.Size(70, 20)
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(602, 804)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(70, 20)
        Me.Label26.SetIndex(Me._Label26_1, CType(1, Short))
        Me.Label26.SetIndex(Me._Label26_0, CType(0, Short))
        Me.Command10.SetIndex(Me._Command10_1, CType(1, Short))
        Me.Label34.SetIndex(Me._Label34_3, CType(3, Short))
        Me.Label34.SetIndex(Me._Label34_2, CType(2, Short))
        Me.Label34.SetIndex(Me._Label34_1, CType(1, Short))
        Me.Label34.SetIndex(Me._Label34_0, CType(0, Short))
        Me.Label9.SetIndex(Me._Label9_1, CType(1, Short))
        Me.Label9.SetIndex(Me._Label9_0, CType(0, Short))
        '
        'kfrm150708
        '
        Me.ClientSize = New System.Drawing.Size(1000, 800)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.frameProblem)
        Me.Controls.Add(Me.Frame6)
        Me.Controls.Add(Me.frameOther)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.frameDateRange)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frame15)
        Me.Controls.Add(Me.FrameList)
        Me.Controls.Add(Me.dg)
        Me.Controls.Add(Me.DgDaignosis)
        Me.Controls.Add(Me.Command13)
        Me.Controls.Add(Me.chkReceipt)
        Me.Controls.Add(Me.chkF9)
        Me.Controls.Add(Me.txtPcode)
        Me.Controls.Add(Me.Command12)
        Me.Controls.Add(Me.Command11)
        Me.Controls.Add(Me.txtMIndex)
        Me.Controls.Add(Me.Text29)
        Me.Controls.Add(Me.Text28)
        Me.Controls.Add(Me.Text27)
        Me.Controls.Add(Me.Text26)
        Me.Controls.Add(Me.Text24)
        Me.Controls.Add(Me.Check3)
        Me.Controls.Add(Me.Check2)
        Me.Controls.Add(Me.Check1)
        Me.Controls.Add(Me.Text21)
        Me.Controls.Add(Me.Combo3)
        Me.Controls.Add(Me.Text19)
        Me.Controls.Add(Me.Combo2)
        Me.Controls.Add(Me.Text17)
        Me.Controls.Add(Me.Combo1)
        Me.Controls.Add(Me.Command9)
        Me.Controls.Add(Me.Text20)
        Me.Controls.Add(Me.Text18)
        Me.Controls.Add(Me.Command7)
        Me.Controls.Add(Me.Text11)
        Me.Controls.Add(Me.Text10)
        Me.Controls.Add(Me._Label26_1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.Txtmobileno)
        Me.Controls.Add(Me.cmbAgeMask)
        Me.Controls.Add(Me.cmbDay)
        Me.Controls.Add(Me.cmbMonth)
        Me.Controls.Add(Me.cmbYear)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.DTPicker4)
        Me.Controls.Add(Me.FLX3)
        Me.Controls.Add(Me.lblCompHeading)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.lblComposition)
        Me.Controls.Add(Me.Label22)
        Me.KeyPreview = True
        Me.Name = "kfrm150708"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Doctor Prescription"
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTPicker1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTPicker2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSFLEXOther, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTPicker4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTPicker3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DgDaignosis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Command10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label34, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
