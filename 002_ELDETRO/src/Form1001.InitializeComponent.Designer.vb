Partial Class Form1001

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MSHFLEXBATCH = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.lblgrdSearch = New System.Windows.Forms.Label()
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.MSHFlexList = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Command9 = New System.Windows.Forms.Button()
        Me.MSHPrevOrd = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.MaskEdBox4 = New System.Windows.Forms.MaskedTextBox()
        Me.MaskEdBox5 = New System.Windows.Forms.MaskedTextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me._lblPrdNameaa_3 = New System.Windows.Forms.Label()
        Me._lblPrdName_2 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.framePrvOrd = New System.Windows.Forms.Panel()
        Me.asGridQtyF2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.lblLogo = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.Shape2 = New System.Windows.Forms.Label()
        Me.asFrameF2 = New System.Windows.Forms.Panel()
        Me.chkFltr = New System.Windows.Forms.CheckBox()
        Me.chkTmp = New System.Windows.Forms.CheckBox()
        Me.Check8 = New System.Windows.Forms.CheckBox()
        Me.Text21 = New System.Windows.Forms.TextBox()
        Me.Adodc1 = New MSAdodcLib.Adodc()
        Me.Option3 = New System.Windows.Forms.RadioButton()
        Me.Option2 = New System.Windows.Forms.RadioButton()
        Me.Option1 = New System.Windows.Forms.RadioButton()
        Me.PCommand5 = New System.Windows.Forms.Button()
        Me.MaskEdBox2 = New System.Windows.Forms.MaskedTextBox()
        Me.MaskEdBox3 = New System.Windows.Forms.MaskedTextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.PFrame5 = New System.Windows.Forms.GroupBox()
        Me.Text17 = New System.Windows.Forms.TextBox()
        Me.Text16 = New System.Windows.Forms.TextBox()
        Me.MaskEdBox1 = New System.Windows.Forms.MaskedTextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Frame7 = New System.Windows.Forms.GroupBox()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Frame5 = New System.Windows.Forms.Panel()
        Me.Text14 = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.cmdAddlInfo = New System.Windows.Forms.Button()
        Me.txtParty = New System.Windows.Forms.TextBox()
        Me.txtPartyNo = New System.Windows.Forms.TextBox()
        Me.Command7 = New System.Windows.Forms.Button()
        Me.Combo5 = New System.Windows.Forms.ComboBox()
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.Combo3 = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Text2 = New System.Windows.Forms.MaskedTextBox()
        Me.Combo1 = New System.Windows.Forms.ComboBox()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.txtDisc = New System.Windows.Forms.TextBox()
        Me.txtRounded = New System.Windows.Forms.TextBox()
        Me.txtpdisc = New System.Windows.Forms.TextBox()
        Me.txtPTax = New System.Windows.Forms.TextBox()
        Me.txtDiscAmt = New System.Windows.Forms.TextBox()
        Me.txtTaxAmt = New System.Windows.Forms.TextBox()
        Me.txtNetAmt = New System.Windows.Forms.TextBox()
        Me.txtNetRate = New System.Windows.Forms.TextBox()
        Me.CmbTax = New System.Windows.Forms.ComboBox()
        Me.frameBatch = New System.Windows.Forms.Panel()
        Me.txtBatchno = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Frame6 = New System.Windows.Forms.GroupBox()
        Me.Command6 = New System.Windows.Forms.Button()
        Me.chkF9 = New System.Windows.Forms.CheckBox()
        Me.txtCind = New System.Windows.Forms.TextBox()
        Me.txtPrdName = New System.Windows.Forms.TextBox()
        Me.txtpno = New System.Windows.Forms.TextBox()
        Me.Text20 = New System.Windows.Forms.TextBox()
        Me.Text19 = New System.Windows.Forms.TextBox()
        Me.Text18 = New System.Windows.Forms.TextBox()
        Me.Text15 = New System.Windows.Forms.TextBox()
        Me.Text12 = New System.Windows.Forms.TextBox()
        Me.Text11 = New System.Windows.Forms.TextBox()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me.Text9 = New System.Windows.Forms.TextBox()
        Me.Text8 = New System.Windows.Forms.TextBox()
        Me.Text7 = New System.Windows.Forms.TextBox()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Text6 = New System.Windows.Forms.TextBox()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.Combo44 = New System.Windows.Forms.ComboBox()
        Me.Text3 = New System.Windows.Forms.RichTextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.lblBatch = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.lblPrdName = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lblPrdNameaa = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Reject = New System.Windows.Forms.Button()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.chkOpenFromSale = New System.Windows.Forms.CheckBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.TxtMrp = New System.Windows.Forms.TextBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.txtProdPos = New System.Windows.Forms.TextBox()
        Me.lblUnitNo = New System.Windows.Forms.Label()
        Me.PmsUCMultiUnit1 = New pmsUCMultiUnit()
        Me.txtStripBoxLocation = New System.Windows.Forms.TextBox()
        Me.txtMUnitShow = New System.Windows.Forms.TextBox()
        CType(Me.MSHFLEXBATCH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHPrevOrd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.asGridQtyF2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MSHFLEXBATCH
        '
        Me.MSHFLEXBATCH.Name = "MSHFLEXBATCH"
        Me.MSHFLEXBATCH.TabIndex = 0
        '
        'lblgrdSearch
        '
        Me.lblgrdSearch.Location = New System.Drawing.Point(414, 1042)
        Me.lblgrdSearch.Size = New System.Drawing.Size(120, 18)
        Me.lblgrdSearch.Name = "lblgrdSearch"
        Me.lblgrdSearch.Text = ""
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.TabIndex = 1
        Me.MSHFlexGrid1.Cols = 4
        '
        'MSHFlexList
        '
        Me.MSHFlexList.Name = "MSHFlexList"
        Me.MSHFlexList.TabIndex = 2
        '
        'Command9
        '
        Me.Command9.Location = New System.Drawing.Point(398, 452)
        Me.Command9.Size = New System.Drawing.Size(70, 24)
        Me.Command9.Name = "Command9"
        Me.Command9.TabIndex = 3
        Me.Command9.Text = "Show"
        '
        'MSHPrevOrd
        '
        Me.MSHPrevOrd.Name = "MSHPrevOrd"
        Me.MSHPrevOrd.TabIndex = 4
        '
        'MaskEdBox4
        '
        Me.MaskEdBox4.Location = New System.Drawing.Point(220, 454)
        Me.MaskEdBox4.Size = New System.Drawing.Size(85, 20)
        Me.MaskEdBox4.Name = "MaskEdBox4"
        Me.MaskEdBox4.TabIndex = 5
        '
        'MaskEdBox5
        '
        Me.MaskEdBox5.Location = New System.Drawing.Point(309, 454)
        Me.MaskEdBox5.Size = New System.Drawing.Size(85, 20)
        Me.MaskEdBox5.Name = "MaskEdBox5"
        Me.MaskEdBox5.TabIndex = 6
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(10, 1108)
        Me.Label40.Size = New System.Drawing.Size(56, 16)
        Me.Label40.Name = "Label40"
        Me.Label40.Text = ""
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(70, 1108)
        Me.Label38.Size = New System.Drawing.Size(56, 16)
        Me.Label38.Name = "Label38"
        Me.Label38.Text = ""
        '
        '_lblPrdNameaa_3
        '
        Me._lblPrdNameaa_3.Location = New System.Drawing.Point(474, 456)
        Me._lblPrdNameaa_3.Size = New System.Drawing.Size(60, 18)
        Me._lblPrdNameaa_3.Name = "_lblPrdNameaa_3"
        Me._lblPrdNameaa_3.Text = "Excel"
        '
        '_lblPrdName_2
        '
        Me._lblPrdName_2.Location = New System.Drawing.Point(540, 456)
        Me._lblPrdName_2.Size = New System.Drawing.Size(60, 18)
        Me._lblPrdName_2.Name = "_lblPrdName_2"
        Me._lblPrdName_2.Text = "Close"
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(12, 456)
        Me.Label39.Size = New System.Drawing.Size(200, 18)
        Me.Label39.Name = "Label39"
        Me.Label39.Text = ""
        '
        'framePrvOrd
        '
        Me.framePrvOrd.Location = New System.Drawing.Point(6, 450)
        Me.framePrvOrd.Size = New System.Drawing.Size(984, 200)
        Me.framePrvOrd.Name = "framePrvOrd"
        '
        'asGridQtyF2
        '
        Me.asGridQtyF2.Name = "asGridQtyF2"
        Me.asGridQtyF2.TabIndex = 7
        '
        'lblLogo
        '
        Me.lblLogo.Location = New System.Drawing.Point(130, 1108)
        Me.lblLogo.Size = New System.Drawing.Size(56, 16)
        Me.lblLogo.Name = "lblLogo"
        Me.lblLogo.Text = ""
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(190, 1108)
        Me.Label45.Size = New System.Drawing.Size(56, 16)
        Me.Label45.Name = "Label45"
        Me.Label45.Text = ""
        '
        'lblTitle
        '
        Me.lblTitle.Location = New System.Drawing.Point(250, 1108)
        Me.lblTitle.Size = New System.Drawing.Size(56, 16)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Text = ""
        '
        'Shape2
        '
        Me.Shape2.Location = New System.Drawing.Point(310, 1108)
        Me.Shape2.Size = New System.Drawing.Size(56, 16)
        Me.Shape2.Name = "Shape2"
        Me.Shape2.Text = ""
        '
        'asFrameF2
        '
        Me.asFrameF2.Location = New System.Drawing.Point(6, 876)
        Me.asFrameF2.Size = New System.Drawing.Size(490, 160)
        Me.asFrameF2.Name = "asFrameF2"
        '
        'chkFltr
        '
        Me.chkFltr.Location = New System.Drawing.Point(216, 1042)
        Me.chkFltr.Size = New System.Drawing.Size(20, 20)
        Me.chkFltr.Name = "chkFltr"
        Me.chkFltr.TabIndex = 8
        Me.chkFltr.Text = ""
        '
        'chkTmp
        '
        Me.chkTmp.Location = New System.Drawing.Point(240, 1042)
        Me.chkTmp.Size = New System.Drawing.Size(20, 20)
        Me.chkTmp.Name = "chkTmp"
        Me.chkTmp.TabIndex = 9
        Me.chkTmp.Text = ""
        '
        'Check8
        '
        Me.Check8.Location = New System.Drawing.Point(264, 1042)
        Me.Check8.Size = New System.Drawing.Size(20, 20)
        Me.Check8.Name = "Check8"
        Me.Check8.TabIndex = 10
        Me.Check8.Text = ""
        '
        'Text21
        '
        Me.Text21.Location = New System.Drawing.Point(84, 10)
        Me.Text21.Size = New System.Drawing.Size(40, 20)
        Me.Text21.Name = "Text21"
        Me.Text21.TabIndex = 11
        '
        'Option3
        '
        Me.Option3.Location = New System.Drawing.Point(176, 42)
        Me.Option3.Size = New System.Drawing.Size(80, 20)
        Me.Option3.Name = "Option3"
        Me.Option3.TabIndex = 12
        Me.Option3.Text = "By Max"
        '
        'Option2
        '
        Me.Option2.Location = New System.Drawing.Point(94, 42)
        Me.Option2.Size = New System.Drawing.Size(80, 20)
        Me.Option2.Name = "Option2"
        Me.Option2.TabIndex = 13
        Me.Option2.Text = "By Sale"
        '
        'Option1
        '
        Me.Option1.Location = New System.Drawing.Point(12, 42)
        Me.Option1.Size = New System.Drawing.Size(80, 20)
        Me.Option1.Name = "Option1"
        Me.Option1.TabIndex = 14
        Me.Option1.Text = "By Force"
        '
        'PCommand5
        '
        Me.PCommand5.Location = New System.Drawing.Point(640, 39)
        Me.PCommand5.Size = New System.Drawing.Size(90, 25)
        Me.PCommand5.Name = "PCommand5"
        Me.PCommand5.TabIndex = 15
        Me.PCommand5.Text = "Generate"
        '
        'MaskEdBox2
        '
        Me.MaskEdBox2.Location = New System.Drawing.Point(262, 42)
        Me.MaskEdBox2.Size = New System.Drawing.Size(85, 20)
        Me.MaskEdBox2.Name = "MaskEdBox2"
        Me.MaskEdBox2.TabIndex = 16
        '
        'MaskEdBox3
        '
        Me.MaskEdBox3.Location = New System.Drawing.Point(351, 42)
        Me.MaskEdBox3.Size = New System.Drawing.Size(85, 20)
        Me.MaskEdBox3.Name = "MaskEdBox3"
        Me.MaskEdBox3.TabIndex = 17
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(370, 1108)
        Me.Label34.Size = New System.Drawing.Size(56, 16)
        Me.Label34.Name = "Label34"
        Me.Label34.Text = ""
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(430, 1108)
        Me.Label33.Size = New System.Drawing.Size(56, 16)
        Me.Label33.Name = "Label33"
        Me.Label33.Text = ""
        '
        'PFrame5
        '
        Me.PFrame5.Location = New System.Drawing.Point(6, 34)
        Me.PFrame5.Size = New System.Drawing.Size(984, 32)
        Me.PFrame5.Name = "PFrame5"
        Me.PFrame5.Text = ""
        '
        'Text17
        '
        Me.Text17.Location = New System.Drawing.Point(583, 42)
        Me.Text17.Size = New System.Drawing.Size(50, 20)
        Me.Text17.Name = "Text17"
        Me.Text17.TabIndex = 18
        '
        'Text16
        '
        Me.Text16.Location = New System.Drawing.Point(529, 42)
        Me.Text16.Size = New System.Drawing.Size(50, 20)
        Me.Text16.Name = "Text16"
        Me.Text16.TabIndex = 19
        '
        'MaskEdBox1
        '
        Me.MaskEdBox1.Location = New System.Drawing.Point(440, 42)
        Me.MaskEdBox1.Size = New System.Drawing.Size(85, 20)
        Me.MaskEdBox1.Name = "MaskEdBox1"
        Me.MaskEdBox1.TabIndex = 20
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(490, 1108)
        Me.Label26.Size = New System.Drawing.Size(56, 16)
        Me.Label26.Name = "Label26"
        Me.Label26.Text = ""
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(550, 1108)
        Me.Label25.Size = New System.Drawing.Size(56, 16)
        Me.Label25.Name = "Label25"
        Me.Label25.Text = ""
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(610, 1108)
        Me.Label4.Size = New System.Drawing.Size(56, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = ""
        '
        'Frame7
        '
        Me.Frame7.Location = New System.Drawing.Point(670, 1108)
        Me.Frame7.Size = New System.Drawing.Size(56, 16)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Text = ""
        '
        'Command5
        '
        Me.Command5.Location = New System.Drawing.Point(228, 410)
        Me.Command5.Size = New System.Drawing.Size(90, 28)
        Me.Command5.Name = "Command5"
        Me.Command5.TabIndex = 21
        Me.Command5.Text = "&Delete"
        '
        'Command4
        '
        Me.Command4.Location = New System.Drawing.Point(322, 410)
        Me.Command4.Size = New System.Drawing.Size(90, 28)
        Me.Command4.Name = "Command4"
        Me.Command4.TabIndex = 22
        Me.Command4.Text = "&Close"
        '
        'Command3
        '
        Me.Command3.Location = New System.Drawing.Point(104, 410)
        Me.Command3.Size = New System.Drawing.Size(120, 28)
        Me.Command3.Name = "Command3"
        Me.Command3.TabIndex = 23
        Me.Command3.Text = "Accept &Print"
        '
        'Command2
        '
        Me.Command2.Location = New System.Drawing.Point(10, 410)
        Me.Command2.Size = New System.Drawing.Size(90, 28)
        Me.Command2.Name = "Command2"
        Me.Command2.TabIndex = 24
        Me.Command2.Text = "&Accept"
        '
        'Frame5
        '
        Me.Frame5.Location = New System.Drawing.Point(730, 1108)
        Me.Frame5.Size = New System.Drawing.Size(56, 16)
        Me.Frame5.Name = "Frame5"
        '
        'Text14
        '
        Me.Text14.Location = New System.Drawing.Point(346, 382)
        Me.Text14.Size = New System.Drawing.Size(300, 20)
        Me.Text14.Name = "Text14"
        Me.Text14.TabIndex = 25
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(790, 1108)
        Me.Label18.Size = New System.Drawing.Size(56, 16)
        Me.Label18.Name = "Label18"
        Me.Label18.Text = ""
        '
        'Frame4
        '
        Me.Frame4.Location = New System.Drawing.Point(850, 1108)
        Me.Frame4.Size = New System.Drawing.Size(56, 16)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Text = ""
        '
        'cmdAddlInfo
        '
        Me.cmdAddlInfo.Location = New System.Drawing.Point(890, 39)
        Me.cmdAddlInfo.Size = New System.Drawing.Size(94, 25)
        Me.cmdAddlInfo.Name = "cmdAddlInfo"
        Me.cmdAddlInfo.TabIndex = 26
        Me.cmdAddlInfo.Text = "Addl Info"
        '
        'txtParty
        '
        Me.txtParty.Location = New System.Drawing.Point(222, 10)
        Me.txtParty.Size = New System.Drawing.Size(230, 20)
        Me.txtParty.Name = "txtParty"
        Me.txtParty.TabIndex = 27
        '
        'txtPartyNo
        '
        Me.txtPartyNo.Location = New System.Drawing.Point(456, 10)
        Me.txtPartyNo.Size = New System.Drawing.Size(50, 20)
        Me.txtPartyNo.Name = "txtPartyNo"
        Me.txtPartyNo.TabIndex = 28
        '
        'Command7
        '
        Me.Command7.Location = New System.Drawing.Point(510, 8)
        Me.Command7.Size = New System.Drawing.Size(100, 24)
        Me.Command7.Name = "Command7"
        Me.Command7.TabIndex = 29
        Me.Command7.Text = "Party Master"
        '
        'Combo5
        '
        Me.Combo5.Location = New System.Drawing.Point(856, 10)
        Me.Combo5.Size = New System.Drawing.Size(134, 21)
        Me.Combo5.Name = "Combo5"
        Me.Combo5.TabIndex = 30
        '
        'Text13
        '
        Me.Text13.Location = New System.Drawing.Point(346, 360)
        Me.Text13.Size = New System.Drawing.Size(300, 20)
        Me.Text13.Name = "Text13"
        Me.Text13.TabIndex = 31
        '
        'Combo3
        '
        Me.Combo3.Location = New System.Drawing.Point(618, 10)
        Me.Combo3.Size = New System.Drawing.Size(120, 21)
        Me.Combo3.Name = "Combo3"
        Me.Combo3.TabIndex = 32
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(910, 1108)
        Me.Label24.Size = New System.Drawing.Size(56, 16)
        Me.Label24.Name = "Label24"
        Me.Label24.Text = ""
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(10, 1128)
        Me.Label17.Size = New System.Drawing.Size(56, 16)
        Me.Label17.Name = "Label17"
        Me.Label17.Text = ""
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(70, 1128)
        Me.Label5.Size = New System.Drawing.Size(56, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(130, 1128)
        Me.Label3.Size = New System.Drawing.Size(56, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = ""
        '
        'Frame2
        '
        Me.Frame2.Location = New System.Drawing.Point(190, 1128)
        Me.Frame2.Size = New System.Drawing.Size(56, 16)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Text = ""
        '
        'Text2
        '
        Me.Text2.Location = New System.Drawing.Point(128, 10)
        Me.Text2.Size = New System.Drawing.Size(85, 20)
        Me.Text2.Name = "Text2"
        Me.Text2.TabIndex = 33
        '
        'Combo1
        '
        Me.Combo1.Location = New System.Drawing.Point(742, 10)
        Me.Combo1.Size = New System.Drawing.Size(110, 21)
        Me.Combo1.Name = "Combo1"
        Me.Combo1.TabIndex = 34
        '
        'Text1
        '
        Me.Text1.Location = New System.Drawing.Point(10, 10)
        Me.Text1.Size = New System.Drawing.Size(70, 20)
        Me.Text1.Name = "Text1"
        Me.Text1.TabIndex = 35
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(250, 1128)
        Me.Label2.Size = New System.Drawing.Size(56, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(310, 1128)
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = ""
        '
        'Frame1
        '
        Me.Frame1.Location = New System.Drawing.Point(370, 1128)
        Me.Frame1.Size = New System.Drawing.Size(56, 16)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Text = ""
        '
        'txtDisc
        '
        Me.txtDisc.Location = New System.Drawing.Point(796, 76)
        Me.txtDisc.Size = New System.Drawing.Size(45, 20)
        Me.txtDisc.Name = "txtDisc"
        Me.txtDisc.TabIndex = 36
        '
        'txtRounded
        '
        Me.txtRounded.Location = New System.Drawing.Point(380, 334)
        Me.txtRounded.Size = New System.Drawing.Size(70, 20)
        Me.txtRounded.Name = "txtRounded"
        Me.txtRounded.TabIndex = 37
        '
        'txtpdisc
        '
        Me.txtpdisc.Location = New System.Drawing.Point(232, 334)
        Me.txtpdisc.Size = New System.Drawing.Size(70, 20)
        Me.txtpdisc.Name = "txtpdisc"
        Me.txtpdisc.TabIndex = 38
        '
        'txtPTax
        '
        Me.txtPTax.Location = New System.Drawing.Point(306, 334)
        Me.txtPTax.Size = New System.Drawing.Size(70, 20)
        Me.txtPTax.Name = "txtPTax"
        Me.txtPTax.TabIndex = 39
        '
        'txtDiscAmt
        '
        Me.txtDiscAmt.Location = New System.Drawing.Point(67, 102)
        Me.txtDiscAmt.Size = New System.Drawing.Size(54, 20)
        Me.txtDiscAmt.Name = "txtDiscAmt"
        Me.txtDiscAmt.TabIndex = 40
        '
        'txtTaxAmt
        '
        Me.txtTaxAmt.Location = New System.Drawing.Point(10, 102)
        Me.txtTaxAmt.Size = New System.Drawing.Size(54, 20)
        Me.txtTaxAmt.Name = "txtTaxAmt"
        Me.txtTaxAmt.TabIndex = 41
        '
        'txtNetAmt
        '
        Me.txtNetAmt.Location = New System.Drawing.Point(124, 102)
        Me.txtNetAmt.Size = New System.Drawing.Size(54, 20)
        Me.txtNetAmt.Name = "txtNetAmt"
        Me.txtNetAmt.TabIndex = 42
        '
        'txtNetRate
        '
        Me.txtNetRate.Location = New System.Drawing.Point(181, 102)
        Me.txtNetRate.Size = New System.Drawing.Size(54, 20)
        Me.txtNetRate.Name = "txtNetRate"
        Me.txtNetRate.TabIndex = 43
        '
        'CmbTax
        '
        Me.CmbTax.Location = New System.Drawing.Point(738, 76)
        Me.CmbTax.Size = New System.Drawing.Size(55, 21)
        Me.CmbTax.Name = "CmbTax"
        Me.CmbTax.TabIndex = 44
        '
        'frameBatch
        '
        Me.frameBatch.Location = New System.Drawing.Point(500, 876)
        Me.frameBatch.Size = New System.Drawing.Size(490, 160)
        Me.frameBatch.Name = "frameBatch"
        '
        'txtBatchno
        '
        Me.txtBatchno.Location = New System.Drawing.Point(380, 76)
        Me.txtBatchno.Size = New System.Drawing.Size(70, 20)
        Me.txtBatchno.Name = "txtBatchno"
        Me.txtBatchno.TabIndex = 45
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(860, 678)
        Me.Label31.Size = New System.Drawing.Size(100, 18)
        Me.Label31.Name = "Label31"
        Me.Label31.Text = ""
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(754, 678)
        Me.Label30.Size = New System.Drawing.Size(100, 18)
        Me.Label30.Name = "Label30"
        Me.Label30.Text = ""
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(648, 678)
        Me.Label29.Size = New System.Drawing.Size(100, 18)
        Me.Label29.Name = "Label29"
        Me.Label29.Text = ""
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(542, 678)
        Me.Label28.Size = New System.Drawing.Size(100, 18)
        Me.Label28.Name = "Label28"
        Me.Label28.Text = ""
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(436, 678)
        Me.Label27.Size = New System.Drawing.Size(100, 18)
        Me.Label27.Name = "Label27"
        Me.Label27.Text = ""
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(330, 678)
        Me.Label23.Size = New System.Drawing.Size(100, 18)
        Me.Label23.Name = "Label23"
        Me.Label23.Text = ""
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(224, 678)
        Me.Label22.Size = New System.Drawing.Size(100, 18)
        Me.Label22.Name = "Label22"
        Me.Label22.Text = ""
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(118, 678)
        Me.Label21.Size = New System.Drawing.Size(100, 18)
        Me.Label21.Name = "Label21"
        Me.Label21.Text = ""
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(12, 678)
        Me.Label20.Size = New System.Drawing.Size(100, 18)
        Me.Label20.Name = "Label20"
        Me.Label20.Text = ""
        '
        'Frame6
        '
        Me.Frame6.Location = New System.Drawing.Point(6, 660)
        Me.Frame6.Size = New System.Drawing.Size(984, 52)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Text = ""
        '
        'Command6
        '
        Me.Command6.Location = New System.Drawing.Point(276, 74)
        Me.Command6.Size = New System.Drawing.Size(100, 24)
        Me.Command6.Name = "Command6"
        Me.Command6.TabIndex = 46
        Me.Command6.Text = "Product Master"
        '
        'chkF9
        '
        Me.chkF9.Location = New System.Drawing.Point(312, 1042)
        Me.chkF9.Size = New System.Drawing.Size(20, 20)
        Me.chkF9.Name = "chkF9"
        Me.chkF9.TabIndex = 47
        Me.chkF9.Text = ""
        '
        'txtCind
        '
        Me.txtCind.Location = New System.Drawing.Point(751, 102)
        Me.txtCind.Size = New System.Drawing.Size(54, 20)
        Me.txtCind.Name = "txtCind"
        Me.txtCind.TabIndex = 48
        '
        'txtPrdName
        '
        Me.txtPrdName.Location = New System.Drawing.Point(10, 76)
        Me.txtPrdName.Size = New System.Drawing.Size(220, 20)
        Me.txtPrdName.Name = "txtPrdName"
        Me.txtPrdName.TabIndex = 49
        '
        'txtpno
        '
        Me.txtpno.Location = New System.Drawing.Point(232, 76)
        Me.txtpno.Size = New System.Drawing.Size(40, 20)
        Me.txtpno.Name = "txtpno"
        Me.txtpno.TabIndex = 50
        '
        'Text20
        '
        Me.Text20.Location = New System.Drawing.Point(523, 102)
        Me.Text20.Size = New System.Drawing.Size(54, 20)
        Me.Text20.Name = "Text20"
        Me.Text20.TabIndex = 51
        '
        'Text19
        '
        Me.Text19.Location = New System.Drawing.Point(917, 76)
        Me.Text19.Size = New System.Drawing.Size(75, 20)
        Me.Text19.Name = "Text19"
        Me.Text19.TabIndex = 52
        '
        'Text18
        '
        Me.Text18.Location = New System.Drawing.Point(580, 102)
        Me.Text18.Size = New System.Drawing.Size(54, 20)
        Me.Text18.Name = "Text18"
        Me.Text18.TabIndex = 53
        '
        'Text15
        '
        Me.Text15.Location = New System.Drawing.Point(453, 76)
        Me.Text15.Size = New System.Drawing.Size(60, 20)
        Me.Text15.Name = "Text15"
        Me.Text15.TabIndex = 54
        '
        'Text12
        '
        Me.Text12.Location = New System.Drawing.Point(454, 334)
        Me.Text12.Size = New System.Drawing.Size(70, 20)
        Me.Text12.Name = "Text12"
        Me.Text12.TabIndex = 55
        '
        'Text11
        '
        Me.Text11.Location = New System.Drawing.Point(158, 334)
        Me.Text11.Size = New System.Drawing.Size(70, 20)
        Me.Text11.Name = "Text11"
        Me.Text11.TabIndex = 56
        '
        'Text10
        '
        Me.Text10.Location = New System.Drawing.Point(84, 334)
        Me.Text10.Size = New System.Drawing.Size(70, 20)
        Me.Text10.Name = "Text10"
        Me.Text10.TabIndex = 57
        '
        'Text9
        '
        Me.Text9.Location = New System.Drawing.Point(637, 102)
        Me.Text9.Size = New System.Drawing.Size(54, 20)
        Me.Text9.Name = "Text9"
        Me.Text9.TabIndex = 58
        '
        'Text8
        '
        Me.Text8.Location = New System.Drawing.Point(10, 334)
        Me.Text8.Size = New System.Drawing.Size(70, 20)
        Me.Text8.Name = "Text8"
        Me.Text8.TabIndex = 59
        '
        'Text7
        '
        Me.Text7.Location = New System.Drawing.Point(844, 76)
        Me.Text7.Size = New System.Drawing.Size(70, 20)
        Me.Text7.Name = "Text7"
        Me.Text7.TabIndex = 60
        '
        'Command1
        '
        Me.Command1.Location = New System.Drawing.Point(995, 74)
        Me.Command1.Size = New System.Drawing.Size(40, 24)
        Me.Command1.Name = "Command1"
        Me.Command1.TabIndex = 61
        Me.Command1.Text = "&Ok"
        '
        'Text6
        '
        Me.Text6.Location = New System.Drawing.Point(617, 76)
        Me.Text6.Size = New System.Drawing.Size(60, 20)
        Me.Text6.Name = "Text6"
        Me.Text6.TabIndex = 62
        '
        'Text5
        '
        Me.Text5.Location = New System.Drawing.Point(569, 76)
        Me.Text5.Size = New System.Drawing.Size(45, 20)
        Me.Text5.Name = "Text5"
        Me.Text5.TabIndex = 63
        '
        'Text4
        '
        Me.Text4.Location = New System.Drawing.Point(516, 76)
        Me.Text4.Size = New System.Drawing.Size(50, 20)
        Me.Text4.Name = "Text4"
        Me.Text4.TabIndex = 64
        '
        'Combo44
        '
        Me.Combo44.Location = New System.Drawing.Point(694, 102)
        Me.Combo44.Size = New System.Drawing.Size(54, 21)
        Me.Combo44.Name = "Combo44"
        Me.Combo44.TabIndex = 65
        '
        'Text3
        '
        Me.Text3.Location = New System.Drawing.Point(10, 360)
        Me.Text3.Size = New System.Drawing.Size(330, 42)
        Me.Text3.Name = "Text3"
        Me.Text3.TabIndex = 66
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(430, 1128)
        Me.Label50.Size = New System.Drawing.Size(56, 16)
        Me.Label50.Name = "Label50"
        Me.Label50.Text = ""
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(490, 1128)
        Me.Label49.Size = New System.Drawing.Size(56, 16)
        Me.Label49.Name = "Label49"
        Me.Label49.Text = ""
        '
        'Label48
        '
        Me.Label48.Location = New System.Drawing.Point(550, 1128)
        Me.Label48.Size = New System.Drawing.Size(56, 16)
        Me.Label48.Name = "Label48"
        Me.Label48.Text = ""
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(610, 1128)
        Me.Label47.Size = New System.Drawing.Size(56, 16)
        Me.Label47.Name = "Label47"
        Me.Label47.Text = ""
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(670, 1128)
        Me.Label46.Size = New System.Drawing.Size(56, 16)
        Me.Label46.Name = "Label46"
        Me.Label46.Text = ""
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(730, 1128)
        Me.Label43.Size = New System.Drawing.Size(56, 16)
        Me.Label43.Name = "Label43"
        Me.Label43.Text = ""
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(790, 1128)
        Me.Label44.Size = New System.Drawing.Size(56, 16)
        Me.Label44.Name = "Label44"
        Me.Label44.Text = ""
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(850, 1128)
        Me.Label42.Size = New System.Drawing.Size(56, 16)
        Me.Label42.Name = "Label42"
        Me.Label42.Text = ""
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(910, 1128)
        Me.Label41.Size = New System.Drawing.Size(56, 16)
        Me.Label41.Name = "Label41"
        Me.Label41.Text = ""
        '
        'lblBatch
        '
        Me.lblBatch.Location = New System.Drawing.Point(10, 1148)
        Me.lblBatch.Size = New System.Drawing.Size(56, 16)
        Me.lblBatch.Name = "lblBatch"
        Me.lblBatch.Text = ""
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(70, 1148)
        Me.Label37.Size = New System.Drawing.Size(56, 16)
        Me.Label37.Name = "Label37"
        Me.Label37.Text = ""
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(130, 1148)
        Me.Label36.Size = New System.Drawing.Size(56, 16)
        Me.Label36.Name = "Label36"
        Me.Label36.Text = ""
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(190, 1148)
        Me.Label32.Size = New System.Drawing.Size(56, 16)
        Me.Label32.Name = "Label32"
        Me.Label32.Text = ""
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(250, 1148)
        Me.Label6.Size = New System.Drawing.Size(56, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = ""
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(310, 1148)
        Me.Label19.Size = New System.Drawing.Size(56, 16)
        Me.Label19.Name = "Label19"
        Me.Label19.Text = ""
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(370, 1148)
        Me.Label16.Size = New System.Drawing.Size(56, 16)
        Me.Label16.Name = "Label16"
        Me.Label16.Text = ""
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(430, 1148)
        Me.Label15.Size = New System.Drawing.Size(56, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Text = ""
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(490, 1148)
        Me.Label14.Size = New System.Drawing.Size(56, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Text = ""
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(528, 336)
        Me.Label13.Size = New System.Drawing.Size(60, 18)
        Me.Label13.Name = "Label13"
        Me.Label13.Text = ""
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(550, 1148)
        Me.Label12.Size = New System.Drawing.Size(56, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Text = ""
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(610, 1148)
        Me.Label11.Size = New System.Drawing.Size(56, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = ""
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(670, 1148)
        Me.Label10.Size = New System.Drawing.Size(56, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = ""
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(730, 1148)
        Me.Label9.Size = New System.Drawing.Size(56, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = ""
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(790, 1148)
        Me.Label8.Size = New System.Drawing.Size(56, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = ""
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(850, 1148)
        Me.Label7.Size = New System.Drawing.Size(56, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = ""
        '
        'Frame3
        '
        Me.Frame3.Location = New System.Drawing.Point(910, 1148)
        Me.Frame3.Size = New System.Drawing.Size(56, 16)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Text = ""
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(868, 336)
        Me.Label35.Size = New System.Drawing.Size(90, 18)
        Me.Label35.Name = "Label35"
        Me.Label35.Text = ""
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(288, 1042)
        Me.CheckBox1.Size = New System.Drawing.Size(20, 20)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.TabIndex = 67
        Me.CheckBox1.Text = ""
        '
        'Reject
        '
        Me.Reject.Location = New System.Drawing.Point(416, 410)
        Me.Reject.Size = New System.Drawing.Size(90, 28)
        Me.Reject.Name = "Reject"
        Me.Reject.TabIndex = 68
        Me.Reject.Text = "&Reject"
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(592, 336)
        Me.Label51.Size = New System.Drawing.Size(70, 18)
        Me.Label51.Name = "Label51"
        Me.Label51.Text = "Company"
        '
        'Label52
        '
        Me.Label52.Location = New System.Drawing.Point(664, 336)
        Me.Label52.Size = New System.Drawing.Size(200, 18)
        Me.Label52.Name = "Label52"
        Me.Label52.Text = ""
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(295, 102)
        Me.TextBox2.Size = New System.Drawing.Size(54, 20)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.TabIndex = 69
        '
        'Label54
        '
        Me.Label54.Location = New System.Drawing.Point(10, 1168)
        Me.Label54.Size = New System.Drawing.Size(56, 16)
        Me.Label54.Name = "Label54"
        Me.Label54.Text = ""
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(238, 102)
        Me.TextBox1.Size = New System.Drawing.Size(54, 20)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.TabIndex = 70
        '
        'Label53
        '
        Me.Label53.Location = New System.Drawing.Point(70, 1168)
        Me.Label53.Size = New System.Drawing.Size(56, 16)
        Me.Label53.Name = "Label53"
        Me.Label53.Text = ""
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(352, 102)
        Me.TextBox3.Size = New System.Drawing.Size(54, 20)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.TabIndex = 71
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(409, 102)
        Me.TextBox4.Size = New System.Drawing.Size(54, 20)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.TabIndex = 72
        '
        'chkOpenFromSale
        '
        Me.chkOpenFromSale.Location = New System.Drawing.Point(336, 1042)
        Me.chkOpenFromSale.Size = New System.Drawing.Size(20, 20)
        Me.chkOpenFromSale.Name = "chkOpenFromSale"
        Me.chkOpenFromSale.TabIndex = 73
        Me.chkOpenFromSale.Text = ""
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(466, 102)
        Me.TextBox5.Size = New System.Drawing.Size(54, 20)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.TabIndex = 74
        '
        'Label63
        '
        Me.Label63.Location = New System.Drawing.Point(130, 1168)
        Me.Label63.Size = New System.Drawing.Size(56, 16)
        Me.Label63.Name = "Label63"
        Me.Label63.Text = ""
        '
        'Label62
        '
        Me.Label62.Location = New System.Drawing.Point(190, 1168)
        Me.Label62.Size = New System.Drawing.Size(56, 16)
        Me.Label62.Name = "Label62"
        Me.Label62.Text = ""
        '
        'Label61
        '
        Me.Label61.Location = New System.Drawing.Point(250, 1168)
        Me.Label61.Size = New System.Drawing.Size(56, 16)
        Me.Label61.Name = "Label61"
        Me.Label61.Text = ""
        '
        'Label60
        '
        Me.Label60.Location = New System.Drawing.Point(310, 1168)
        Me.Label60.Size = New System.Drawing.Size(56, 16)
        Me.Label60.Name = "Label60"
        Me.Label60.Text = ""
        '
        'Label59
        '
        Me.Label59.Location = New System.Drawing.Point(370, 1168)
        Me.Label59.Size = New System.Drawing.Size(56, 16)
        Me.Label59.Name = "Label59"
        Me.Label59.Text = ""
        '
        'Label58
        '
        Me.Label58.Location = New System.Drawing.Point(430, 1168)
        Me.Label58.Size = New System.Drawing.Size(56, 16)
        Me.Label58.Name = "Label58"
        Me.Label58.Text = ""
        '
        'Label57
        '
        Me.Label57.Location = New System.Drawing.Point(490, 1168)
        Me.Label57.Size = New System.Drawing.Size(56, 16)
        Me.Label57.Name = "Label57"
        Me.Label57.Text = ""
        '
        'Label56
        '
        Me.Label56.Location = New System.Drawing.Point(550, 1168)
        Me.Label56.Size = New System.Drawing.Size(56, 16)
        Me.Label56.Name = "Label56"
        Me.Label56.Text = ""
        '
        'Label55
        '
        Me.Label55.Location = New System.Drawing.Point(610, 1168)
        Me.Label55.Size = New System.Drawing.Size(56, 16)
        Me.Label55.Name = "Label55"
        Me.Label55.Text = ""
        '
        'Label64
        '
        Me.Label64.Location = New System.Drawing.Point(670, 1168)
        Me.Label64.Size = New System.Drawing.Size(56, 16)
        Me.Label64.Name = "Label64"
        Me.Label64.Text = ""
        '
        'TxtMrp
        '
        Me.TxtMrp.Location = New System.Drawing.Point(680, 76)
        Me.TxtMrp.Size = New System.Drawing.Size(55, 20)
        Me.TxtMrp.Name = "TxtMrp"
        Me.TxtMrp.TabIndex = 75
        '
        'Label65
        '
        Me.Label65.Location = New System.Drawing.Point(730, 1168)
        Me.Label65.Size = New System.Drawing.Size(56, 16)
        Me.Label65.Name = "Label65"
        Me.Label65.Text = ""
        '
        'txtProdPos
        '
        Me.txtProdPos.Location = New System.Drawing.Point(808, 102)
        Me.txtProdPos.Size = New System.Drawing.Size(54, 20)
        Me.txtProdPos.Name = "txtProdPos"
        Me.txtProdPos.TabIndex = 76
        '
        'lblUnitNo
        '
        Me.lblUnitNo.Location = New System.Drawing.Point(360, 1042)
        Me.lblUnitNo.Size = New System.Drawing.Size(50, 18)
        Me.lblUnitNo.Name = "lblUnitNo"
        Me.lblUnitNo.Text = "0"
        '
        'PmsUCMultiUnit1
        '
        Me.PmsUCMultiUnit1.Location = New System.Drawing.Point(10, 1042)
        Me.PmsUCMultiUnit1.Size = New System.Drawing.Size(200, 60)
        Me.PmsUCMultiUnit1.Name = "PmsUCMultiUnit1"
        Me.PmsUCMultiUnit1.TabIndex = 77
        '
        'txtStripBoxLocation
        '
        Me.txtStripBoxLocation.Location = New System.Drawing.Point(922, 102)
        Me.txtStripBoxLocation.Size = New System.Drawing.Size(54, 20)
        Me.txtStripBoxLocation.Name = "txtStripBoxLocation"
        Me.txtStripBoxLocation.TabIndex = 78
        '
        'txtMUnitShow
        '
        Me.txtMUnitShow.Location = New System.Drawing.Point(865, 102)
        Me.txtMUnitShow.Size = New System.Drawing.Size(54, 20)
        Me.txtMUnitShow.Name = "txtMUnitShow"
        Me.txtMUnitShow.TabIndex = 79
        '
        'MSHFLEXBATCH
        '
        Me.MSHFLEXBATCH.Location = New System.Drawing.Point(506, 882)
        Me.MSHFLEXBATCH.Size = New System.Drawing.Size(478, 148)
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(10, 720)
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(980, 150)
        '
        'MSHFlexList
        '
        Me.MSHFlexList.Location = New System.Drawing.Point(10, 128)
        Me.MSHFlexList.Size = New System.Drawing.Size(980, 200)
        '
        'MSHPrevOrd
        '
        Me.MSHPrevOrd.Location = New System.Drawing.Point(12, 480)
        Me.MSHPrevOrd.Size = New System.Drawing.Size(970, 160)
        '
        'asGridQtyF2
        '
        Me.asGridQtyF2.Location = New System.Drawing.Point(12, 882)
        Me.asGridQtyF2.Size = New System.Drawing.Size(478, 148)
        Me.lblPrdName.SetIndex(Me._lblPrdName_2, CType(2, Short))
        Me.lblPrdNameaa.SetIndex(Me._lblPrdNameaa_3, CType(3, Short))
        '
        'Form1001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 450)
        Me.Controls.Add(Me.asGridQtyF2)
        Me.Controls.Add(Me.MSHPrevOrd)
        Me.Controls.Add(Me.MSHFlexList)
        Me.Controls.Add(Me.MSHFlexGrid1)
        Me.Controls.Add(Me.MSHFLEXBATCH)
        Me.Controls.Add(Me.txtMUnitShow)
        Me.Controls.Add(Me.txtStripBoxLocation)
        Me.Controls.Add(Me.PmsUCMultiUnit1)
        Me.Controls.Add(Me.lblUnitNo)
        Me.Controls.Add(Me.txtProdPos)
        Me.Controls.Add(Me.Label65)
        Me.Controls.Add(Me.TxtMrp)
        Me.Controls.Add(Me.Label64)
        Me.Controls.Add(Me.Label55)
        Me.Controls.Add(Me.Label56)
        Me.Controls.Add(Me.Label57)
        Me.Controls.Add(Me.Label58)
        Me.Controls.Add(Me.Label59)
        Me.Controls.Add(Me.Label60)
        Me.Controls.Add(Me.Label61)
        Me.Controls.Add(Me.Label62)
        Me.Controls.Add(Me.Label63)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.chkOpenFromSale)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.Label53)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label54)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Label52)
        Me.Controls.Add(Me.Label51)
        Me.Controls.Add(Me.Reject)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.lblBatch)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.Label44)
        Me.Controls.Add(Me.Label43)
        Me.Controls.Add(Me.Label46)
        Me.Controls.Add(Me.Label47)
        Me.Controls.Add(Me.Label48)
        Me.Controls.Add(Me.Label49)
        Me.Controls.Add(Me.Label50)
        Me.Controls.Add(Me.Text3)
        Me.Controls.Add(Me.Combo44)
        Me.Controls.Add(Me.Text4)
        Me.Controls.Add(Me.Text5)
        Me.Controls.Add(Me.Text6)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Text7)
        Me.Controls.Add(Me.Text8)
        Me.Controls.Add(Me.Text9)
        Me.Controls.Add(Me.Text10)
        Me.Controls.Add(Me.Text11)
        Me.Controls.Add(Me.Text12)
        Me.Controls.Add(Me.Text15)
        Me.Controls.Add(Me.Text18)
        Me.Controls.Add(Me.Text19)
        Me.Controls.Add(Me.Text20)
        Me.Controls.Add(Me.txtpno)
        Me.Controls.Add(Me.txtPrdName)
        Me.Controls.Add(Me.txtCind)
        Me.Controls.Add(Me.chkF9)
        Me.Controls.Add(Me.Command6)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.txtBatchno)
        Me.Controls.Add(Me.CmbTax)
        Me.Controls.Add(Me.txtNetRate)
        Me.Controls.Add(Me.txtNetAmt)
        Me.Controls.Add(Me.txtTaxAmt)
        Me.Controls.Add(Me.txtDiscAmt)
        Me.Controls.Add(Me.txtPTax)
        Me.Controls.Add(Me.txtpdisc)
        Me.Controls.Add(Me.txtRounded)
        Me.Controls.Add(Me.txtDisc)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.Combo1)
        Me.Controls.Add(Me.Text2)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Combo3)
        Me.Controls.Add(Me.Text13)
        Me.Controls.Add(Me.Combo5)
        Me.Controls.Add(Me.Command7)
        Me.Controls.Add(Me.txtPartyNo)
        Me.Controls.Add(Me.txtParty)
        Me.Controls.Add(Me.cmdAddlInfo)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Text14)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.Command4)
        Me.Controls.Add(Me.Command5)
        Me.Controls.Add(Me.Frame7)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.MaskEdBox1)
        Me.Controls.Add(Me.Text16)
        Me.Controls.Add(Me.Text17)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.MaskEdBox3)
        Me.Controls.Add(Me.MaskEdBox2)
        Me.Controls.Add(Me.PCommand5)
        Me.Controls.Add(Me.Option1)
        Me.Controls.Add(Me.Option2)
        Me.Controls.Add(Me.Option3)
        Me.Controls.Add(Me.Text21)
        Me.Controls.Add(Me.Check8)
        Me.Controls.Add(Me.chkTmp)
        Me.Controls.Add(Me.chkFltr)
        Me.Controls.Add(Me.Shape2)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.Label45)
        Me.Controls.Add(Me.lblLogo)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me._lblPrdName_2)
        Me.Controls.Add(Me._lblPrdNameaa_3)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.MaskEdBox5)
        Me.Controls.Add(Me.MaskEdBox4)
        Me.Controls.Add(Me.Command9)
        Me.Controls.Add(Me.lblgrdSearch)
        Me.Controls.Add(Me.PFrame5)
        Me.Controls.Add(Me.framePrvOrd)
        Me.Controls.Add(Me.Frame6)
        Me.Controls.Add(Me.asFrameF2)
        Me.Controls.Add(Me.frameBatch)
        Me.AutoScroll = True
        Me.Name = "Form1001"
        Me.Text = "Purchase Order"
        CType(Me.MSHFLEXBATCH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHPrevOrd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.asGridQtyF2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
