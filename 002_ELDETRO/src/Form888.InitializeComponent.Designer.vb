Partial Class Form888

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Text17 = New System.Windows.Forms.TextBox()
        Me.Text21 = New System.Windows.Forms.MaskedTextBox()
        Me.Text15 = New System.Windows.Forms.TextBox()
        Me.Text78 = New System.Windows.Forms.TextBox()
        Me.Text2 = New System.Windows.Forms.MaskedTextBox()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.Command11 = New System.Windows.Forms.Button()
        Me.Command10 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Frame4 = New System.Windows.Forms.Panel()
        Me.Frame6 = New System.Windows.Forms.GroupBox()
        Me.LabelAdj1 = New System.Windows.Forms.Label()
        Me.LabelAdj = New System.Windows.Forms.Label()
        Me.Text58 = New System.Windows.Forms.TextBox()
        Me.Text7 = New System.Windows.Forms.TextBox()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Text6 = New System.Windows.Forms.TextBox()
        Me.Text8 = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Text60 = New System.Windows.Forms.TextBox()
        Me.Text14 = New System.Windows.Forms.TextBox()
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.Text11 = New System.Windows.Forms.TextBox()
        Me.Text12 = New System.Windows.Forms.MaskedTextBox()
        Me.Text202 = New System.Windows.Forms.MaskedTextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Sk_AdjustGrid = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Text48 = New System.Windows.Forms.TextBox()
        Me.Text47 = New System.Windows.Forms.TextBox()
        Me.Command6 = New System.Windows.Forms.Button()
        Me.List20 = New System.Windows.Forms.ListBox()
        Me.Text46 = New System.Windows.Forms.TextBox()
        Me.Text34 = New System.Windows.Forms.TextBox()
        Me.Text27 = New System.Windows.Forms.TextBox()
        Me.List19 = New System.Windows.Forms.ListBox()
        Me.Combo2 = New System.Windows.Forms.ComboBox()
        Me.Combo5 = New System.Windows.Forms.ComboBox()
        Me.Text9 = New System.Windows.Forms.MaskedTextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Text22 = New System.Windows.Forms.TextBox()
        Me.Combo7 = New System.Windows.Forms.ComboBox()
        Me.Combo6 = New System.Windows.Forms.ComboBox()
        Me.List2 = New System.Windows.Forms.ListBox()
        Me.Text20 = New System.Windows.Forms.TextBox()
        Me.Text19 = New System.Windows.Forms.TextBox()
        Me.Text18 = New System.Windows.Forms.TextBox()
        Me.List1 = New System.Windows.Forms.ListBox()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtPcode = New System.Windows.Forms.TextBox()
        Me.Command8 = New System.Windows.Forms.Button()
        Me.Text56 = New System.Windows.Forms.TextBox()
        Me.Text23 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Frame7 = New System.Windows.Forms.GroupBox()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Command7 = New System.Windows.Forms.Button()
        Me.Command9 = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Text16 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Sk_AdjustGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.TabIndex = 0
        Me.MSHFlexGrid1.Cols = 4
        Me.MSHFlexGrid1.FixedRows = 0
        Me.MSHFlexGrid1.FixedCols = 0
        Me.MSHFlexGrid1.Rows = 1
        '
        'Text17
        '
        Me.Text17.Location = New System.Drawing.Point(448, 18)
        Me.Text17.Size = New System.Drawing.Size(84, 22)
        Me.Text17.Name = "Text17"
        Me.Text17.TabIndex = 1
        '
        'Text21
        '
        Me.Text21.Location = New System.Drawing.Point(84, 18)
        Me.Text21.Size = New System.Drawing.Size(103, 22)
        Me.Text21.Name = "Text21"
        Me.Text21.TabIndex = 2
        '
        'Text15
        '
        Me.Text15.Location = New System.Drawing.Point(94, 357)
        Me.Text15.Size = New System.Drawing.Size(600, 22)
        Me.Text15.Name = "Text15"
        Me.Text15.TabIndex = 3
        '
        'Text78
        '
        Me.Text78.Location = New System.Drawing.Point(600, 12)
        Me.Text78.Size = New System.Drawing.Size(60, 22)
        Me.Text78.Name = "Text78"
        Me.Text78.TabIndex = 4
        '
        'Text2
        '
        Me.Text2.Location = New System.Drawing.Point(349, 12)
        Me.Text2.Size = New System.Drawing.Size(80, 22)
        Me.Text2.Name = "Text2"
        Me.Text2.TabIndex = 5
        '
        'Text10
        '
        Me.Text10.Location = New System.Drawing.Point(242, 12)
        Me.Text10.Size = New System.Drawing.Size(60, 22)
        Me.Text10.Name = "Text10"
        Me.Text10.TabIndex = 6
        '
        'Text1
        '
        Me.Text1.Location = New System.Drawing.Point(84, 12)
        Me.Text1.Size = New System.Drawing.Size(80, 22)
        Me.Text1.Name = "Text1"
        Me.Text1.TabIndex = 7
        '
        'Frame5
        '
        Me.Frame5.Location = New System.Drawing.Point(10, 4)
        Me.Frame5.Size = New System.Drawing.Size(772, 64)
        Me.Frame5.Text = ""
        Me.Frame5.Name = "Frame5"
        '
        'Command11
        '
        Me.Command11.Location = New System.Drawing.Point(320, 411)
        Me.Command11.Size = New System.Drawing.Size(90, 25)
        Me.Command11.Text = "CR ADJUST"
        Me.Command11.Name = "Command11"
        Me.Command11.TabIndex = 8
        '
        'Command10
        '
        Me.Command10.Location = New System.Drawing.Point(14, 411)
        Me.Command10.Size = New System.Drawing.Size(90, 25)
        Me.Command10.Text = "DR ADJUST"
        Me.Command10.Name = "Command10"
        Me.Command10.TabIndex = 9
        '
        'Command1
        '
        Me.Command1.Location = New System.Drawing.Point(14, 446)
        Me.Command1.Size = New System.Drawing.Size(100, 30)
        Me.Command1.Text = "&Accept"
        Me.Command1.Name = "Command1"
        Me.Command1.TabIndex = 10
        '
        'Command2
        '
        Me.Command2.Location = New System.Drawing.Point(440, 446)
        Me.Command2.Size = New System.Drawing.Size(100, 30)
        Me.Command2.Text = "&Close"
        Me.Command2.Name = "Command2"
        Me.Command2.TabIndex = 11
        '
        'Command3
        '
        Me.Command3.Location = New System.Drawing.Point(118, 446)
        Me.Command3.Size = New System.Drawing.Size(110, 30)
        Me.Command3.Text = "Accept &Print"
        Me.Command3.Name = "Command3"
        Me.Command3.TabIndex = 12
        '
        'Frame4
        '
        Me.Frame4.Location = New System.Drawing.Point(10, 442)
        Me.Frame4.Size = New System.Drawing.Size(772, 40)
        Me.Frame4.Name = "Frame4"
        '
        'Frame6
        '
        Me.Frame6.Location = New System.Drawing.Point(10, 632)
        Me.Frame6.Size = New System.Drawing.Size(580, 138)
        Me.Frame6.Text = "INV.    NO.        DATE            AMOUNT      P.  ADJ.           REST          AMOUNT"
        Me.Frame6.Name = "Frame6"
        '
        'LabelAdj1
        '
        Me.LabelAdj1.Location = New System.Drawing.Point(108, 414)
        Me.LabelAdj1.Size = New System.Drawing.Size(200, 20)
        Me.LabelAdj1.Text = ""
        Me.LabelAdj1.Name = "LabelAdj1"
        '
        'LabelAdj
        '
        Me.LabelAdj.Location = New System.Drawing.Point(414, 414)
        Me.LabelAdj.Size = New System.Drawing.Size(200, 20)
        Me.LabelAdj.Text = ""
        Me.LabelAdj.Name = "LabelAdj"
        '
        'Text58
        '
        Me.Text58.Location = New System.Drawing.Point(14, 96)
        Me.Text58.Size = New System.Drawing.Size(48, 22)
        Me.Text58.Name = "Text58"
        Me.Text58.TabIndex = 13
        '
        'Text7
        '
        Me.Text7.Location = New System.Drawing.Point(94, 329)
        Me.Text7.Size = New System.Drawing.Size(50, 22)
        Me.Text7.Name = "Text7"
        Me.Text7.TabIndex = 14
        '
        'Text5
        '
        Me.Text5.Location = New System.Drawing.Point(476, 96)
        Me.Text5.Size = New System.Drawing.Size(100, 22)
        Me.Text5.Name = "Text5"
        Me.Text5.TabIndex = 15
        '
        'Text4
        '
        Me.Text4.Location = New System.Drawing.Point(372, 96)
        Me.Text4.Size = New System.Drawing.Size(100, 22)
        Me.Text4.Name = "Text4"
        Me.Text4.TabIndex = 16
        '
        'Text3
        '
        Me.Text3.Location = New System.Drawing.Point(66, 96)
        Me.Text3.Size = New System.Drawing.Size(275, 22)
        Me.Text3.Name = "Text3"
        Me.Text3.TabIndex = 17
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(336, 446)
        Me.Button1.Size = New System.Drawing.Size(100, 30)
        Me.Button1.Text = "&Reject"
        Me.Button1.Name = "Button1"
        Me.Button1.TabIndex = 18
        '
        'Text6
        '
        Me.Text6.Location = New System.Drawing.Point(222, 329)
        Me.Text6.Size = New System.Drawing.Size(100, 22)
        Me.Text6.Name = "Text6"
        Me.Text6.TabIndex = 19
        '
        'Text8
        '
        Me.Text8.Location = New System.Drawing.Point(392, 329)
        Me.Text8.Size = New System.Drawing.Size(100, 22)
        Me.Text8.Name = "Text8"
        Me.Text8.TabIndex = 20
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(636, 99)
        Me.Label23.Size = New System.Drawing.Size(140, 20)
        Me.Label23.Name = "Label23"
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(636, 78)
        Me.Label24.Size = New System.Drawing.Size(80, 16)
        Me.Label24.Text = "Current Bal."
        Me.Label24.Name = "Label24"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(66, 78)
        Me.Label6.Size = New System.Drawing.Size(200, 16)
        Me.Label6.Text = "Account"
        Me.Label6.Name = "Label6"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(14, 78)
        Me.Label5.Size = New System.Drawing.Size(50, 16)
        Me.Label5.Text = "Dr/Cr"
        Me.Label5.Name = "Label5"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(437, 15)
        Me.Label4.Size = New System.Drawing.Size(40, 20)
        Me.Label4.Text = "Mode"
        Me.Label4.Name = "Label4"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(312, 15)
        Me.Label3.Size = New System.Drawing.Size(35, 20)
        Me.Label3.Text = "Date"
        Me.Label3.Name = "Label3"
        '
        'Frame3
        '
        Me.Frame3.Location = New System.Drawing.Point(10, 318)
        Me.Frame3.Size = New System.Drawing.Size(772, 120)
        Me.Frame3.Text = ""
        Me.Frame3.Name = "Frame3"
        '
        'Text60
        '
        Me.Text60.Location = New System.Drawing.Point(479, 12)
        Me.Text60.Size = New System.Drawing.Size(90, 22)
        Me.Text60.Name = "Text60"
        Me.Text60.TabIndex = 21
        '
        'Text14
        '
        Me.Text14.Location = New System.Drawing.Point(701, 40)
        Me.Text14.Size = New System.Drawing.Size(78, 22)
        Me.Text14.Name = "Text14"
        Me.Text14.TabIndex = 22
        '
        'Text13
        '
        Me.Text13.Location = New System.Drawing.Point(528, 40)
        Me.Text13.Size = New System.Drawing.Size(110, 22)
        Me.Text13.Name = "Text13"
        Me.Text13.TabIndex = 23
        '
        'Text11
        '
        Me.Text11.Location = New System.Drawing.Point(69, 40)
        Me.Text11.Size = New System.Drawing.Size(90, 22)
        Me.Text11.Name = "Text11"
        Me.Text11.TabIndex = 24
        '
        'Text12
        '
        Me.Text12.Location = New System.Drawing.Point(227, 40)
        Me.Text12.Size = New System.Drawing.Size(80, 22)
        Me.Text12.Name = "Text12"
        Me.Text12.TabIndex = 25
        '
        'Text202
        '
        Me.Text202.Location = New System.Drawing.Point(380, 40)
        Me.Text202.Size = New System.Drawing.Size(80, 22)
        Me.Text202.Name = "Text202"
        Me.Text202.TabIndex = 26
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(644, 43)
        Me.Label18.Size = New System.Drawing.Size(55, 20)
        Me.Label18.Text = "MOP Pay"
        Me.Label18.Name = "Label18"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(313, 43)
        Me.Label14.Size = New System.Drawing.Size(65, 20)
        Me.Label14.Text = "Clear Date"
        Me.Label14.Name = "Label14"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(466, 43)
        Me.Label15.Size = New System.Drawing.Size(60, 20)
        Me.Label15.Text = "MOP Bank"
        Me.Label15.Name = "Label15"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(165, 43)
        Me.Label13.Size = New System.Drawing.Size(60, 20)
        Me.Label13.Text = "MOP Date"
        Me.Label13.Name = "Label13"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(14, 43)
        Me.Label12.Size = New System.Drawing.Size(55, 20)
        Me.Label12.Text = "MOP No."
        Me.Label12.Name = "Label12"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(330, 332)
        Me.Label11.Size = New System.Drawing.Size(60, 20)
        Me.Label11.Text = "Total Cr"
        Me.Label11.Name = "Label11"
        '
        'Frame1
        '
        Me.Frame1.Location = New System.Drawing.Point(10, 70)
        Me.Frame1.Size = New System.Drawing.Size(772, 58)
        Me.Frame1.Text = ""
        Me.Frame1.Name = "Frame1"
        '
        'Sk_AdjustGrid
        '
        Me.Sk_AdjustGrid.Name = "Sk_AdjustGrid"
        Me.Sk_AdjustGrid.TabIndex = 27
        '
        'Text48
        '
        Me.Text48.Location = New System.Drawing.Point(345, 82)
        Me.Text48.Size = New System.Drawing.Size(84, 22)
        Me.Text48.Name = "Text48"
        Me.Text48.TabIndex = 28
        '
        'Text47
        '
        Me.Text47.Location = New System.Drawing.Point(448, 18)
        Me.Text47.Size = New System.Drawing.Size(84, 22)
        Me.Text47.Name = "Text47"
        Me.Text47.TabIndex = 29
        '
        'Command6
        '
        Me.Command6.Location = New System.Drawing.Point(536, 17)
        Me.Command6.Size = New System.Drawing.Size(38, 25)
        Me.Command6.Text = "&OK"
        Me.Command6.Name = "Command6"
        Me.Command6.TabIndex = 30
        '
        'List20
        '
        Me.List20.Location = New System.Drawing.Point(448, 46)
        Me.List20.Size = New System.Drawing.Size(84, 32)
        Me.List20.Name = "List20"
        Me.List20.TabIndex = 31
        '
        'Text46
        '
        Me.Text46.Location = New System.Drawing.Point(355, 18)
        Me.Text46.Size = New System.Drawing.Size(84, 22)
        Me.Text46.Name = "Text46"
        Me.Text46.TabIndex = 32
        '
        'Text34
        '
        Me.Text34.Location = New System.Drawing.Point(271, 18)
        Me.Text34.Size = New System.Drawing.Size(75, 22)
        Me.Text34.Name = "Text34"
        Me.Text34.TabIndex = 33
        '
        'Text27
        '
        Me.Text27.Location = New System.Drawing.Point(187, 18)
        Me.Text27.Size = New System.Drawing.Size(75, 22)
        Me.Text27.Name = "Text27"
        Me.Text27.TabIndex = 34
        '
        'List19
        '
        Me.List19.Location = New System.Drawing.Point(9, 46)
        Me.List19.Size = New System.Drawing.Size(75, 32)
        Me.List19.Name = "List19"
        Me.List19.TabIndex = 35
        '
        'Combo2
        '
        Me.Combo2.Location = New System.Drawing.Point(9, 18)
        Me.Combo2.Size = New System.Drawing.Size(75, 22)
        Me.Combo2.Name = "Combo2"
        Me.Combo2.TabIndex = 36
        '
        'Combo5
        '
        Me.Combo5.Location = New System.Drawing.Point(93, 82)
        Me.Combo5.Size = New System.Drawing.Size(112, 22)
        Me.Combo5.Name = "Combo5"
        Me.Combo5.TabIndex = 37
        '
        'Text9
        '
        Me.Text9.Location = New System.Drawing.Point(84, 18)
        Me.Text9.Size = New System.Drawing.Size(103, 22)
        Me.Text9.Name = "Text9"
        Me.Text9.TabIndex = 38
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(112, 55)
        Me.Label19.Size = New System.Drawing.Size(262, 19)
        Me.Label19.Text = "OutStanding Invoice Adjustment"
        Me.Label19.Name = "Label19"
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(224, 85)
        Me.Label31.Size = New System.Drawing.Size(118, 19)
        Me.Label31.Text = "Adjusted Amount"
        Me.Label31.Name = "Label31"
        '
        'Frame2
        '
        Me.Frame2.Location = New System.Drawing.Point(10, 488)
        Me.Frame2.Size = New System.Drawing.Size(580, 138)
        Me.Frame2.Text = "INV.    NO.        DATE            AMOUNT      P.  ADJ.           REST          AMOUNT"
        Me.Frame2.Name = "Frame2"
        '
        'Text22
        '
        Me.Text22.Location = New System.Drawing.Point(224, 82)
        Me.Text22.Size = New System.Drawing.Size(110, 22)
        Me.Text22.Name = "Text22"
        Me.Text22.TabIndex = 39
        '
        'Combo7
        '
        Me.Combo7.Location = New System.Drawing.Point(93, 82)
        Me.Combo7.Size = New System.Drawing.Size(112, 22)
        Me.Combo7.Name = "Combo7"
        Me.Combo7.TabIndex = 40
        '
        'Combo6
        '
        Me.Combo6.Location = New System.Drawing.Point(9, 18)
        Me.Combo6.Size = New System.Drawing.Size(75, 22)
        Me.Combo6.Name = "Combo6"
        Me.Combo6.TabIndex = 41
        '
        'List2
        '
        Me.List2.Location = New System.Drawing.Point(9, 46)
        Me.List2.Size = New System.Drawing.Size(75, 32)
        Me.List2.Name = "List2"
        Me.List2.TabIndex = 42
        '
        'Text20
        '
        Me.Text20.Location = New System.Drawing.Point(187, 18)
        Me.Text20.Size = New System.Drawing.Size(75, 22)
        Me.Text20.Name = "Text20"
        Me.Text20.TabIndex = 43
        '
        'Text19
        '
        Me.Text19.Location = New System.Drawing.Point(271, 18)
        Me.Text19.Size = New System.Drawing.Size(75, 22)
        Me.Text19.Name = "Text19"
        Me.Text19.TabIndex = 44
        '
        'Text18
        '
        Me.Text18.Location = New System.Drawing.Point(355, 18)
        Me.Text18.Size = New System.Drawing.Size(84, 22)
        Me.Text18.Name = "Text18"
        Me.Text18.TabIndex = 45
        '
        'List1
        '
        Me.List1.Location = New System.Drawing.Point(448, 46)
        Me.List1.Size = New System.Drawing.Size(84, 32)
        Me.List1.Name = "List1"
        Me.List1.TabIndex = 46
        '
        'Command5
        '
        Me.Command5.Location = New System.Drawing.Point(536, 17)
        Me.Command5.Size = New System.Drawing.Size(38, 25)
        Me.Command5.Text = "&OK"
        Me.Command5.Name = "Command5"
        Me.Command5.TabIndex = 47
        '
        'Command4
        '
        Me.Command4.Location = New System.Drawing.Point(580, 95)
        Me.Command4.Size = New System.Drawing.Size(50, 25)
        Me.Command4.Text = "&OK"
        Me.Command4.Name = "Command4"
        Me.Command4.TabIndex = 48
        '
        'txtPcode
        '
        Me.txtPcode.Location = New System.Drawing.Point(720, 76)
        Me.txtPcode.Size = New System.Drawing.Size(56, 20)
        Me.txtPcode.Name = "txtPcode"
        Me.txtPcode.TabIndex = 49
        '
        'Command8
        '
        Me.Command8.Location = New System.Drawing.Point(296, 384)
        Me.Command8.Size = New System.Drawing.Size(23, 25)
        Me.Command8.Text = "2"
        Me.Command8.Font = New System.Drawing.Font("Webdings", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command8.Name = "Command8"
        Me.Command8.TabIndex = 50
        '
        'Text56
        '
        Me.Text56.Location = New System.Drawing.Point(324, 385)
        Me.Text56.Size = New System.Drawing.Size(40, 22)
        Me.Text56.Name = "Text56"
        Me.Text56.TabIndex = 51
        '
        'Text23
        '
        Me.Text23.Location = New System.Drawing.Point(94, 385)
        Me.Text23.Size = New System.Drawing.Size(200, 22)
        Me.Text23.Name = "Text23"
        Me.Text23.TabIndex = 52
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(14, 360)
        Me.Label16.Size = New System.Drawing.Size(78, 20)
        Me.Label16.Text = "Narration"
        Me.Label16.Name = "Label16"
        '
        'Frame7
        '
        Me.Frame7.Location = New System.Drawing.Point(560, 442)
        Me.Frame7.Size = New System.Drawing.Size(60, 38)
        Me.Frame7.Text = ""
        Me.Frame7.Name = "Frame7"
        '
        'Check1
        '
        Me.Check1.Location = New System.Drawing.Point(580, 456)
        Me.Check1.Size = New System.Drawing.Size(20, 20)
        Me.Check1.Text = ""
        Me.Check1.Name = "Check1"
        Me.Check1.TabIndex = 53
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(14, 332)
        Me.Label9.Size = New System.Drawing.Size(78, 20)
        Me.Label9.Text = "No. Of Items"
        Me.Label9.Name = "Label9"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(172, 15)
        Me.Label2.Size = New System.Drawing.Size(68, 20)
        Me.Label2.Text = "Journal No."
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(14, 15)
        Me.Label1.Size = New System.Drawing.Size(68, 20)
        Me.Label1.Text = "Journal No."
        Me.Label1.Name = "Label1"
        '
        'Command7
        '
        Me.Command7.Location = New System.Drawing.Point(232, 446)
        Me.Command7.Size = New System.Drawing.Size(100, 30)
        Me.Command7.Text = "&Delete"
        Me.Command7.Name = "Command7"
        Me.Command7.TabIndex = 54
        '
        'Command9
        '
        Me.Command9.Location = New System.Drawing.Point(343, 95)
        Me.Command9.Size = New System.Drawing.Size(23, 25)
        Me.Command9.Text = "2"
        Me.Command9.Font = New System.Drawing.Font("Webdings", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command9.Name = "Command9"
        Me.Command9.TabIndex = 55
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(372, 78)
        Me.Label7.Size = New System.Drawing.Size(100, 16)
        Me.Label7.Text = "Dr Amount"
        Me.Label7.Name = "Label7"
        '
        'Text16
        '
        Me.Text16.Location = New System.Drawing.Point(345, 82)
        Me.Text16.Size = New System.Drawing.Size(84, 22)
        Me.Text16.Name = "Text16"
        Me.Text16.TabIndex = 56
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(160, 332)
        Me.Label10.Size = New System.Drawing.Size(60, 20)
        Me.Label10.Text = "Total Dr"
        Me.Label10.Name = "Label10"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(476, 78)
        Me.Label8.Size = New System.Drawing.Size(100, 16)
        Me.Label8.Text = "Cr Amount"
        Me.Label8.Name = "Label8"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(14, 388)
        Me.Label17.Size = New System.Drawing.Size(78, 20)
        Me.Label17.Text = "Sales Person"
        Me.Label17.Name = "Label17"
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(10, 134)
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(772, 180)
        '
        'Sk_AdjustGrid
        '
        Me.Sk_AdjustGrid.Location = New System.Drawing.Point(10, 134)
        Me.Sk_AdjustGrid.Size = New System.Drawing.Size(772, 180)
        '
        'Form888
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 778)
        Me.Controls.Add(Me.Sk_AdjustGrid)
        Me.Controls.Add(Me.MSHFlexGrid1)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label10)
        Me.Frame6.Controls.Add(Me.Text16)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Command9)
        Me.Controls.Add(Me.Command7)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Check1)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Text23)
        Me.Controls.Add(Me.Text56)
        Me.Controls.Add(Me.Command8)
        Me.Controls.Add(Me.txtPcode)
        Me.Controls.Add(Me.Command4)
        Me.Frame6.Controls.Add(Me.Command5)
        Me.Frame6.Controls.Add(Me.List1)
        Me.Frame6.Controls.Add(Me.Text18)
        Me.Frame6.Controls.Add(Me.Text19)
        Me.Frame6.Controls.Add(Me.Text20)
        Me.Frame6.Controls.Add(Me.List2)
        Me.Frame6.Controls.Add(Me.Combo6)
        Me.Frame6.Controls.Add(Me.Combo7)
        Me.Frame6.Controls.Add(Me.Text22)
        Me.Frame2.Controls.Add(Me.Label31)
        Me.Frame2.Controls.Add(Me.Label19)
        Me.Frame2.Controls.Add(Me.Text9)
        Me.Frame2.Controls.Add(Me.Combo5)
        Me.Frame2.Controls.Add(Me.Combo2)
        Me.Frame2.Controls.Add(Me.List19)
        Me.Frame2.Controls.Add(Me.Text27)
        Me.Frame2.Controls.Add(Me.Text34)
        Me.Frame2.Controls.Add(Me.Text46)
        Me.Frame2.Controls.Add(Me.List20)
        Me.Frame2.Controls.Add(Me.Command6)
        Me.Frame2.Controls.Add(Me.Text47)
        Me.Frame2.Controls.Add(Me.Text48)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Text202)
        Me.Controls.Add(Me.Text12)
        Me.Controls.Add(Me.Text11)
        Me.Controls.Add(Me.Text13)
        Me.Controls.Add(Me.Text14)
        Me.Controls.Add(Me.Text60)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Text8)
        Me.Controls.Add(Me.Text6)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Text3)
        Me.Controls.Add(Me.Text4)
        Me.Controls.Add(Me.Text5)
        Me.Controls.Add(Me.Text7)
        Me.Controls.Add(Me.Text58)
        Me.Controls.Add(Me.LabelAdj)
        Me.Controls.Add(Me.LabelAdj1)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Command10)
        Me.Controls.Add(Me.Command11)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.Text10)
        Me.Controls.Add(Me.Text2)
        Me.Controls.Add(Me.Text78)
        Me.lblJournalSno.Location = New System.Drawing.Point(664, 12)
        Me.lblJournalSno.Size = New System.Drawing.Size(60, 22)
        Me.lblJournalSno.Name = "lblJournalSno"
        Me.lblJournalSno.ReadOnly = True
        Me.lblJournalSno.TabStop = False
        Me.Controls.Add(Me.lblJournalSno)
        Me.Controls.Add(Me.Text15)
        Me.Controls.Add(Me.Frame7)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame6)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.Frame5)
        Me.Frame6.Controls.Add(Me.Text21)
        Me.Frame6.Controls.Add(Me.Text17)
        Me.AutoScroll = True
        Me.Name = "Form888"
        Me.Text = "Journal"
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Sk_AdjustGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
