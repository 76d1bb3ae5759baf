Partial Class Form16
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form16))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.General = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.btnTransPort = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Text31 = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Text26 = New System.Windows.Forms.TextBox()
        Me.Txtpancadno = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Txtaadharno = New System.Windows.Forms.TextBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.MaskedDateofBirth = New System.Windows.Forms.MaskedTextBox()
        Me.MaskedImportantDate = New System.Windows.Forms.MaskedTextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.MaskedBBExp = New System.Windows.Forms.MaskedTextBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Text38 = New System.Windows.Forms.TextBox()
        Me.txtfdlabel = New System.Windows.Forms.TextBox()
        Me.MaskEdBox2 = New System.Windows.Forms.MaskedTextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Text36 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Text23 = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.MaskEdBox1 = New System.Windows.Forms.MaskedTextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.txttemp = New System.Windows.Forms.TextBox()
        Me.txtGstintype = New System.Windows.Forms.TextBox()
        Me.btn_biometric = New System.Windows.Forms.Button()
        Me.Frame8 = New System.Windows.Forms.Panel()
        Me.Command17 = New System.Windows.Forms.Button()
        Me.Image3 = New System.Windows.Forms.PictureBox()
        Me.Picture1 = New System.Windows.Forms.Panel()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.Frame5 = New System.Windows.Forms.Panel()
        Me.Command8 = New System.Windows.Forms.Button()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.txtcindexparticular = New System.Windows.Forms.TextBox()
        Me.DgParty = New System.Windows.Forms.DataGridView()
        Me.Type = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.No = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Dgdate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DrAmt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CrAmt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgDueDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Narration = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SalePerson = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Series = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.salespersonno = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TxtSalesPerson = New System.Windows.Forms.TextBox()
        Me.TxtType = New System.Windows.Forms.TextBox()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Text86 = New System.Windows.Forms.TextBox()
        Me.Text44 = New System.Windows.Forms.TextBox()
        Me.Text24 = New System.Windows.Forms.MaskedTextBox()
        Me.Text16 = New System.Windows.Forms.MaskedTextBox()
        Me.Text21 = New System.Windows.Forms.TextBox()
        Me.Text22 = New System.Windows.Forms.TextBox()
        Me.Text20 = New System.Windows.Forms.TextBox()
        Me.Text15 = New System.Windows.Forms.TextBox()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.Txtsaleperno = New System.Windows.Forms.TextBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.txtSezNo = New System.Windows.Forms.TextBox()
        Me.txtSez = New System.Windows.Forms.TextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Text14 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TxtPartyType = New System.Windows.Forms.TextBox()
        Me._Label55_0 = New System.Windows.Forms.Label()
        Me.Lblgstinfo = New System.Windows.Forms.Label()
        Me.ChkUinNo = New System.Windows.Forms.CheckBox()
        Me.txtplacedelivery = New System.Windows.Forms.TextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.txtplaceofsupply = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.txtModoftransport = New System.Windows.Forms.TextBox()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.rbCash = New System.Windows.Forms.RadioButton()
        Me.rbNo = New System.Windows.Forms.RadioButton()
        Me.rbCredit = New System.Windows.Forms.RadioButton()
        Me.Command7 = New System.Windows.Forms.Button()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.TxtBillingOn = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Lblinvoceinfo = New System.Windows.Forms.Label()
        Me.TxtHeadQtr = New System.Windows.Forms.TextBox()
        Me.txtheadqtrNo = New System.Windows.Forms.TextBox()
        Me.LblheadQtr = New System.Windows.Forms.Label()
        Me.TxtMsrInfo = New System.Windows.Forms.TextBox()
        Me.txtmsrno = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Text29 = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Text11 = New System.Windows.Forms.TextBox()
        Me.Text12 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Text8 = New System.Windows.Forms.TextBox()
        Me.Text9 = New System.Windows.Forms.TextBox()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Text7 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtstateno = New System.Windows.Forms.TextBox()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Text6 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LblAddress3 = New System.Windows.Forms.Label()
        Me.LblAddress2 = New System.Windows.Forms.Label()
        Me.Text37 = New System.Windows.Forms.TextBox()
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PnlManagement = New System.Windows.Forms.Panel()
        Me.RbStaffPerson = New System.Windows.Forms.RadioButton()
        Me.RbSalesPerson = New System.Windows.Forms.RadioButton()
        Me.chkUseForOtherAdj = New System.Windows.Forms.CheckBox()
        Me.Text17 = New System.Windows.Forms.TextBox()
        Me.Text30 = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.TxtStatus = New System.Windows.Forms.TextBox()
        Me.Text18 = New System.Windows.Forms.MaskedTextBox()
        Me.Lblopdate = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Command6 = New System.Windows.Forms.Button()
        Me.checkSupplier = New System.Windows.Forms.CheckBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Text25 = New System.Windows.Forms.MaskedTextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Text34 = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Text39 = New System.Windows.Forms.TextBox()
        Me.LblPartyinfo = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtgroupNo = New System.Windows.Forms.TextBox()
        Me.Combo2 = New System.Windows.Forms.TextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.investmentSalesmanPanel = New System.Windows.Forms.Panel()
        Me.lblInvestmentSalesmanHeader = New System.Windows.Forms.Label()
        Me.lblInvestmentSalesmanName = New System.Windows.Forms.Label()
        Me.investmentSalesmanText = New System.Windows.Forms.TextBox()
        Me.investmentSalesmanCode = New System.Windows.Forms.TextBox()
        Me.investmentSalesmanGrid = New System.Windows.Forms.DataGridView()
        Me.investmentSalesmanNameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.investmentSalesmanPcodeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.lblServiceRetired = New System.Windows.Forms.Label()
        Me.txtPartyServiceRetired = New System.Windows.Forms.TextBox()
        Me.lblOrganization = New System.Windows.Forms.Label()
        Me.txtPartyOrganization = New System.Windows.Forms.TextBox()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.lblRank = New System.Windows.Forms.Label()
        Me.txtPartyRankName = New System.Windows.Forms.TextBox()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.TxtDepreciation = New System.Windows.Forms.TextBox()
        Me.LblDesprication = New System.Windows.Forms.Label()
        Me.TxtBillSeriesNo = New System.Windows.Forms.TextBox()
        Me.TxtBillSeries = New System.Windows.Forms.TextBox()
        Me.Command11 = New System.Windows.Forms.Button()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.TxtCashDis = New System.Windows.Forms.TextBox()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.TxtDestination = New System.Windows.Forms.TextBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Text32 = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.TxtConsigPinCode = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.TxtConsigCity = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.TxtConsigAdd2 = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.TxtConsigAdd1 = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.ChkCases = New System.Windows.Forms.CheckBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Chkinvno = New System.Windows.Forms.CheckBox()
        Me.TxtSaleType = New System.Windows.Forms.TextBox()
        Me.ChKReferenceNo = New System.Windows.Forms.CheckBox()
        Me.Command10 = New System.Windows.Forms.Button()
        Me.TxtTinNo = New System.Windows.Forms.TextBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.TxtCommissionRate = New System.Windows.Forms.TextBox()
        Me.TxtEcc = New System.Windows.Forms.TextBox()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.TxtEditable = New System.Windows.Forms.TextBox()
        Me.TxtDivision = New System.Windows.Forms.TextBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.TxtPartyRange = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.TxtSaleTypeNo = New System.Windows.Forms.TextBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.txtmonthlygross = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Text33 = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Text35 = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Text28 = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Text27 = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.TxtBankPinCode = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Text19 = New System.Windows.Forms.TextBox()
        Me.TxtBankCity = New System.Windows.Forms.TextBox()
        Me.TxtIfscode = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.TxtBankAddress2 = New System.Windows.Forms.TextBox()
        Me.TxtBranchCode = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.TxtBankAddress1 = New System.Windows.Forms.TextBox()
        Me.TxtBranchName = New System.Windows.Forms.TextBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.TxtAcNo = New System.Windows.Forms.TextBox()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.LblPartyBankInfo = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.txtShowDealingWithParty = New System.Windows.Forms.TextBox()
        Me.cbShowWhileDealingWithParty = New System.Windows.Forms.CheckBox()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.txtcindexparticularA = New System.Windows.Forms.TextBox()
        Me.DgoperatorWiseCreditLimit = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TxtOperatorNo = New System.Windows.Forms.TextBox()
        Me.TxtCreditLimit = New System.Windows.Forms.TextBox()
        Me.TxtOperatorName = New System.Windows.Forms.TextBox()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.txtcindexparticularP = New System.Windows.Forms.TextBox()
        Me.DgCompanyForProduct = New System.Windows.Forms.DataGridView()
        Me.Company = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TxtCompanyForProductNo = New System.Windows.Forms.TextBox()
        Me.TxtCompanyForporduct = New System.Windows.Forms.TextBox()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.txtcindexparticularS = New System.Windows.Forms.TextBox()
        Me.TxtAccountno = New System.Windows.Forms.TextBox()
        Me.DgExtraAdjDetail = New System.Windows.Forms.DataGridView()
        Me.Account = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Dis = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Amount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Command15 = New System.Windows.Forms.Button()
        Me.Txtdisc = New System.Windows.Forms.TextBox()
        Me.TxtAmount = New System.Windows.Forms.TextBox()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.TxtAccount = New System.Windows.Forms.TextBox()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.txtcindexparticulark = New System.Windows.Forms.TextBox()
        Me.Texttaxno = New System.Windows.Forms.TextBox()
        Me.Textproductno = New System.Windows.Forms.TextBox()
        Me.Textgpno = New System.Windows.Forms.TextBox()
        Me.DgProductWiseTaxPlan = New System.Windows.Forms.DataGridView()
        Me.Group = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtgpno = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.product = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Tax = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TxtTaxPlan = New System.Windows.Forms.TextBox()
        Me.TxtProduct = New System.Windows.Forms.TextBox()
        Me.TxtGroup = New System.Windows.Forms.TextBox()
        Me.Command14 = New System.Windows.Forms.Button()
        Me.Command13 = New System.Windows.Forms.Button()
        Me.Command12 = New System.Windows.Forms.Button()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.TxtRate = New System.Windows.Forms.TextBox()
        Me.txtcindexparticularR = New System.Windows.Forms.TextBox()
        Me.Txtpartyproductno = New System.Windows.Forms.TextBox()
        Me.DgPartyWiseProductRate = New System.Windows.Forms.DataGridView()
        Me.ProductName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Txtproductno = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Rate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TxtPartyWiseProduct = New System.Windows.Forms.TextBox()
        Me.Command9 = New System.Windows.Forms.Button()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Command2 = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Text53 = New System.Windows.Forms.TextBox()
        Me.TxtRemoveFileName = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.pbOpng = New System.Windows.Forms.PictureBox()
        Me.LblNoofitem = New System.Windows.Forms.Label()
        Me.txtPartyRankId = New System.Windows.Forms.TextBox()
        Me.txtPartyOrgId = New System.Windows.Forms.TextBox()
        Me.txtPartytServRetId = New System.Windows.Forms.TextBox()
        Me.General.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Frame8.SuspendLayout()
        CType(Me.Image3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame5.SuspendLayout()
        CType(Me.DgParty, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PnlManagement.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.investmentSalesmanPanel.SuspendLayout()
        CType(Me.investmentSalesmanGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel20.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.Panel16.SuspendLayout()
        CType(Me.DgoperatorWiseCreditLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel15.SuspendLayout()
        CType(Me.DgCompanyForProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel14.SuspendLayout()
        CType(Me.DgExtraAdjDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel13.SuspendLayout()
        CType(Me.DgProductWiseTaxPlan, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel12.SuspendLayout()
        CType(Me.DgPartyWiseProductRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel9.SuspendLayout()
        CType(Me.pbOpng, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'General
        '
        Me.General.Controls.Add(Me.TabPage1)
        Me.General.Controls.Add(Me.TabPage2)
        Me.General.Controls.Add(Me.TabPage3)
        Me.General.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.General.ImageList = Me.ImageList1
        Me.General.Location = New System.Drawing.Point(0, 0)
        Me.General.Name = "General"
        Me.General.SelectedIndex = 0
        Me.General.Size = New System.Drawing.Size(967, 578)
        Me.General.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TabPage1.Controls.Add(Me.Panel19)
        Me.TabPage1.Controls.Add(Me.Panel18)
        Me.TabPage1.Controls.Add(Me.Panel17)
        Me.TabPage1.Controls.Add(Me.txttemp)
        Me.TabPage1.Controls.Add(Me.txtGstintype)
        Me.TabPage1.Controls.Add(Me.btn_biometric)
        Me.TabPage1.Controls.Add(Me.Frame8)
        Me.TabPage1.Controls.Add(Me.Frame5)
        Me.TabPage1.Controls.Add(Me.Panel4)
        Me.TabPage1.Controls.Add(Me.Panel3)
        Me.TabPage1.Controls.Add(Me.Panel2)
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage1.ImageIndex = 0
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(959, 550)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "   Main Info          "
        '
        'Panel19
        '
        Me.Panel19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel19.Controls.Add(Me.TextBox1)
        Me.Panel19.Controls.Add(Me.btnTransPort)
        Me.Panel19.Controls.Add(Me.Label16)
        Me.Panel19.Controls.Add(Me.Text31)
        Me.Panel19.Controls.Add(Me.Label33)
        Me.Panel19.Controls.Add(Me.Text26)
        Me.Panel19.Controls.Add(Me.Txtpancadno)
        Me.Panel19.Controls.Add(Me.Label54)
        Me.Panel19.Controls.Add(Me.Label26)
        Me.Panel19.Controls.Add(Me.Txtaadharno)
        Me.Panel19.Controls.Add(Me.Label53)
        Me.Panel19.Controls.Add(Me.MaskedDateofBirth)
        Me.Panel19.Controls.Add(Me.MaskedImportantDate)
        Me.Panel19.Controls.Add(Me.Label55)
        Me.Panel19.Controls.Add(Me.Label58)
        Me.Panel19.Location = New System.Drawing.Point(362, 176)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(435, 87)
        Me.Panel19.TabIndex = 4
        Me.Panel19.TabStop = True
        '
        'TextBox1
        '
        Me.TextBox1.AcceptsReturn = True
        Me.TextBox1.Location = New System.Drawing.Point(401, 18)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(8, 21)
        Me.TextBox1.TabIndex = 201
        Me.TextBox1.Visible = False
        '
        'btnTransPort
        '
        Me.btnTransPort.BackColor = System.Drawing.Color.Lime
        Me.btnTransPort.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnTransPort.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnTransPort.Font = New System.Drawing.Font("Webdings", 9.0!)
        Me.btnTransPort.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnTransPort.Location = New System.Drawing.Point(407, 17)
        Me.btnTransPort.Name = "btnTransPort"
        Me.btnTransPort.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnTransPort.Size = New System.Drawing.Size(23, 21)
        Me.btnTransPort.TabIndex = 175
        Me.btnTransPort.TabStop = False
        Me.btnTransPort.Text = "2"
        Me.ToolTip1.SetToolTip(Me.btnTransPort, "Click Here To Create Msr Info.")
        Me.btnTransPort.UseVisualStyleBackColor = False
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(-7, -3)
        Me.Label16.Name = "Label16"
        Me.Label16.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(490, 18)
        Me.Label16.TabIndex = 174
        Me.Label16.Text = "Personal Information"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Text31
        '
        Me.Text31.AcceptsReturn = True
        Me.Text31.BackColor = System.Drawing.SystemColors.Window
        Me.Text31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text31.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text31.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text31.Location = New System.Drawing.Point(109, 17)
        Me.Text31.MaxLength = 30
        Me.Text31.Name = "Text31"
        Me.Text31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text31.Size = New System.Drawing.Size(99, 21)
        Me.Text31.TabIndex = 31
        Me.ToolTip1.SetToolTip(Me.Text31, "Please Enter Contact Person.")
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label33.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label33.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label33.Location = New System.Drawing.Point(3, 17)
        Me.Label33.Name = "Label33"
        Me.Label33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label33.Size = New System.Drawing.Size(98, 16)
        Me.Label33.TabIndex = 173
        Me.Label33.Text = "Contact Person"
        '
        'Text26
        '
        Me.Text26.AcceptsReturn = True
        Me.Text26.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text26.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text26.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text26.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text26.Location = New System.Drawing.Point(314, 17)
        Me.Text26.MaxLength = 30
        Me.Text26.Name = "Text26"
        Me.Text26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text26.Size = New System.Drawing.Size(116, 21)
        Me.Text26.TabIndex = 32
        Me.ToolTip1.SetToolTip(Me.Text26, "Press Enter/Dubble Click To Select Billing On." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Txtpancadno
        '
        Me.Txtpancadno.AcceptsReturn = True
        Me.Txtpancadno.BackColor = System.Drawing.SystemColors.Window
        Me.Txtpancadno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Txtpancadno.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txtpancadno.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txtpancadno.Location = New System.Drawing.Point(314, 39)
        Me.Txtpancadno.MaxLength = 20
        Me.Txtpancadno.Name = "Txtpancadno"
        Me.Txtpancadno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txtpancadno.Size = New System.Drawing.Size(116, 21)
        Me.Txtpancadno.TabIndex = 34
        Me.ToolTip1.SetToolTip(Me.Txtpancadno, "Please Enter Pan Card No.")
        '
        'Label54
        '
        Me.Label54.BackColor = System.Drawing.Color.Transparent
        Me.Label54.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label54.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label54.Location = New System.Drawing.Point(211, 38)
        Me.Label54.Name = "Label54"
        Me.Label54.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label54.Size = New System.Drawing.Size(85, 16)
        Me.Label54.TabIndex = 158
        Me.Label54.Text = "PAN Card No"
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label26.Location = New System.Drawing.Point(211, 17)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(100, 16)
        Me.Label26.TabIndex = 156
        Me.Label26.Text = "Transport Name"
        '
        'Txtaadharno
        '
        Me.Txtaadharno.AcceptsReturn = True
        Me.Txtaadharno.BackColor = System.Drawing.SystemColors.Window
        Me.Txtaadharno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Txtaadharno.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txtaadharno.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txtaadharno.Location = New System.Drawing.Point(109, 39)
        Me.Txtaadharno.MaxLength = 20
        Me.Txtaadharno.Name = "Txtaadharno"
        Me.Txtaadharno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txtaadharno.Size = New System.Drawing.Size(99, 21)
        Me.Txtaadharno.TabIndex = 33
        Me.ToolTip1.SetToolTip(Me.Txtaadharno, "Please Enter Aadhaar No.")
        '
        'Label53
        '
        Me.Label53.BackColor = System.Drawing.Color.Transparent
        Me.Label53.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label53.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label53.Location = New System.Drawing.Point(3, 38)
        Me.Label53.Name = "Label53"
        Me.Label53.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label53.Size = New System.Drawing.Size(76, 16)
        Me.Label53.TabIndex = 156
        Me.Label53.Text = "Aadhaar No"
        '
        'MaskedDateofBirth
        '
        Me.MaskedDateofBirth.AllowPromptAsInput = False
        Me.MaskedDateofBirth.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MaskedDateofBirth.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskedDateofBirth.Location = New System.Drawing.Point(109, 61)
        Me.MaskedDateofBirth.Mask = "##/##/####"
        Me.MaskedDateofBirth.Name = "MaskedDateofBirth"
        Me.MaskedDateofBirth.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskedDateofBirth.Size = New System.Drawing.Size(99, 22)
        Me.MaskedDateofBirth.TabIndex = 35
        Me.ToolTip1.SetToolTip(Me.MaskedDateofBirth, "Please Enter Date Of Birth.")
        '
        'MaskedImportantDate
        '
        Me.MaskedImportantDate.AllowPromptAsInput = False
        Me.MaskedImportantDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MaskedImportantDate.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskedImportantDate.Location = New System.Drawing.Point(315, 61)
        Me.MaskedImportantDate.Mask = "##/##/####"
        Me.MaskedImportantDate.Name = "MaskedImportantDate"
        Me.MaskedImportantDate.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskedImportantDate.Size = New System.Drawing.Size(115, 22)
        Me.MaskedImportantDate.TabIndex = 36
        Me.ToolTip1.SetToolTip(Me.MaskedImportantDate, "Please Enter Important Date.")
        '
        'Label55
        '
        Me.Label55.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label55.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label55.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label55.Location = New System.Drawing.Point(211, 61)
        Me.Label55.Name = "Label55"
        Me.Label55.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label55.Size = New System.Drawing.Size(93, 16)
        Me.Label55.TabIndex = 156
        Me.Label55.Text = "Important Date"
        '
        'Label58
        '
        Me.Label58.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label58.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label58.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label58.Location = New System.Drawing.Point(3, 61)
        Me.Label58.Name = "Label58"
        Me.Label58.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label58.Size = New System.Drawing.Size(83, 16)
        Me.Label58.TabIndex = 155
        Me.Label58.Text = "Date Of Birth"
        '
        'Panel18
        '
        Me.Panel18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel18.Controls.Add(Me.Label101)
        Me.Panel18.Controls.Add(Me.MaskedBBExp)
        Me.Panel18.Controls.Add(Me.Label57)
        Me.Panel18.Controls.Add(Me.Text38)
        Me.Panel18.Controls.Add(Me.txtfdlabel)
        Me.Panel18.Controls.Add(Me.MaskEdBox2)
        Me.Panel18.Controls.Add(Me.Label45)
        Me.Panel18.Controls.Add(Me.Text36)
        Me.Panel18.Controls.Add(Me.Label17)
        Me.Panel18.Controls.Add(Me.Text23)
        Me.Panel18.Controls.Add(Me.Label23)
        Me.Panel18.Controls.Add(Me.MaskEdBox1)
        Me.Panel18.Controls.Add(Me.Label44)
        Me.Panel18.Location = New System.Drawing.Point(3, 251)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(354, 95)
        Me.Panel18.TabIndex = 2
        '
        'Label101
        '
        Me.Label101.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label101.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label101.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label101.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label101.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label101.Location = New System.Drawing.Point(-8, -1)
        Me.Label101.Name = "Label101"
        Me.Label101.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Label101.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label101.Size = New System.Drawing.Size(391, 19)
        Me.Label101.TabIndex = 148
        Me.Label101.Text = "Licencing Information"
        Me.Label101.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MaskedBBExp
        '
        Me.MaskedBBExp.AllowPromptAsInput = False
        Me.MaskedBBExp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MaskedBBExp.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskedBBExp.Location = New System.Drawing.Point(273, 69)
        Me.MaskedBBExp.Mask = "##/##/####"
        Me.MaskedBBExp.Name = "MaskedBBExp"
        Me.MaskedBBExp.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskedBBExp.Size = New System.Drawing.Size(76, 21)
        Me.MaskedBBExp.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.MaskedBBExp, "Please Enter Exp. Date.")
        '
        'Label57
        '
        Me.Label57.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label57.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label57.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label57.Location = New System.Drawing.Point(198, 71)
        Me.Label57.Name = "Label57"
        Me.Label57.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label57.Size = New System.Drawing.Size(66, 16)
        Me.Label57.TabIndex = 193
        Me.Label57.Text = "Exp. Date"
        '
        'Text38
        '
        Me.Text38.AcceptsReturn = True
        Me.Text38.BackColor = System.Drawing.SystemColors.Window
        Me.Text38.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text38.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text38.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text38.Location = New System.Drawing.Point(83, 69)
        Me.Text38.MaxLength = 30
        Me.Text38.Name = "Text38"
        Me.Text38.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text38.Size = New System.Drawing.Size(113, 21)
        Me.Text38.TabIndex = 17
        Me.ToolTip1.SetToolTip(Me.Text38, "Please Enter Food Lic. No.")
        '
        'txtfdlabel
        '
        Me.txtfdlabel.AcceptsReturn = True
        Me.txtfdlabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtfdlabel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtfdlabel.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtfdlabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtfdlabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtfdlabel.Location = New System.Drawing.Point(2, 71)
        Me.txtfdlabel.MaxLength = 15
        Me.txtfdlabel.Multiline = True
        Me.txtfdlabel.Name = "txtfdlabel"
        Me.txtfdlabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtfdlabel.Size = New System.Drawing.Size(80, 16)
        Me.txtfdlabel.TabIndex = 191
        Me.txtfdlabel.TabStop = False
        Me.txtfdlabel.Tag = "Rate"
        Me.txtfdlabel.Text = "Food Lic.No."
        '
        'MaskEdBox2
        '
        Me.MaskEdBox2.AllowPromptAsInput = False
        Me.MaskEdBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MaskEdBox2.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskEdBox2.Location = New System.Drawing.Point(273, 46)
        Me.MaskEdBox2.Mask = "##/##/####"
        Me.MaskEdBox2.Name = "MaskEdBox2"
        Me.MaskEdBox2.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskEdBox2.Size = New System.Drawing.Size(76, 21)
        Me.MaskEdBox2.TabIndex = 16
        Me.ToolTip1.SetToolTip(Me.MaskEdBox2, "Please Enter Valid Up To 2.")
        '
        'Label45
        '
        Me.Label45.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label45.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label45.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label45.Location = New System.Drawing.Point(198, 46)
        Me.Label45.Name = "Label45"
        Me.Label45.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label45.Size = New System.Drawing.Size(69, 16)
        Me.Label45.TabIndex = 171
        Me.Label45.Text = "Valid UpTo"
        '
        'Text36
        '
        Me.Text36.AcceptsReturn = True
        Me.Text36.BackColor = System.Drawing.SystemColors.Window
        Me.Text36.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text36.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text36.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text36.Location = New System.Drawing.Point(83, 46)
        Me.Text36.MaxLength = 60
        Me.Text36.Name = "Text36"
        Me.Text36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text36.Size = New System.Drawing.Size(113, 21)
        Me.Text36.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.Text36, "Please Enter Dl No 2.")
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(2, 47)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(59, 16)
        Me.Label17.TabIndex = 169
        Me.Label17.Text = "DL.No. 2"
        '
        'Text23
        '
        Me.Text23.AcceptsReturn = True
        Me.Text23.BackColor = System.Drawing.SystemColors.Window
        Me.Text23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text23.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text23.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text23.Location = New System.Drawing.Point(83, 23)
        Me.Text23.MaxLength = 60
        Me.Text23.Name = "Text23"
        Me.Text23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text23.Size = New System.Drawing.Size(113, 21)
        Me.Text23.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.Text23, "Please Enter Dl No 1.")
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(2, 24)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(59, 16)
        Me.Label23.TabIndex = 165
        Me.Label23.Text = "DL.No. 1"
        '
        'MaskEdBox1
        '
        Me.MaskEdBox1.AllowPromptAsInput = False
        Me.MaskEdBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MaskEdBox1.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskEdBox1.Location = New System.Drawing.Point(273, 23)
        Me.MaskEdBox1.Mask = "##/##/####"
        Me.MaskEdBox1.Name = "MaskEdBox1"
        Me.MaskEdBox1.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskEdBox1.Size = New System.Drawing.Size(76, 21)
        Me.MaskEdBox1.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.MaskEdBox1, "Please Enter Valid Up To 1.")
        '
        'Label44
        '
        Me.Label44.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label44.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label44.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label44.Location = New System.Drawing.Point(198, 24)
        Me.Label44.Name = "Label44"
        Me.Label44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label44.Size = New System.Drawing.Size(69, 16)
        Me.Label44.TabIndex = 167
        Me.Label44.Text = "Valid UpTo"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.Check1)
        Me.Panel17.Location = New System.Drawing.Point(3, 348)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(267, 23)
        Me.Panel17.TabIndex = 6
        '
        'Check1
        '
        Me.Check1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.Location = New System.Drawing.Point(2, 2)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(185, 20)
        Me.Check1.TabIndex = 44
        Me.Check1.Text = "Opening Balance Bill Detail"
        Me.ToolTip1.SetToolTip(Me.Check1, "Check It For Entering The Bill Wise Detail.")
        Me.Check1.UseVisualStyleBackColor = False
        '
        'txttemp
        '
        Me.txttemp.Location = New System.Drawing.Point(865, 251)
        Me.txttemp.Name = "txttemp"
        Me.txttemp.Size = New System.Drawing.Size(41, 21)
        Me.txttemp.TabIndex = 201
        Me.txttemp.Visible = False
        '
        'txtGstintype
        '
        Me.txtGstintype.AcceptsReturn = True
        Me.txtGstintype.Location = New System.Drawing.Point(845, 277)
        Me.txtGstintype.Name = "txtGstintype"
        Me.txtGstintype.Size = New System.Drawing.Size(8, 21)
        Me.txtGstintype.TabIndex = 200
        Me.txtGstintype.Visible = False
        '
        'btn_biometric
        '
        Me.btn_biometric.BackColor = System.Drawing.Color.LemonChiffon
        Me.btn_biometric.CausesValidation = False
        Me.btn_biometric.Cursor = System.Windows.Forms.Cursors.Default
        Me.btn_biometric.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_biometric.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btn_biometric.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_biometric.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_biometric.Image = CType(resources.GetObject("btn_biometric.Image"), System.Drawing.Image)
        Me.btn_biometric.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_biometric.Location = New System.Drawing.Point(803, 190)
        Me.btn_biometric.Name = "btn_biometric"
        Me.btn_biometric.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btn_biometric.Size = New System.Drawing.Size(152, 23)
        Me.btn_biometric.TabIndex = 199
        Me.btn_biometric.Text = "Add &Biometric Detail"
        Me.btn_biometric.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btn_biometric.UseVisualStyleBackColor = False
        '
        'Frame8
        '
        Me.Frame8.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(253, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Frame8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame8.Controls.Add(Me.Command17)
        Me.Frame8.Controls.Add(Me.Image3)
        Me.Frame8.Controls.Add(Me.Picture1)
        Me.Frame8.Controls.Add(Me.Label100)
        Me.Frame8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame8.Location = New System.Drawing.Point(803, 0)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame8.Size = New System.Drawing.Size(153, 184)
        Me.Frame8.TabIndex = 198
        '
        'Command17
        '
        Me.Command17.BackColor = System.Drawing.Color.Lime
        Me.Command17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command17.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command17.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command17.Location = New System.Drawing.Point(3, 151)
        Me.Command17.Name = "Command17"
        Me.Command17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command17.Size = New System.Drawing.Size(145, 28)
        Me.Command17.TabIndex = 156
        Me.Command17.TabStop = False
        Me.Command17.Text = "Bro&wse"
        Me.ToolTip1.SetToolTip(Me.Command17, "Press Alt+W/E To Browse/Remove.")
        Me.Command17.UseVisualStyleBackColor = False
        '
        'Image3
        '
        Me.Image3.BackColor = System.Drawing.Color.White
        Me.Image3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Image3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image3.Location = New System.Drawing.Point(3, 19)
        Me.Image3.Name = "Image3"
        Me.Image3.Size = New System.Drawing.Size(145, 131)
        Me.Image3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Image3.TabIndex = 155
        Me.Image3.TabStop = False
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Window
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture1.Location = New System.Drawing.Point(3, 86)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(99, 64)
        Me.Picture1.TabIndex = 147
        Me.Picture1.TabStop = True
        '
        'Label100
        '
        Me.Label100.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label100.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label100.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label100.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label100.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label100.Location = New System.Drawing.Point(-78, -3)
        Me.Label100.Name = "Label100"
        Me.Label100.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label100.Size = New System.Drawing.Size(299, 19)
        Me.Label100.TabIndex = 146
        Me.Label100.Text = "Party Image"
        Me.Label100.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame5.Controls.Add(Me.Command8)
        Me.Frame5.Controls.Add(Me.Label99)
        Me.Frame5.Controls.Add(Me.txtcindexparticular)
        Me.Frame5.Controls.Add(Me.DgParty)
        Me.Frame5.Controls.Add(Me.TxtSalesPerson)
        Me.Frame5.Controls.Add(Me.TxtType)
        Me.Frame5.Controls.Add(Me.Command3)
        Me.Frame5.Controls.Add(Me.Text86)
        Me.Frame5.Controls.Add(Me.Text44)
        Me.Frame5.Controls.Add(Me.Text24)
        Me.Frame5.Controls.Add(Me.Text16)
        Me.Frame5.Controls.Add(Me.Text21)
        Me.Frame5.Controls.Add(Me.Text22)
        Me.Frame5.Controls.Add(Me.Text20)
        Me.Frame5.Controls.Add(Me.Text15)
        Me.Frame5.Controls.Add(Me.Label90)
        Me.Frame5.Controls.Add(Me.Label91)
        Me.Frame5.Controls.Add(Me.Label92)
        Me.Frame5.Controls.Add(Me.Label93)
        Me.Frame5.Controls.Add(Me.Label94)
        Me.Frame5.Controls.Add(Me.Label95)
        Me.Frame5.Controls.Add(Me.Label96)
        Me.Frame5.Controls.Add(Me.Label97)
        Me.Frame5.Controls.Add(Me.Label98)
        Me.Frame5.Controls.Add(Me.Txtsaleperno)
        Me.Frame5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(3, 379)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(794, 171)
        Me.Frame5.TabIndex = 7
        Me.Frame5.Text = "Opening Balance Bill Wise"
        Me.Frame5.Visible = False
        '
        'Command8
        '
        Me.Command8.BackColor = System.Drawing.Color.Lime
        Me.Command8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Command8.Font = New System.Drawing.Font("Webdings", 9.0!)
        Me.Command8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command8.Location = New System.Drawing.Point(691, 38)
        Me.Command8.Name = "Command8"
        Me.Command8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command8.Size = New System.Drawing.Size(22, 24)
        Me.Command8.TabIndex = 53
        Me.Command8.TabStop = False
        Me.Command8.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command8, "Click Here To Create Sales Person.")
        Me.Command8.UseVisualStyleBackColor = False
        '
        'Label99
        '
        Me.Label99.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label99.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label99.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label99.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label99.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label99.Location = New System.Drawing.Point(-8, -1)
        Me.Label99.Name = "Label99"
        Me.Label99.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Label99.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label99.Size = New System.Drawing.Size(801, 19)
        Me.Label99.TabIndex = 147
        Me.Label99.Text = "Opening Balance Bill Wise"
        Me.Label99.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtcindexparticular
        '
        Me.txtcindexparticular.Location = New System.Drawing.Point(787, 61)
        Me.txtcindexparticular.Name = "txtcindexparticular"
        Me.txtcindexparticular.Size = New System.Drawing.Size(15, 21)
        Me.txtcindexparticular.TabIndex = 137
        Me.txtcindexparticular.Visible = False
        '
        'DgParty
        '
        Me.DgParty.AllowUserToAddRows = False
        Me.DgParty.AllowUserToDeleteRows = False
        Me.DgParty.AllowUserToResizeRows = False
        Me.DgParty.BackgroundColor = System.Drawing.Color.White
        Me.DgParty.CausesValidation = False
        Me.DgParty.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DgParty.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DgParty.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DgParty.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Type, Me.No, Me.Dgdate, Me.DrAmt, Me.CrAmt, Me.dgDueDate, Me.Narration, Me.SalePerson, Me.Series, Me.salespersonno})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Lime
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DgParty.DefaultCellStyle = DataGridViewCellStyle2
        Me.DgParty.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DgParty.EnableHeadersVisualStyles = False
        Me.DgParty.GridColor = System.Drawing.Color.Black
        Me.DgParty.Location = New System.Drawing.Point(3, 63)
        Me.DgParty.MultiSelect = False
        Me.DgParty.Name = "DgParty"
        Me.DgParty.RowHeadersVisible = False
        Me.DgParty.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DgParty.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DgParty.Size = New System.Drawing.Size(786, 104)
        Me.DgParty.TabIndex = 135
        '
        'Type
        '
        Me.Type.HeaderText = "Type"
        Me.Type.Name = "Type"
        Me.Type.Width = 90
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub
#End Region
End Class
