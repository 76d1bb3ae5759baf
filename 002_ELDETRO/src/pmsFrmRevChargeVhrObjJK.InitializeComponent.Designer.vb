Partial Class pmsFrmRevChargeVhrObjJK
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.rcmapplicable = New System.Windows.Forms.CheckBox()
        Me.lbvoucheramt = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.lbonamt = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtdramt = New System.Windows.Forms.TextBox()
        Me.Txtonamount = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.lbqproddisc = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.lbqltotAmt = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.lbqroundedoff = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Text2 = New System.Windows.Forms.MaskedTextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.lbqgpamt = New System.Windows.Forms.Label()
        Me.TxtVchno = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Shape2 = New System.Windows.Forms.Label()
        Me.Frame16 = New System.Windows.Forms.Panel()
        Me.txtDiscAmt = New System.Windows.Forms.TextBox()
        Me.txtdiscount = New System.Windows.Forms.TextBox()
        Me.Command6 = New System.Windows.Forms.Button()
        Me.txtIndex = New System.Windows.Forms.TextBox()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.txtAmount = New System.Windows.Forms.TextBox()
        Me.txttaxamt = New System.Windows.Forms.TextBox()
        Me.txttaxplan = New System.Windows.Forms.TextBox()
        Me.txtqty = New System.Windows.Forms.TextBox()
        Me.txtRate = New System.Windows.Forms.TextBox()
        Me.txthsnNo = New System.Windows.Forms.TextBox()
        Me.txtProductCode = New System.Windows.Forms.TextBox()
        Me.txtProductName = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.txtMover = New System.Windows.Forms.TextBox()
        Me.RkFlexGrid = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.lblstatusWithoutsave = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lblFocusObjIndex = New System.Windows.Forms.Label()
        Me.lblproddisc = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblGross = New System.Windows.Forms.Label()
        Me.lbltaxamt = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbltotAmt = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lbldiscounton = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lbldiscpercent = New System.Windows.Forms.Label()
        Me.lblcashdiscamt = New System.Windows.Forms.Label()
        Me.lblcashdiscounton = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblexcisecs = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblfrieght = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblotherAdj = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblroundedoff = New System.Windows.Forms.Label()
        Me.Line4 = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Lblstatus = New System.Windows.Forms.Label()
        Me.lblCallerForm = New System.Windows.Forms.Label()
        Me.txtprodcat = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        CType(Me.RkFlexGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtDiscAmt
        '
        Me.txtDiscAmt.Location = New System.Drawing.Point(6, 14)
        Me.txtDiscAmt.Name = "txtDiscAmt"
        Me.txtDiscAmt.Size = New System.Drawing.Size(100, 20)
        Me.txtDiscAmt.TabIndex = 0
        '
        'txtdiscount
        '
        Me.txtdiscount.Location = New System.Drawing.Point(112, 14)
        Me.txtdiscount.Name = "txtdiscount"
        Me.txtdiscount.Size = New System.Drawing.Size(100, 20)
        Me.txtdiscount.TabIndex = 1
        '
        'Command6
        '
        Me.Command6.Location = New System.Drawing.Point(218, 14)
        Me.Command6.Name = "Command6"
        Me.Command6.Size = New System.Drawing.Size(90, 20)
        Me.Command6.TabIndex = 2
        Me.Command6.Text = "&Product"
        '
        'txtIndex
        '
        Me.txtIndex.Location = New System.Drawing.Point(314, 14)
        Me.txtIndex.Name = "txtIndex"
        Me.txtIndex.Size = New System.Drawing.Size(100, 20)
        Me.txtIndex.TabIndex = 3
        '
        'Text1
        '
        Me.Text1.Location = New System.Drawing.Point(420, 14)
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(100, 20)
        Me.Text1.TabIndex = 4
        '
        'Command2
        '
        Me.Command2.Location = New System.Drawing.Point(526, 14)
        Me.Command2.Name = "Command2"
        Me.Command2.Size = New System.Drawing.Size(90, 20)
        Me.Command2.TabIndex = 5
        Me.Command2.Text = "&Add"
        '
        'txtAmount
        '
        Me.txtAmount.Location = New System.Drawing.Point(622, 14)
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(100, 20)
        Me.txtAmount.TabIndex = 6
        '
        'txttaxamt
        '
        Me.txttaxamt.Location = New System.Drawing.Point(728, 14)
        Me.txttaxamt.Name = "txttaxamt"
        Me.txttaxamt.Size = New System.Drawing.Size(100, 20)
        Me.txttaxamt.TabIndex = 7
        '
        'txttaxplan
        '
        Me.txttaxplan.Location = New System.Drawing.Point(6, 40)
        Me.txttaxplan.Name = "txttaxplan"
        Me.txttaxplan.Size = New System.Drawing.Size(100, 20)
        Me.txttaxplan.TabIndex = 8
        '
        'txtqty
        '
        Me.txtqty.Location = New System.Drawing.Point(112, 40)
        Me.txtqty.Name = "txtqty"
        Me.txtqty.Size = New System.Drawing.Size(100, 20)
        Me.txtqty.TabIndex = 9
        '
        'txtRate
        '
        Me.txtRate.Location = New System.Drawing.Point(218, 40)
        Me.txtRate.Name = "txtRate"
        Me.txtRate.Size = New System.Drawing.Size(100, 20)
        Me.txtRate.TabIndex = 10
        '
        'txthsnNo
        '
        Me.txthsnNo.Location = New System.Drawing.Point(324, 40)
        Me.txthsnNo.Name = "txthsnNo"
        Me.txthsnNo.Size = New System.Drawing.Size(100, 20)
        Me.txthsnNo.TabIndex = 11
        '
        'txtProductCode
        '
        Me.txtProductCode.Location = New System.Drawing.Point(430, 40)
        Me.txtProductCode.Name = "txtProductCode"
        Me.txtProductCode.Size = New System.Drawing.Size(100, 20)
        Me.txtProductCode.TabIndex = 12
        '
        'txtProductName
        '
        Me.txtProductName.Location = New System.Drawing.Point(536, 40)
        Me.txtProductName.Name = "txtProductName"
        Me.txtProductName.Size = New System.Drawing.Size(100, 20)
        Me.txtProductName.TabIndex = 13
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(642, 40)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(80, 20)
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(728, 40)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(80, 20)
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(814, 40)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(80, 20)
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(6, 66)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(80, 20)
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(92, 66)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(80, 20)
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(178, 66)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(80, 20)
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(264, 66)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(80, 20)
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(350, 66)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(80, 20)
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(436, 66)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 20)
        Me.Frame3.Controls.Add(Me.txtDiscAmt)
        Me.Frame3.Controls.Add(Me.txtdiscount)
        Me.Frame3.Controls.Add(Me.Command6)
        Me.Frame3.Controls.Add(Me.txtIndex)
        Me.Frame3.Controls.Add(Me.Text1)
        Me.Frame3.Controls.Add(Me.Command2)
        Me.Frame3.Controls.Add(Me.txtAmount)
        Me.Frame3.Controls.Add(Me.txttaxamt)
        Me.Frame3.Controls.Add(Me.txttaxplan)
        Me.Frame3.Controls.Add(Me.txtqty)
        Me.Frame3.Controls.Add(Me.txtRate)
        Me.Frame3.Controls.Add(Me.txthsnNo)
        Me.Frame3.Controls.Add(Me.txtProductCode)
        Me.Frame3.Controls.Add(Me.txtProductName)
        Me.Frame3.Controls.Add(Me.Label21)
        Me.Frame3.Controls.Add(Me.Label20)
        Me.Frame3.Controls.Add(Me.Label18)
        Me.Frame3.Controls.Add(Me.Label17)
        Me.Frame3.Controls.Add(Me.Label16)
        Me.Frame3.Controls.Add(Me.Label15)
        Me.Frame3.Controls.Add(Me.Label14)
        Me.Frame3.Controls.Add(Me.Label12)
        Me.Frame3.Controls.Add(Me.Label6)
        '
        'Frame3
        '
        Me.Frame3.Location = New System.Drawing.Point(4, 4)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Size = New System.Drawing.Size(900, 110)
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(6, 14)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(80, 20)
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(92, 14)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(80, 20)
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(6, 40)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(80, 20)
        '
        'Shape2
        '
        Me.Shape2.Location = New System.Drawing.Point(92, 40)
        Me.Shape2.Name = "Shape2"
        Me.Shape2.Size = New System.Drawing.Size(80, 20)
        Me.Frame16.Controls.Add(Me.Label24)
        Me.Frame16.Controls.Add(Me.Label23)
        Me.Frame16.Controls.Add(Me.Label22)
        Me.Frame16.Controls.Add(Me.Shape2)
        '
        'Frame16
        '
        Me.Frame16.Location = New System.Drawing.Point(908, 4)
        Me.Frame16.Name = "Frame16"
        Me.Frame16.Size = New System.Drawing.Size(190, 110)
        '
        'txtMover
        '
        Me.txtMover.Location = New System.Drawing.Point(6, 14)
        Me.txtMover.Name = "txtMover"
        Me.txtMover.Size = New System.Drawing.Size(100, 20)
        Me.txtMover.TabIndex = 14
        '
        'RkFlexGrid
        '
        Me.RkFlexGrid.Location = New System.Drawing.Point(6, 40)
        Me.RkFlexGrid.Name = "RkFlexGrid"
        Me.RkFlexGrid.Size = New System.Drawing.Size(1082, 170)
        Me.RkFlexGrid.TabIndex = 15
        Me.Frame1.Controls.Add(Me.txtMover)
        Me.Frame1.Controls.Add(Me.RkFlexGrid)
        '
        'Frame1
        '
        Me.Frame1.Location = New System.Drawing.Point(4, 118)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(1094, 230)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(6, 14)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 20)
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(92, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 20)
        '
        'lbldiscounton
        '
        Me.lbldiscounton.Location = New System.Drawing.Point(178, 14)
        Me.lbldiscounton.Name = "lbldiscounton"
        Me.lbldiscounton.Size = New System.Drawing.Size(80, 20)
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(264, 14)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 20)
        '
        'lbldiscpercent
        '
        Me.lbldiscpercent.Location = New System.Drawing.Point(350, 14)
        Me.lbldiscpercent.Name = "lbldiscpercent"
        Me.lbldiscpercent.Size = New System.Drawing.Size(80, 20)
        '
        'lblcashdiscamt
        '
        Me.lblcashdiscamt.Location = New System.Drawing.Point(436, 14)
        Me.lblcashdiscamt.Name = "lblcashdiscamt"
        Me.lblcashdiscamt.Size = New System.Drawing.Size(80, 20)
        '
        'lblcashdiscounton
        '
        Me.lblcashdiscounton.Location = New System.Drawing.Point(522, 14)
        Me.lblcashdiscounton.Name = "lblcashdiscounton"
        Me.lblcashdiscounton.Size = New System.Drawing.Size(80, 20)
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(608, 14)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 20)
        '
        'lblexcisecs
        '
        Me.lblexcisecs.Location = New System.Drawing.Point(6, 40)
        Me.lblexcisecs.Name = "lblexcisecs"
        Me.lblexcisecs.Size = New System.Drawing.Size(80, 20)
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(92, 40)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 20)
        '
        'lblfrieght
        '
        Me.lblfrieght.Location = New System.Drawing.Point(178, 40)
        Me.lblfrieght.Name = "lblfrieght"
        Me.lblfrieght.Size = New System.Drawing.Size(80, 20)
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(264, 40)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(80, 20)
        '
        'lblotherAdj
        '
        Me.lblotherAdj.Location = New System.Drawing.Point(350, 40)
        Me.lblotherAdj.Name = "lblotherAdj"
        Me.lblotherAdj.Size = New System.Drawing.Size(80, 20)
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(436, 40)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 20)
        '
        'lblroundedoff
        '
        Me.lblroundedoff.Location = New System.Drawing.Point(522, 40)
        Me.lblroundedoff.Name = "lblroundedoff"
        Me.lblroundedoff.Size = New System.Drawing.Size(80, 20)
        '
        'Line4
        '
        Me.Line4.Location = New System.Drawing.Point(608, 40)
        Me.Line4.Name = "Line4"
        Me.Line4.Size = New System.Drawing.Size(80, 20)
        Me.Frame2.Controls.Add(Me.Label4)
        Me.Frame2.Controls.Add(Me.Label5)
        Me.Frame2.Controls.Add(Me.lbldiscounton)
        Me.Frame2.Controls.Add(Me.Label7)
        Me.Frame2.Controls.Add(Me.lbldiscpercent)
        Me.Frame2.Controls.Add(Me.lblcashdiscamt)
        Me.Frame2.Controls.Add(Me.lblcashdiscounton)
        Me.Frame2.Controls.Add(Me.Label8)
        Me.Frame2.Controls.Add(Me.lblexcisecs)
        Me.Frame2.Controls.Add(Me.Label9)
        Me.Frame2.Controls.Add(Me.lblfrieght)
        Me.Frame2.Controls.Add(Me.Label10)
        Me.Frame2.Controls.Add(Me.lblotherAdj)
        Me.Frame2.Controls.Add(Me.Label11)
        Me.Frame2.Controls.Add(Me.lblroundedoff)
        Me.Frame2.Controls.Add(Me.Line4)
        '
        'Frame2
        '
        Me.Frame2.Location = New System.Drawing.Point(4, 352)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(700, 150)
        '
        'rcmapplicable
        '
        Me.rcmapplicable.Location = New System.Drawing.Point(6, 14)
        Me.rcmapplicable.Name = "rcmapplicable"
        Me.rcmapplicable.Size = New System.Drawing.Size(110, 20)
        Me.rcmapplicable.TabIndex = 16
        Me.rcmapplicable.Text = "RCM Applicable"
        '
        'lbvoucheramt
        '
        Me.lbvoucheramt.Location = New System.Drawing.Point(122, 14)
        Me.lbvoucheramt.Name = "lbvoucheramt"
        Me.lbvoucheramt.Size = New System.Drawing.Size(80, 20)
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(208, 14)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(80, 20)
        '
        'lbonamt
        '
        Me.lbonamt.Location = New System.Drawing.Point(294, 14)
        Me.lbonamt.Name = "lbonamt"
        Me.lbonamt.Size = New System.Drawing.Size(80, 20)
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(6, 40)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(80, 20)
        '
        'txtdramt
        '
        Me.txtdramt.Location = New System.Drawing.Point(92, 40)
        Me.txtdramt.Name = "txtdramt"
        Me.txtdramt.Size = New System.Drawing.Size(100, 20)
        Me.txtdramt.TabIndex = 17
        '
        'Txtonamount
        '
        Me.Txtonamount.Location = New System.Drawing.Point(198, 40)
        Me.Txtonamount.Name = "Txtonamount"
        Me.Txtonamount.Size = New System.Drawing.Size(100, 20)
        Me.Txtonamount.TabIndex = 18
        Me.GroupBox1.Controls.Add(Me.rcmapplicable)
        Me.GroupBox1.Controls.Add(Me.lbvoucheramt)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Controls.Add(Me.lbonamt)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.txtdramt)
        Me.GroupBox1.Controls.Add(Me.Txtonamount)
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(708, 352)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(390, 150)
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(4, 506)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(90, 20)
        Me.Button1.TabIndex = 19
        Me.Button1.Text = "&Ok"
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(100, 506)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(80, 20)
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(186, 506)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(80, 20)
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(272, 506)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(80, 20)
        '
        'lbqproddisc
        '
        Me.lbqproddisc.Location = New System.Drawing.Point(358, 506)
        Me.lbqproddisc.Name = "lbqproddisc"
        Me.lbqproddisc.Size = New System.Drawing.Size(80, 20)
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(444, 506)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(80, 20)
        '
        'lbqltotAmt
        '
        Me.lbqltotAmt.Location = New System.Drawing.Point(530, 506)
        Me.lbqltotAmt.Name = "lbqltotAmt"
        Me.lbqltotAmt.Size = New System.Drawing.Size(80, 20)
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(616, 506)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(80, 20)
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(702, 506)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(80, 20)
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(788, 506)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(80, 20)
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(874, 506)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(80, 20)
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(960, 506)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(80, 20)
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(4, 532)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(80, 20)
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(90, 532)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(80, 20)
        '
        'Label48
        '
        Me.Label48.Location = New System.Drawing.Point(176, 532)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(80, 20)
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(262, 532)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(80, 20)
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(348, 532)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(80, 20)
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(434, 532)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(80, 20)
        '
        'Label52
        '
        Me.Label52.Location = New System.Drawing.Point(520, 532)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(80, 20)
        '
        'Label53
        '
        Me.Label53.Location = New System.Drawing.Point(606, 532)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(80, 20)
        '
        'Label54
        '
        Me.Label54.Location = New System.Drawing.Point(692, 532)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(80, 20)
        '
        'Label55
        '
        Me.Label55.Location = New System.Drawing.Point(778, 532)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(80, 20)
        '
        'lbqroundedoff
        '
        Me.lbqroundedoff.Location = New System.Drawing.Point(864, 532)
        Me.lbqroundedoff.Name = "lbqroundedoff"
        Me.lbqroundedoff.Size = New System.Drawing.Size(80, 20)
        '
        'Label57
        '
        Me.Label57.Location = New System.Drawing.Point(950, 532)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(80, 20)
        '
        'Text2
        '
        Me.Text2.Location = New System.Drawing.Point(4, 558)
        Me.Text2.Name = "Text2"
        Me.Text2.Size = New System.Drawing.Size(80, 20)
        Me.Text2.TabIndex = 20
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(90, 558)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(80, 20)
        '
        'lbqgpamt
        '
        Me.lbqgpamt.Location = New System.Drawing.Point(176, 558)
        Me.lbqgpamt.Name = "lbqgpamt"
        Me.lbqgpamt.Size = New System.Drawing.Size(80, 20)
        '
        'TxtVchno
        '
        Me.TxtVchno.Location = New System.Drawing.Point(262, 558)
        Me.TxtVchno.Name = "TxtVchno"
        Me.TxtVchno.Size = New System.Drawing.Size(100, 20)
        Me.TxtVchno.TabIndex = 21
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(368, 558)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(80, 20)
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(454, 558)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(80, 20)
        '
        'Command3
        '
        Me.Command3.Location = New System.Drawing.Point(540, 558)
        Me.Command3.Name = "Command3"
        Me.Command3.Size = New System.Drawing.Size(90, 20)
        Me.Command3.TabIndex = 22
        Me.Command3.Text = "&Close"
        '
        'Command1
        '
        Me.Command1.Location = New System.Drawing.Point(636, 558)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(90, 20)
        Me.Command1.TabIndex = 23
        Me.Command1.Text = "&Accept"
        '
        'lblstatusWithoutsave
        '
        Me.lblstatusWithoutsave.Location = New System.Drawing.Point(732, 558)
        Me.lblstatusWithoutsave.Name = "lblstatusWithoutsave"
        Me.lblstatusWithoutsave.Size = New System.Drawing.Size(80, 20)
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(818, 558)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(80, 20)
        '
        'lblFocusObjIndex
        '
        Me.lblFocusObjIndex.Location = New System.Drawing.Point(904, 558)
        Me.lblFocusObjIndex.Name = "lblFocusObjIndex"
        Me.lblFocusObjIndex.Size = New System.Drawing.Size(80, 20)
        '
        'lblproddisc
        '
        Me.lblproddisc.Location = New System.Drawing.Point(990, 558)
        Me.lblproddisc.Name = "lblproddisc"
        Me.lblproddisc.Size = New System.Drawing.Size(80, 20)
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(4, 584)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 20)
        '
        'lblGross
        '
        Me.lblGross.Location = New System.Drawing.Point(90, 584)
        Me.lblGross.Name = "lblGross"
        Me.lblGross.Size = New System.Drawing.Size(80, 20)
        '
        'lbltaxamt
        '
        Me.lbltaxamt.Location = New System.Drawing.Point(176, 584)
        Me.lbltaxamt.Name = "lbltaxamt"
        Me.lbltaxamt.Size = New System.Drawing.Size(80, 20)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(262, 584)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 20)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(348, 584)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 20)
        '
        'lbltotAmt
        '
        Me.lbltotAmt.Location = New System.Drawing.Point(434, 584)
        Me.lbltotAmt.Name = "lbltotAmt"
        Me.lbltotAmt.Size = New System.Drawing.Size(80, 20)
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(520, 584)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(80, 20)
        '
        'Lblstatus
        '
        Me.Lblstatus.Location = New System.Drawing.Point(606, 584)
        Me.Lblstatus.Name = "Lblstatus"
        Me.Lblstatus.Size = New System.Drawing.Size(80, 20)
        '
        'lblCallerForm
        '
        Me.lblCallerForm.Location = New System.Drawing.Point(692, 584)
        Me.lblCallerForm.Name = "lblCallerForm"
        Me.lblCallerForm.Size = New System.Drawing.Size(80, 20)
        '
        'txtprodcat
        '
        Me.txtprodcat.Location = New System.Drawing.Point(778, 584)
        Me.txtprodcat.Name = "txtprodcat"
        Me.txtprodcat.Size = New System.Drawing.Size(100, 20)
        Me.txtprodcat.TabIndex = 24
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(884, 584)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(90, 20)
        Me.Button2.TabIndex = 25
        Me.Button2.Text = "&Cancel"
        '
        'pmsFrmRevChargeVhrObjJK
        '
        Me.ClientSize = New System.Drawing.Size(1104, 640)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame16)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.lbqproddisc)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.lbqltotAmt)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.Label43)
        Me.Controls.Add(Me.Label44)
        Me.Controls.Add(Me.Label45)
        Me.Controls.Add(Me.Label46)
        Me.Controls.Add(Me.Label47)
        Me.Controls.Add(Me.Label48)
        Me.Controls.Add(Me.Label49)
        Me.Controls.Add(Me.Label50)
        Me.Controls.Add(Me.Label51)
        Me.Controls.Add(Me.Label52)
        Me.Controls.Add(Me.Label53)
        Me.Controls.Add(Me.Label54)
        Me.Controls.Add(Me.Label55)
        Me.Controls.Add(Me.lbqroundedoff)
        Me.Controls.Add(Me.Label57)
        Me.Controls.Add(Me.Text2)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.lbqgpamt)
        Me.Controls.Add(Me.TxtVchno)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.lblstatusWithoutsave)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.lblFocusObjIndex)
        Me.Controls.Add(Me.lblproddisc)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblGross)
        Me.Controls.Add(Me.lbltaxamt)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lbltotAmt)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Lblstatus)
        Me.Controls.Add(Me.lblCallerForm)
        Me.Controls.Add(Me.txtprodcat)
        Me.Controls.Add(Me.Button2)
        Me.KeyPreview = True
        Me.Name = "pmsFrmRevChargeVhrObjJK"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Voucher RCM"
        CType(Me.RkFlexGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
