Partial Class pmsFrmSale
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtChallanno = New System.Windows.Forms.TextBox()
        Me.MskChallandate = New System.Windows.Forms.MaskedTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtThrough = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtBillingOn = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmbInvoiceType = New System.Windows.Forms.ComboBox()
        Me.txtSeriesName = New System.Windows.Forms.TextBox()
        Me.txtCity = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.txtMobileNo = New System.Windows.Forms.TextBox()
        Me.TxtPcode = New System.Windows.Forms.TextBox()
        Me.Chkgrid = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtSalesManName = New System.Windows.Forms.TextBox()
        Me.TxtPname = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblSalesManName = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Txtno = New System.Windows.Forms.TextBox()
        Me.txtTime = New System.Windows.Forms.MaskedTextBox()
        Me.Mskdate = New System.Windows.Forms.MaskedTextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BtnParty = New System.Windows.Forms.Button()
        Me.txtSaleManCode = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtProduct = New System.Windows.Forms.TextBox()
        Me.TxtGridno = New System.Windows.Forms.TextBox()
        Me.TxtGrid = New System.Windows.Forms.TextBox()
        Me.BtnOk = New System.Windows.Forms.Button()
        Me.dg = New System.Windows.Forms.DataGridView()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column24 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column26 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column27 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TxtGross = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.pnlTotal = New System.Windows.Forms.Panel()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.TxtTot = New System.Windows.Forms.TextBox()
        Me.pnlTax = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtProdTax = New System.Windows.Forms.TextBox()
        Me.pnlProdDisc = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtProdDis = New System.Windows.Forms.TextBox()
        Me.pnlCashDis = New System.Windows.Forms.Panel()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.TxtCashDis = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.TxtCashDisper = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.TxtCashDison = New System.Windows.Forms.TextBox()
        Me.pnlOtherAdj = New System.Windows.Forms.Panel()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.TxtOtherAdj = New System.Windows.Forms.TextBox()
        Me.pnlROff = New System.Windows.Forms.Panel()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TxtRoundedoff = New System.Windows.Forms.TextBox()
        Me.TxtRemarks = New System.Windows.Forms.TextBox()
        Me.Narration = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnAcceptPrint = New System.Windows.Forms.Button()
        Me.BtnReject = New System.Windows.Forms.Button()
        Me.BtnDelete = New System.Windows.Forms.Button()
        Me.BtnAccept = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.dgCurrency = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tt1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnNewParty = New System.Windows.Forms.PictureBox()
        Me.pbNewProduct = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.cmsSettings = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsm_Main_ProductRelatedSetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_P_MRP = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_P_FREE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_P_DISPER = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_P_DISRS = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_P_TAXPLAN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmi_P_DiscountAmount = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_P_TaxAmount = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_P_NetRate = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_P_NetAmount = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_P_ProductCode = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_P_ProductPosition = New System.Windows.Forms.ToolStripMenuItem()
        Me.OtherSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_SICD = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmi_SOA = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblWindowID = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblItemRowNo = New System.Windows.Forms.Label()
        Me.LblIItems = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.txtPrd = New System.Windows.Forms.TextBox()
        Me.lblTips = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.pnlTotal.SuspendLayout()
        Me.pnlTax.SuspendLayout()
        Me.pnlProdDisc.SuspendLayout()
        Me.pnlCashDis.SuspendLayout()
        Me.pnlOtherAdj.SuspendLayout()
        Me.pnlROff.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgCurrency, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnNewParty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbNewProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsSettings.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.TxtChallanno)
        Me.GroupBox1.Controls.Add(Me.MskChallandate)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.TxtThrough)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.txtBillingOn)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.cmbInvoiceType)
        Me.GroupBox1.Controls.Add(Me.txtSeriesName)
        Me.GroupBox1.Controls.Add(Me.txtCity)
        Me.GroupBox1.Controls.Add(Me.TextBox3)
        Me.GroupBox1.Controls.Add(Me.txtMobileNo)
        Me.GroupBox1.Controls.Add(Me.TxtPcode)
        Me.GroupBox1.Controls.Add(Me.Chkgrid)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtSalesManName)
        Me.GroupBox1.Controls.Add(Me.TxtPname)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.lblSalesManName)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.CheckBox3)
        Me.GroupBox1.Controls.Add(Me.CheckBox4)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Controls.Add(Me.CheckBox2)
        Me.GroupBox1.Controls.Add(Me.CheckBox1)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Txtno)
        Me.GroupBox1.Controls.Add(Me.txtTime)
        Me.GroupBox1.Controls.Add(Me.Mskdate)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.BtnParty)
        Me.GroupBox1.Controls.Add(Me.txtSaleManCode)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GroupBox1.Location = New System.Drawing.Point(4, -2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(960, 115)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(777, 35)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(58, 16)
        Me.Label7.TabIndex = 37
        Me.Label7.Text = "Ch Date"
        Me.Label7.Visible = False
        '
        'TxtChallanno
        '
        Me.TxtChallanno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtChallanno.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtChallanno.Location = New System.Drawing.Point(609, 33)
        Me.TxtChallanno.MaxLength = 20
        Me.TxtChallanno.Name = "TxtChallanno"
        Me.TxtChallanno.Size = New System.Drawing.Size(139, 22)
        Me.TxtChallanno.TabIndex = 36
        Me.TxtChallanno.Visible = False
        '
        'MskChallandate
        '
        Me.MskChallandate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MskChallandate.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MskChallandate.Location = New System.Drawing.Point(841, 33)
        Me.MskChallandate.Mask = "##/##/####"
        Me.MskChallandate.Name = "MskChallandate"
        Me.MskChallandate.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MskChallandate.Size = New System.Drawing.Size(111, 22)
        Me.MskChallandate.TabIndex = 38
        Me.MskChallandate.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(513, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(57, 16)
        Me.Label6.TabIndex = 33
        Me.Label6.Text = "Through"
        Me.Label6.Visible = False
        '
        'TxtThrough
        '
        Me.TxtThrough.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtThrough.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtThrough.Location = New System.Drawing.Point(609, 8)
        Me.TxtThrough.MaxLength = 50
        Me.TxtThrough.Name = "TxtThrough"
        Me.TxtThrough.Size = New System.Drawing.Size(344, 22)
        Me.TxtThrough.TabIndex = 34
        Me.TxtThrough.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(513, 36)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 16)
        Me.Label8.TabIndex = 35
        Me.Label8.Text = "Ch No"
        Me.Label8.Visible = False
        '
        'txtBillingOn
        '
        Me.txtBillingOn.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtBillingOn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBillingOn.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBillingOn.Location = New System.Drawing.Point(98, 84)
        Me.txtBillingOn.MaxLength = 9
        Me.txtBillingOn.Name = "txtBillingOn"
        Me.txtBillingOn.Size = New System.Drawing.Size(142, 22)
        Me.txtBillingOn.TabIndex = 16
        Me.tt1.SetToolTip(Me.txtBillingOn, "Billing On option for which rate will be implimented/use for product wise amount." &
        "")
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Bookman Old Style", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(3, 88)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(74, 18)
        Me.Label14.TabIndex = 15
        Me.Label14.Text = "Billing On"
        '
        'cmbInvoiceType
        '
        Me.cmbInvoiceType.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmbInvoiceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInvoiceType.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbInvoiceType.FormattingEnabled = True
        Me.cmbInvoiceType.Items.AddRange(New Object() {"CASH", "CREDIT"})
        Me.cmbInvoiceType.Location = New System.Drawing.Point(329, 84)
        Me.cmbInvoiceType.Name = "cmbInvoiceType"
        Me.cmbInvoiceType.Size = New System.Drawing.Size(180, 24)
        Me.cmbInvoiceType.TabIndex = 18
        Me.tt1.SetToolTip(Me.cmbInvoiceType, "Invoice Type E.g CASH or CREDIT.")
        '
        'txtSeriesName
        '
        Me.txtSeriesName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSeriesName.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSeriesName.Location = New System.Drawing.Point(98, 13)
        Me.txtSeriesName.MaxLength = 9
        Me.txtSeriesName.Name = "txtSeriesName"
        Me.txtSeriesName.Size = New System.Drawing.Size(60, 22)
        Me.txtSeriesName.TabIndex = 1
        '
        'txtCity
        '
        Me.txtCity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCity.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCity.Location = New System.Drawing.Point(754, 59)
        Me.txtCity.MaxLength = 50
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Size = New System.Drawing.Size(200, 22)
        Me.txtCity.TabIndex = 14
        Me.tt1.SetToolTip(Me.txtCity, "Enter CITY of select party.")
        '
        'TextBox3
        '
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox3.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox3.Location = New System.Drawing.Point(98, 60)
        Me.TextBox3.MaxLength = 50
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(411, 22)
        Me.TextBox3.TabIndex = 11
        Me.tt1.SetToolTip(Me.TextBox3, "Enter alias Name of Party or Address.")
        '
        'txtMobileNo
        '
        Me.txtMobileNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMobileNo.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMobileNo.Location = New System.Drawing.Point(609, 59)
        Me.txtMobileNo.MaxLength = 10
        Me.txtMobileNo.Name = "txtMobileNo"
        Me.txtMobileNo.Size = New System.Drawing.Size(139, 22)
        Me.txtMobileNo.TabIndex = 13
        Me.tt1.SetToolTip(Me.txtMobileNo, "Enter Party's MOBILE no.")
        '
        'TxtPcode
        '
        Me.TxtPcode.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPcode.Location = New System.Drawing.Point(786, 137)
        Me.TxtPcode.MaxLength = 9
        Me.TxtPcode.Name = "TxtPcode"
        Me.TxtPcode.Size = New System.Drawing.Size(28, 22)
        Me.TxtPcode.TabIndex = 29
        Me.TxtPcode.TabStop = False
        Me.TxtPcode.Visible = False
        '
        'Chkgrid
        '
        Me.Chkgrid.AutoSize = True
        Me.Chkgrid.Location = New System.Drawing.Point(966, 92)
        Me.Chkgrid.Name = "Chkgrid"
        Me.Chkgrid.Size = New System.Drawing.Size(15, 14)
        Me.Chkgrid.TabIndex = 28
        Me.Chkgrid.TabStop = False
        Me.Chkgrid.UseVisualStyleBackColor = True
        Me.Chkgrid.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Bookman Old Style", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(3, 62)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 18)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Address"
        '
        'txtSalesManName
        '
        Me.txtSalesManName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtSalesManName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSalesManName.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSalesManName.Location = New System.Drawing.Point(609, 84)
        Me.txtSalesManName.MaxLength = 9
        Me.txtSalesManName.Name = "txtSalesManName"
        Me.txtSalesManName.Size = New System.Drawing.Size(345, 22)
        Me.txtSalesManName.TabIndex = 20
        Me.tt1.SetToolTip(Me.txtSalesManName, "Salesperson Name. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press ENTER to select Sales Person.")
        '
        'TxtPname
        '
        Me.TxtPname.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtPname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPname.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPname.Location = New System.Drawing.Point(98, 36)
        Me.TxtPname.MaxLength = 9
        Me.TxtPname.Name = "TxtPname"
        Me.TxtPname.Size = New System.Drawing.Size(380, 22)
        Me.TxtPname.TabIndex = 8
        Me.tt1.SetToolTip(Me.TxtPname, "Party/Customer Name. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press ENTER to brows PARTY list.")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Bookman Old Style", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(513, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(94, 18)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Mobile / City"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(246, 87)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(82, 16)
        Me.Label13.TabIndex = 17
        Me.Label13.Text = "Invoice Type"
        '
        'lblSalesManName
        '
        Me.lblSalesManName.AutoSize = True
        Me.lblSalesManName.Font = New System.Drawing.Font("Bookman Old Style", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSalesManName.Location = New System.Drawing.Point(513, 84)
        Me.lblSalesManName.Name = "lblSalesManName"
        Me.lblSalesManName.Size = New System.Drawing.Size(74, 18)
        Me.lblSalesManName.TabIndex = 19
        Me.lblSalesManName.Text = "Salesman"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Bookman Old Style", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(3, 38)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(85, 18)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Party Name"
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox3.Location = New System.Drawing.Point(688, 139)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox3.TabIndex = 20
        Me.CheckBox3.TabStop = False
        Me.CheckBox3.UseVisualStyleBackColor = True
        Me.CheckBox3.Visible = False
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox4.Location = New System.Drawing.Point(738, 135)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox4.TabIndex = 19
        Me.CheckBox4.TabStop = False
        Me.CheckBox4.UseVisualStyleBackColor = True
        Me.CheckBox4.Visible = False
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(753, 151)
        Me.TextBox1.MaxLength = 9
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(15, 22)
        Me.TextBox1.TabIndex = 14
        Me.TextBox1.TabStop = False
        Me.TextBox1.Visible = False
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox2.Location = New System.Drawing.Point(753, 135)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox2.TabIndex = 13
        Me.CheckBox2.TabStop = False
        Me.CheckBox2.UseVisualStyleBackColor = True
        Me.CheckBox2.Visible = False
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox1.Location = New System.Drawing.Point(738, 151)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox1.TabIndex = 12
        Me.CheckBox1.TabStop = False
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.CheckBox1.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Bookman Old Style", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(101, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Series/Inv No"
        '
        'Txtno
        '
        Me.Txtno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Txtno.Font = New System.Drawing.Font("Bookman Old Style", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txtno.Location = New System.Drawing.Point(164, 10)
        Me.Txtno.MaxLength = 9
        Me.Txtno.Name = "Txtno"
        Me.Txtno.Size = New System.Drawing.Size(86, 25)
        Me.Txtno.TabIndex = 2
        Me.tt1.SetToolTip(Me.Txtno, "Current Invoice No." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "1. Press F2 to brows previous records." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2. Press Page UP/DOWN to nev" &
        "igate next 10 or previous 10 records." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3. Press L" &
        "EFT/RIGHT key to nevigate 1 previous/next records.")
        '
        'txtTime
        '
        Me.txtTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTime.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTime.Location = New System.Drawing.Point(433, 11)
        Me.txtTime.Mask = "##:## ??"
        Me.txtTime.Name = "txtTime"
        Me.txtTime.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtTime.Size = New System.Drawing.Size(74, 22)
        Me.txtTime.TabIndex = 6
        Me.txtTime.TabStop = False
        Me.tt1.SetToolTip(Me.txtTime, "Invoice Time. On which time Inovice made.")
        '
        'Mskdate
        '
        Me.Mskdate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Mskdate.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Mskdate.Location = New System.Drawing.Point(297, 12)
        Me.Mskdate.Mask = "##/##/####"
        Me.Mskdate.Name = "Mskdate"
        Me.Mskdate.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.Mskdate.Size = New System.Drawing.Size(91, 22)
        Me.Mskdate.TabIndex = 4
        Me.tt1.SetToolTip(Me.Mskdate, "Invoice Date on which date inovice made.")
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Bookman Old Style", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(391, 15)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(43, 18)
        Me.Label12.TabIndex = 5
        Me.Label12.Text = "Time"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Bookman Old Style", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(231, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 18)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Inv Date"
        '
        'BtnParty
        '
        Me.BtnParty.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtnParty.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnParty.ForeColor = System.Drawing.Color.Maroon
        Me.BtnParty.Location = New System.Drawing.Point(481, 35)
        Me.BtnParty.Name = "BtnParty"
        Me.BtnParty.Size = New System.Drawing.Size(27, 23)
        Me.BtnParty.TabIndex = 9
        Me.BtnParty.TabStop = False
        Me.BtnParty.Text = "..."
        Me.BtnParty.UseVisualStyleBackColor = True
        '
        'txtSaleManCode
        '
        Me.txtSaleManCode.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSaleManCode.Location = New System.Drawing.Point(786, 161)
        Me.txtSaleManCode.MaxLength = 9
        Me.txtSaleManCode.Name = "txtSaleManCode"
        Me.txtSaleManCode.Size = New System.Drawing.Size(28, 22)
        Me.txtSaleManCode.TabIndex = 29
        Me.txtSaleManCode.TabStop = False
        Me.txtSaleManCode.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtProduct)
        Me.GroupBox3.Controls.Add(Me.TxtGridno)
        Me.GroupBox3.Controls.Add(Me.TxtGrid)
        Me.GroupBox3.Controls.Add(Me.BtnOk)
        Me.GroupBox3.Controls.Add(Me.dg)
        Me.GroupBox3.Location = New System.Drawing.Point(4, 112)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(960, 253)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        '
        'txtProduct
        '
        Me.txtProduct.BackColor = System.Drawing.Color.White
        Me.txtProduct.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProduct.Location = New System.Drawing.Point(435, 109)
        Me.txtProduct.MaxLength = 60
        Me.txtProduct.Name = "txtProduct"
        Me.txtProduct.Size = New System.Drawing.Size(90, 22)
        Me.txtProduct.TabIndex = 83
        Me.txtProduct.Visible = False
        '
        'TxtGridno
        '
        Me.TxtGridno.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtGridno.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtGridno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtGridno.Location = New System.Drawing.Point(552, 83)
        Me.TxtGridno.MaxLength = 9
        Me.TxtGridno.Name = "TxtGridno"
        Me.TxtGridno.Size = New System.Drawing.Size(90, 15)
        Me.TxtGridno.TabIndex = 2
        Me.TxtGridno.Text = "AAAAA"
        Me.TxtGridno.Visible = False
        '
        'TxtGrid
        '
        Me.TxtGrid.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtGrid.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtGrid.Location = New System.Drawing.Point(433, 83)
        Me.TxtGrid.MaxLength = 60
        Me.TxtGrid.Name = "TxtGrid"
        Me.TxtGrid.Size = New System.Drawing.Size(90, 15)
        Me.TxtGrid.TabIndex = 1
        Me.TxtGrid.Visible = False
        '
        'BtnOk
        '
        Me.BtnOk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnOk.Location = New System.Drawing.Point(648, 78)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(185, 26)
        Me.BtnOk.TabIndex = 14
        Me.BtnOk.TabStop = False
        Me.BtnOk.Text = "&Ok"
        Me.BtnOk.UseVisualStyleBackColor = True
        Me.BtnOk.Visible = False
        '
        'dg
        '
        Me.dg.AllowUserToAddRows = False
        Me.dg.BackgroundColor = System.Drawing.Color.White
        Me.dg.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dg.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(200, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Bookman Old Style", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dg.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dg.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column5, Me.Column6, Me.Column7, Me.Column9, Me.Column11, Me.Column12, Me.Column13, Me.Column14, Me.Column15, Me.Column16, Me.Column17, Me.Column18, Me.Column19, Me.Column21, Me.Column22, Me.Column23, Me.Column24, Me.Column25, Me.Column26, Me.Column27})
        Me.dg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dg.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.dg.GridColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.dg.Location = New System.Drawing.Point(3, 16)
        Me.dg.Name = "dg"
        Me.dg.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken
        Me.dg.RowHeadersVisible = False
        Me.dg.RowHeadersWidth = 10
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Bookman Old Style", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        Me.dg.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dg.Size = New System.Drawing.Size(954, 234)
        Me.dg.TabIndex = 85
        '
        'Column5
        '
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Bookman Old Style", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Column5.DefaultCellStyle = DataGridViewCellStyle3
        Me.Column5.HeaderText = "ProductName"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Width = 205
        '
        'Column6
        '
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Bookman Old Style", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Column6.DefaultCellStyle = DataGridViewCellStyle4
        Me.Column6.HeaderText = "Batch No"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Width = 90
        '
        'Column7
        '
        Me.Column7.HeaderText = "MfgDate"
        Me.Column7.Name = "Column7"
        Me.Column7.Visible = False
        Me.Column7.Width = 5
        '
        'Column9
        '
        Me.Column9.HeaderText = "ExpDate"
        Me.Column9.Name = "Column9"
        Me.Column9.Visible = False
        Me.Column9.Width = 5
        '
        'Column11
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column11.DefaultCellStyle = DataGridViewCellStyle5
        Me.Column11.HeaderText = "M.R.P"
        Me.Column11.Name = "Column11"
        Me.Column11.Width = 85
        '
        'Column12
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column12.DefaultCellStyle = DataGridViewCellStyle6
        Me.Column12.HeaderText = "P.Rate"
        Me.Column12.Name = "Column12"
        Me.Column12.Visible = False
        Me.Column12.Width = 5
        '
        'Column13
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column13.DefaultCellStyle = DataGridViewCellStyle7
        Me.Column13.HeaderText = "S.Rate"
        Me.Column13.Name = "Column13"
        Me.Column13.Width = 85
        '
        'Column14
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column14.DefaultCellStyle = DataGridViewCellStyle8
        Me.Column14.HeaderText = "Qty"
        Me.Column14.Name = "Column14"
        Me.Column14.Width = 70
        '
        'Column15
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column15.DefaultCellStyle = DataGridViewCellStyle9
        Me.Column15.HeaderText = "Free"
        Me.Column15.Name = "Column15"
        Me.Column15.Width = 60
        '
        'Column16
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column16.DefaultCellStyle = DataGridViewCellStyle10
        Me.Column16.HeaderText = "Dis%"
        Me.Column16.Name = "Column16"
        Me.Column16.Width = 50
        '
        'Column17
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column17.DefaultCellStyle = DataGridViewCellStyle11
        Me.Column17.HeaderText = "Dis(RS)"
        Me.Column17.Name = "Column17"
        Me.Column17.Width = 75
        '
        'Column18
        '
        Me.Column18.HeaderText = "Tax-Plan"
        Me.Column18.Name = "Column18"
        Me.Column18.ReadOnly = True
        Me.Column18.Width = 80
        '
        'Column19
        '
        Me.Column19.HeaderText = "Godown"
        Me.Column19.Name = "Column19"
        Me.Column19.ReadOnly = True
        Me.Column19.Visible = False
        Me.Column19.Width = 5
        '
        'Column21
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Column21.DefaultCellStyle = DataGridViewCellStyle12
        Me.Column21.HeaderText = "Amount"
        Me.Column21.Name = "Column21"
        Me.Column21.ReadOnly = True
        '
        'Column22
        '
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column22.DefaultCellStyle = DataGridViewCellStyle13
        Me.Column22.HeaderText = "DisAmt"
        Me.Column22.Name = "Column22"
        Me.Column22.ReadOnly = True
        '
        'Column23
        '
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column23.DefaultCellStyle = DataGridViewCellStyle14
        Me.Column23.HeaderText = "TaxAmt"
        Me.Column23.Name = "Column23"
        Me.Column23.ReadOnly = True
        '
        'Column24
        '
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column24.DefaultCellStyle = DataGridViewCellStyle15
        Me.Column24.HeaderText = "NetRate"
        Me.Column24.Name = "Column24"
        Me.Column24.ReadOnly = True
        '
        'Column25
        '
        Me.Column25.HeaderText = "NetAmt"
        Me.Column25.Name = "Column25"
        Me.Column25.ReadOnly = True
        '
        'Column26
        '
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column26.DefaultCellStyle = DataGridViewCellStyle16
        Me.Column26.HeaderText = "Pno1"
        Me.Column26.Name = "Column26"
        Me.Column26.ReadOnly = True
        Me.Column26.Visible = False
        Me.Column26.Width = 5
        '
        'Column27
        '
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column27.DefaultCellStyle = DataGridViewCellStyle17
        Me.Column27.HeaderText = "POS"
        Me.Column27.Name = "Column27"
        Me.Column27.ReadOnly = True
        Me.Column27.Width = 90
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Panel2)
        Me.GroupBox4.Controls.Add(Me.FlowLayoutPanel1)
        Me.GroupBox4.Controls.Add(Me.TxtRemarks)
        Me.GroupBox4.Controls.Add(Me.Narration)
        Me.GroupBox4.Location = New System.Drawing.Point(4, 382)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(960, 89)
        Me.GroupBox4.TabIndex = 2
        Me.GroupBox4.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.TxtGross)
        Me.Panel2.Location = New System.Drawing.Point(767, 9)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(189, 40)
        Me.Panel2.TabIndex = 87
        '
        'TxtGross
        '
        Me.TxtGross.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtGross.Font = New System.Drawing.Font("Bookman Old Style", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtGross.Location = New System.Drawing.Point(0, 0)
        Me.TxtGross.Name = "TxtGross"
        Me.TxtGross.Size = New System.Drawing.Size(187, 38)
        Me.TxtGross.TabIndex = 0
        Me.TxtGross.Text = "0.00"
        Me.TxtGross.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.tt1.SetToolTip(Me.TxtGross, "Total Gross/Invoice Amount Payble.")
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.pnlTotal)
        Me.FlowLayoutPanel1.Controls.Add(Me.pnlTax)
        Me.FlowLayoutPanel1.Controls.Add(Me.pnlProdDisc)
        Me.FlowLayoutPanel1.Controls.Add(Me.pnlCashDis)
        Me.FlowLayoutPanel1.Controls.Add(Me.pnlOtherAdj)
        Me.FlowLayoutPanel1.Controls.Add(Me.pnlROff)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 8)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(760, 45)
        Me.FlowLayoutPanel1.TabIndex = 86
        '
        'pnlTotal
        '
        Me.pnlTotal.Controls.Add(Me.Label39)
        Me.pnlTotal.Controls.Add(Me.TxtTot)
        Me.pnlTotal.Location = New System.Drawing.Point(3, 3)
        Me.pnlTotal.Name = "pnlTotal"
        Me.pnlTotal.Size = New System.Drawing.Size(102, 42)
        Me.pnlTotal.TabIndex = 0
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(2, 1)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(41, 14)
        Me.Label39.TabIndex = 30
        Me.Label39.Text = "Total"
        '
        'TxtTot
        '
        Me.TxtTot.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTot.Font = New System.Drawing.Font("Bookman Old Style", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTot.Location = New System.Drawing.Point(3, 16)
        Me.TxtTot.MaxLength = 12
        Me.TxtTot.Name = "TxtTot"
        Me.TxtTot.Size = New System.Drawing.Size(98, 23)
        Me.TxtTot.TabIndex = 29
        Me.TxtTot.TabStop = False
        Me.TxtTot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tt1.SetToolTip(Me.TxtTot, "Total Product wise amount.")
        '
        'pnlTax
        '
        Me.pnlTax.Controls.Add(Me.Label9)
        Me.pnlTax.Controls.Add(Me.TxtProdTax)
        Me.pnlTax.Location = New System.Drawing.Point(111, 3)
        Me.pnlTax.Name = "pnlTax"
        Me.pnlTax.Size = New System.Drawing.Size(102, 42)
        Me.pnlTax.TabIndex = 47
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(2, 1)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(61, 14)
        Me.Label9.TabIndex = 45
        Me.Label9.Text = "Tax Amt"
        '
        'TxtProdTax
        '
        Me.TxtProdTax.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtProdTax.Font = New System.Drawing.Font("Bookman Old Style", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtProdTax.Location = New System.Drawing.Point(3, 16)
        Me.TxtProdTax.MaxLength = 12
        Me.TxtProdTax.Name = "TxtProdTax"
        Me.TxtProdTax.Size = New System.Drawing.Size(97, 23)
        Me.TxtProdTax.TabIndex = 44
        Me.TxtProdTax.TabStop = False
        Me.TxtProdTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tt1.SetToolTip(Me.TxtProdTax, "Total Tax Amount of Sold/Listed Producst.")
        '
        'pnlProdDisc
        '
        Me.pnlProdDisc.Controls.Add(Me.Label10)
        Me.pnlProdDisc.Controls.Add(Me.TxtProdDis)
        Me.pnlProdDisc.Location = New System.Drawing.Point(219, 3)
        Me.pnlProdDisc.Name = "pnlProdDisc"
        Me.pnlProdDisc.Size = New System.Drawing.Size(102, 42)
        Me.pnlProdDisc.TabIndex = 48
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(1, 2)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(70, 14)
        Me.Label10.TabIndex = 47
        Me.Label10.Text = "Prod Disc"
        '
        'TxtProdDis
        '
        Me.TxtProdDis.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtProdDis.Font = New System.Drawing.Font("Bookman Old Style", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtProdDis.Location = New System.Drawing.Point(0, 16)
        Me.TxtProdDis.MaxLength = 12
        Me.TxtProdDis.Name = "TxtProdDis"
        Me.TxtProdDis.Size = New System.Drawing.Size(98, 23)
        Me.TxtProdDis.TabIndex = 46
        Me.TxtProdDis.TabStop = False
        Me.TxtProdDis.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tt1.SetToolTip(Me.TxtProdDis, "Total Discount Amount of Sold/Listed Products.")
        '
        'pnlCashDis
        '
        Me.pnlCashDis.Controls.Add(Me.Label33)
        Me.pnlCashDis.Controls.Add(Me.TxtCashDis)
        Me.pnlCashDis.Controls.Add(Me.Label35)
        Me.pnlCashDis.Controls.Add(Me.TxtCashDisper)
        Me.pnlCashDis.Controls.Add(Me.Label37)
        Me.pnlCashDis.Controls.Add(Me.TxtCashDison)
        Me.pnlCashDis.Location = New System.Drawing.Point(327, 3)
        Me.pnlCashDis.Name = "pnlCashDis"
        Me.pnlCashDis.Size = New System.Drawing.Size(267, 42)
        Me.pnlCashDis.TabIndex = 49
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(187, 1)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(64, 14)
        Me.Label33.TabIndex = 40
        Me.Label33.Text = "Cash Dis"
        '
        'TxtCashDis
        '
        Me.TxtCashDis.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCashDis.Font = New System.Drawing.Font("Bookman Old Style", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCashDis.Location = New System.Drawing.Point(188, 16)
        Me.TxtCashDis.MaxLength = 12
        Me.TxtCashDis.Name = "TxtCashDis"
        Me.TxtCashDis.Size = New System.Drawing.Size(76, 23)
        Me.TxtCashDis.TabIndex = 37
        Me.TxtCashDis.TabStop = False
        Me.TxtCashDis.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tt1.SetToolTip(Me.TxtCashDis, "Total Cash Discount Calculation on the basis of CASH DIS ON and CASH DIS PER.")
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(94, 1)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(89, 14)
        Me.Label35.TabIndex = 39
        Me.Label35.Text = "Cash Dis Per"
        '
        'TxtCashDisper
        '
        Me.TxtCashDisper.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCashDisper.Font = New System.Drawing.Font("Bookman Old Style", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCashDisper.Location = New System.Drawing.Point(95, 16)
        Me.TxtCashDisper.MaxLength = 12
        Me.TxtCashDisper.Name = "TxtCashDisper"
        Me.TxtCashDisper.Size = New System.Drawing.Size(91, 23)
        Me.TxtCashDisper.TabIndex = 36
        Me.TxtCashDisper.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tt1.SetToolTip(Me.TxtCashDisper, "Total Cash Discount Percent to be given on Cash Discount On Box Amount.")
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(2, 1)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(87, 14)
        Me.Label37.TabIndex = 38
        Me.Label37.Text = "Cash Dis On"
        '
        'TxtCashDison
        '
        Me.TxtCashDison.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCashDison.Font = New System.Drawing.Font("Bookman Old Style", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCashDison.Location = New System.Drawing.Point(3, 16)
        Me.TxtCashDison.MaxLength = 12
        Me.TxtCashDison.Name = "TxtCashDison"
        Me.TxtCashDison.Size = New System.Drawing.Size(89, 23)
        Me.TxtCashDison.TabIndex = 35
        Me.TxtCashDison.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tt1.SetToolTip(Me.TxtCashDison, "Cash Discount On" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Enter any amount for which Cash Dis" &
        "count Percent (Cash Dis Per Box)  to be given.")
        '
        'pnlOtherAdj
        '
        Me.pnlOtherAdj.Controls.Add(Me.Label30)
        Me.pnlOtherAdj.Controls.Add(Me.TxtOtherAdj)
        Me.pnlOtherAdj.Location = New System.Drawing.Point(600, 3)
        Me.pnlOtherAdj.Name = "pnlOtherAdj"
        Me.pnlOtherAdj.Size = New System.Drawing.Size(80, 42)
        Me.pnlOtherAdj.TabIndex = 50
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(2, 1)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(69, 14)
        Me.Label30.TabIndex = 38
        Me.Label30.Text = "Other Adj"
        '
        'TxtOtherAdj
        '
        Me.TxtOtherAdj.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtOtherAdj.Font = New System.Drawing.Font("Bookman Old Style", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOtherAdj.Location = New System.Drawing.Point(3, 16)
        Me.TxtOtherAdj.MaxLength = 12
        Me.TxtOtherAdj.Name = "TxtOtherAdj"
        Me.TxtOtherAdj.Size = New System.Drawing.Size(75, 23)
        Me.TxtOtherAdj.TabIndex = 37
        Me.TxtOtherAdj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tt1.SetToolTip(Me.TxtOtherAdj, "Any other Adjustment amount.")
        '
        'pnlROff
        '
        Me.pnlROff.Controls.Add(Me.Label24)
        Me.pnlROff.Controls.Add(Me.TxtRoundedoff)
        Me.pnlROff.Location = New System.Drawing.Point(686, 3)
        Me.pnlROff.Name = "pnlROff"
        Me.pnlROff.Size = New System.Drawing.Size(67, 42)
        Me.pnlROff.TabIndex = 51
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(3, 1)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(44, 14)
        Me.Label24.TabIndex = 40
        Me.Label24.Text = "R. Off"
        '
        'TxtRoundedoff
        '
        Me.TxtRoundedoff.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtRoundedoff.Font = New System.Drawing.Font("Bookman Old Style", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRoundedoff.Location = New System.Drawing.Point(3, 15)
        Me.TxtRoundedoff.MaxLength = 12
        Me.TxtRoundedoff.Name = "TxtRoundedoff"
        Me.TxtRoundedoff.Size = New System.Drawing.Size(60, 23)
        Me.TxtRoundedoff.TabIndex = 39
        Me.TxtRoundedoff.TabStop = False
        Me.TxtRoundedoff.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.tt1.SetToolTip(Me.TxtRoundedoff, "Rounded off amount.")
        '
        'TxtRemarks
        '
        Me.TxtRemarks.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtRemarks.Font = New System.Drawing.Font("Bookman Old Style", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRemarks.Location = New System.Drawing.Point(76, 58)
        Me.TxtRemarks.MaxLength = 100
        Me.TxtRemarks.Name = "TxtRemarks"
        Me.TxtRemarks.Size = New System.Drawing.Size(878, 23)
        Me.TxtRemarks.TabIndex = 9
        Me.tt1.SetToolTip(Me.TxtRemarks, "Remarks if any for current invoice.")
        '
        'Narration
        '
        Me.Narration.AutoSize = True
        Me.Narration.Font = New System.Drawing.Font("Bookman Old Style", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Narration.Location = New System.Drawing.Point(3, 61)
        Me.Narration.Name = "Narration"
        Me.Narration.Size = New System.Drawing.Size(72, 18)
        Me.Narration.TabIndex = 41
        Me.Narration.Text = "Narration"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnAcceptPrint)
        Me.GroupBox2.Controls.Add(Me.BtnReject)
        Me.GroupBox2.Controls.Add(Me.BtnDelete)
        Me.GroupBox2.Controls.Add(Me.BtnAccept)
        Me.GroupBox2.Location = New System.Drawing.Point(431, 473)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(531, 50)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        '
        'btnAcceptPrint
        '
        Me.btnAcceptPrint.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAcceptPrint.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAcceptPrint.Font = New System.Drawing.Font("Bookman Old Style", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAcceptPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAcceptPrint.Location = New System.Drawing.Point(136, 12)
        Me.btnAcceptPrint.Name = "btnAcceptPrint"
        Me.btnAcceptPrint.Size = New System.Drawing.Size(157, 32)
        Me.btnAcceptPrint.TabIndex = 1
        Me.btnAcceptPrint.Text = "Accept && &Print"
        Me.tt1.SetToolTip(Me.btnAcceptPrint, "Click or Press ALT+P to Accept/Modify with Print current Invoice.")
        Me.btnAcceptPrint.UseVisualStyleBackColor = True
        '
        'BtnReject
        '
        Me.BtnReject.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnReject.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtnReject.Font = New System.Drawing.Font("Bookman Old Style", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnReject.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnReject.Location = New System.Drawing.Point(414, 12)
        Me.BtnReject.Name = "BtnReject"
        Me.BtnReject.Size = New System.Drawing.Size(106, 32)
        Me.BtnReject.TabIndex = 3
        Me.BtnReject.Text = "&Reject"
        Me.tt1.SetToolTip(Me.BtnReject, "Click or Press ALT+D to Reject current Invoice.")
        Me.BtnReject.UseVisualStyleBackColor = True
        '
        'BtnDelete
        '
        Me.BtnDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnDelete.Enabled = False
        Me.BtnDelete.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtnDelete.Font = New System.Drawing.Font("Bookman Old Style", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnDelete.Location = New System.Drawing.Point(299, 12)
        Me.BtnDelete.Name = "BtnDelete"
        Me.BtnDelete.Size = New System.Drawing.Size(109, 32)
        Me.BtnDelete.TabIndex = 2
        Me.BtnDelete.Text = "&Delete"
        Me.tt1.SetToolTip(Me.BtnDelete, "Click or Press ALT+D to Delete current Invoice.")
        Me.BtnDelete.UseVisualStyleBackColor = True
        '
        'BtnAccept
        '
        Me.BtnAccept.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnAccept.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtnAccept.Font = New System.Drawing.Font("Bookman Old Style", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnAccept.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnAccept.Location = New System.Drawing.Point(6, 12)
        Me.BtnAccept.Name = "BtnAccept"
        Me.BtnAccept.Size = New System.Drawing.Size(124, 32)
        Me.BtnAccept.TabIndex = 0
        Me.BtnAccept.Text = "&Accept"
        Me.tt1.SetToolTip(Me.BtnAccept, "Click or Press ALT+A to Accept/Modify Invoice.")
        Me.BtnAccept.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'dgCurrency
        '
        Me.dgCurrency.AllowUserToAddRows = False
        Me.dgCurrency.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgCurrency.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgCurrency.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4})
        Me.dgCurrency.Location = New System.Drawing.Point(978, 238)
        Me.dgCurrency.Name = "dgCurrency"
        Me.dgCurrency.Size = New System.Drawing.Size(864, 45)
        Me.dgCurrency.TabIndex = 4
        Me.dgCurrency.Visible = False
        '
        'Column1
        '
        Me.Column1.HeaderText = "ReceiptDenomination"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 134
        '
        'Column2
        '
        Me.Column2.HeaderText = "RefundDenomination"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 132
        '
        'Column3
        '
        Me.Column3.HeaderText = "ReceiptAmt"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 87
        '
        'Column4
        '
        Me.Column4.HeaderText = "RefundAmt"
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 85
        '
        'tt1
        '
        Me.tt1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.tt1.ToolTipTitle = "Sale"
        '
        'pnNewParty
        '
        Me.pnNewParty.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pnNewParty.Location = New System.Drawing.Point(917, 1)
        Me.pnNewParty.Name = "pnNewParty"
        Me.pnNewParty.Size = New System.Drawing.Size(16, 16)
        Me.pnNewParty.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pnNewParty.TabIndex = 88
        Me.pnNewParty.TabStop = False
        Me.tt1.SetToolTip(Me.pnNewParty, "Click here to make new Party")
        Me.pnNewParty.Visible = False
        '
        'pbNewProduct
        '
        Me.pbNewProduct.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbNewProduct.Location = New System.Drawing.Point(897, 0)
        Me.pbNewProduct.Name = "pbNewProduct"
        Me.pbNewProduct.Size = New System.Drawing.Size(16, 16)
        Me.pbNewProduct.TabIndex = 89
        Me.pbNewProduct.TabStop = False
        Me.tt1.SetToolTip(Me.pbNewProduct, "Click here to make new Product.")
        Me.pbNewProduct.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.ContextMenuStrip = Me.cmsSettings
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Location = New System.Drawing.Point(936, 1)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 85
        Me.PictureBox1.TabStop = False
        Me.tt1.SetToolTip(Me.PictureBox1, "Rigth Click to set settings.")
        '
        'cmsSettings
        '
        Me.cmsSettings.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_Main_ProductRelatedSetting, Me.OtherSettingsToolStripMenuItem})
        Me.cmsSettings.Name = "cmsSettings"
        Me.cmsSettings.Size = New System.Drawing.Size(207, 48)
        '
        'tsm_Main_ProductRelatedSetting
        '
        Me.tsm_Main_ProductRelatedSetting.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmi_P_MRP, Me.tsmi_P_FREE, Me.tsmi_P_DISPER, Me.tsmi_P_DISRS, Me.tsmi_P_TAXPLAN, Me.ToolStripSeparator1, Me.tsmi_P_DiscountAmount, Me.tsmi_P_TaxAmount, Me.tsmi_P_NetRate, Me.tsmi_P_NetAmount, Me.tsmi_P_ProductCode, Me.tsmi_P_ProductPosition})
        Me.tsm_Main_ProductRelatedSetting.Name = "tsm_Main_ProductRelatedSetting"
        Me.tsm_Main_ProductRelatedSetting.Size = New System.Drawing.Size(206, 22)
        Me.tsm_Main_ProductRelatedSetting.Text = "Product Related Settings."
        '
        'tsmi_P_MRP
        '
        Me.tsmi_P_MRP.Name = "tsmi_P_MRP"
        Me.tsmi_P_MRP.Size = New System.Drawing.Size(200, 22)
        Me.tsmi_P_MRP.Text = "Show MRP"
        '
        'tsmi_P_FREE
        '
        Me.tsmi_P_FREE.Name = "tsmi_P_FREE"
        Me.tsmi_P_FREE.Size = New System.Drawing.Size(200, 22)
        Me.tsmi_P_FREE.Text = "Show FREE"
        '
        'tsmi_P_DISPER
        '
        Me.tsmi_P_DISPER.Name = "tsmi_P_DISPER"
        Me.tsmi_P_DISPER.Size = New System.Drawing.Size(200, 22)
        Me.tsmi_P_DISPER.Text = "Show Disc%"
        '
        'tsmi_P_DISRS
        '
        Me.tsmi_P_DISRS.Name = "tsmi_P_DISRS"
        Me.tsmi_P_DISRS.Size = New System.Drawing.Size(200, 22)
        Me.tsmi_P_DISRS.Text = "Show Dis(RS)"
        '
        'tsmi_P_TAXPLAN
        '
        Me.tsmi_P_TAXPLAN.Name = "tsmi_P_TAXPLAN"
        Me.tsmi_P_TAXPLAN.Size = New System.Drawing.Size(200, 22)
        Me.tsmi_P_TAXPLAN.Text = "Show TaxPlan"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(197, 6)
        '
        'tsmi_P_DiscountAmount
        '
        Me.tsmi_P_DiscountAmount.Name = "tsmi_P_DiscountAmount"
        Me.tsmi_P_DiscountAmount.Size = New System.Drawing.Size(200, 22)
        Me.tsmi_P_DiscountAmount.Text = "Show Discount Amount"
        '
        'tsmi_P_TaxAmount
        '
        Me.tsmi_P_TaxAmount.Name = "tsmi_P_TaxAmount"
        Me.tsmi_P_TaxAmount.Size = New System.Drawing.Size(200, 22)
        Me.tsmi_P_TaxAmount.Text = "Show Tax Amount"
        '
        'tsmi_P_NetRate
        '
        Me.tsmi_P_NetRate.Name = "tsmi_P_NetRate"
        Me.tsmi_P_NetRate.Size = New System.Drawing.Size(200, 22)
        Me.tsmi_P_NetRate.Text = "Show Net Rate"
        '
        'tsmi_P_NetAmount
        '
        Me.tsmi_P_NetAmount.Name = "tsmi_P_NetAmount"
        Me.tsmi_P_NetAmount.Size = New System.Drawing.Size(200, 22)
        Me.tsmi_P_NetAmount.Text = "Show Net Amount"
        '
        'tsmi_P_ProductCode
        '
        Me.tsmi_P_ProductCode.Name = "tsmi_P_ProductCode"
        Me.tsmi_P_ProductCode.Size = New System.Drawing.Size(200, 22)
        Me.tsmi_P_ProductCode.Text = "Show Product Code"
        '
        'tsmi_P_ProductPosition
        '
        Me.tsmi_P_ProductPosition.Name = "tsmi_P_ProductPosition"
        Me.tsmi_P_ProductPosition.Size = New System.Drawing.Size(200, 22)
        Me.tsmi_P_ProductPosition.Text = "Show Product Position"
        '
        'OtherSettingsToolStripMenuItem
        '
        Me.OtherSettingsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmi_SICD, Me.tsmi_SOA})
        Me.OtherSettingsToolStripMenuItem.Name = "OtherSettingsToolStripMenuItem"
        Me.OtherSettingsToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.OtherSettingsToolStripMenuItem.Text = "Other Settings"
        '
        'tsmi_SICD
        '
        Me.tsmi_SICD.Name = "tsmi_SICD"
        Me.tsmi_SICD.Size = New System.Drawing.Size(223, 22)
        Me.tsmi_SICD.Text = "Show Invoice Cash Discount"
        '
        'tsmi_SOA
        '
        Me.tsmi_SOA.Name = "tsmi_SOA"
        Me.tsmi_SOA.Size = New System.Drawing.Size(223, 22)
        Me.tsmi_SOA.Text = "Show Other ADJ"
        '
        'lblWindowID
        '
        Me.lblWindowID.AutoSize = True
        Me.lblWindowID.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblWindowID.Location = New System.Drawing.Point(975, 9)
        Me.lblWindowID.Name = "lblWindowID"
        Me.lblWindowID.Size = New System.Drawing.Size(13, 13)
        Me.lblWindowID.TabIndex = 5
        Me.lblWindowID.Text = "0"
        Me.lblWindowID.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.pnNewParty)
        Me.Panel1.Controls.Add(Me.pbNewProduct)
        Me.Panel1.Controls.Add(Me.lblItemRowNo)
        Me.Panel1.Controls.Add(Me.LblIItems)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Location = New System.Drawing.Point(4, 366)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(960, 20)
        Me.Panel1.TabIndex = 85
        '
        'lblItemRowNo
        '
        Me.lblItemRowNo.AutoSize = True
        Me.lblItemRowNo.Font = New System.Drawing.Font("Bookman Old Style", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItemRowNo.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblItemRowNo.Location = New System.Drawing.Point(346, 1)
        Me.lblItemRowNo.Name = "lblItemRowNo"
        Me.lblItemRowNo.Size = New System.Drawing.Size(17, 16)
        Me.lblItemRowNo.TabIndex = 86
        Me.lblItemRowNo.Text = "0"
        '
        'LblIItems
        '
        Me.LblIItems.AutoSize = True
        Me.LblIItems.Font = New System.Drawing.Font("Bookman Old Style", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblIItems.ForeColor = System.Drawing.Color.DarkBlue
        Me.LblIItems.Location = New System.Drawing.Point(90, 1)
        Me.LblIItems.Name = "LblIItems"
        Me.LblIItems.Size = New System.Drawing.Size(17, 16)
        Me.LblIItems.TabIndex = 86
        Me.LblIItems.Text = "0"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Bookman Old Style", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label11.Location = New System.Drawing.Point(251, -1)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(94, 18)
        Me.Label11.TabIndex = 87
        Me.Label11.Text = "Item Row No:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Bookman Old Style", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label16.Location = New System.Drawing.Point(1, -1)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(90, 18)
        Me.Label16.TabIndex = 87
        Me.Label16.Text = "No. of Items:"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.tssStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 543)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(974, 22)
        Me.StatusStrip1.TabIndex = 86
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripStatusLabel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(31, 17)
        Me.ToolStripStatusLabel1.Text = "Sale"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripStatusLabel2.ForeColor = System.Drawing.Color.Silver
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(10, 17)
        Me.ToolStripStatusLabel2.Text = "|"
        '
        'tssStatus
        '
        Me.tssStatus.BackColor = System.Drawing.SystemColors.Control
        Me.tssStatus.Name = "tssStatus"
        Me.tssStatus.Size = New System.Drawing.Size(16, 17)
        Me.tssStatus.Text = "..."
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(1001, 53)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(70, 20)
        Me.TextBox2.TabIndex = 88
        Me.TextBox2.Visible = False
        '
        'txtPrd
        '
        Me.txtPrd.BackColor = System.Drawing.Color.Yellow
        Me.txtPrd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPrd.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrd.Location = New System.Drawing.Point(1001, 123)
        Me.txtPrd.Name = "txtPrd"
        Me.txtPrd.Size = New System.Drawing.Size(165, 24)
        Me.txtPrd.TabIndex = 91
        Me.txtPrd.Visible = False
        '
        'lblTips
        '
        Me.lblTips.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblTips.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTips.Location = New System.Drawing.Point(7, 474)
        Me.lblTips.Name = "lblTips"
        Me.lblTips.Size = New System.Drawing.Size(415, 69)
        Me.lblTips.TabIndex = 93
        '
        'pmsFrmSale
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(974, 565)
        Me.Controls.Add(Me.lblTips)
        Me.Controls.Add(Me.txtPrd)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblWindowID)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.dgCurrency)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "pmsFrmSale"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "SALE"
        Me.Text = "SALE INVOICE"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.pnlTotal.ResumeLayout(False)
        Me.pnlTotal.PerformLayout()
        Me.pnlTax.ResumeLayout(False)
        Me.pnlTax.PerformLayout()
        Me.pnlProdDisc.ResumeLayout(False)
        Me.pnlProdDisc.PerformLayout()
        Me.pnlCashDis.ResumeLayout(False)
        Me.pnlCashDis.PerformLayout()
        Me.pnlOtherAdj.ResumeLayout(False)
        Me.pnlOtherAdj.PerformLayout()
        Me.pnlROff.ResumeLayout(False)
        Me.pnlROff.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.dgCurrency, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnNewParty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbNewProduct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsSettings.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
