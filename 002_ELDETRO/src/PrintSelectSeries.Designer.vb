Partial Class PrintSelectSeries
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim DataGridViewCellStyle46 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle48 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle47 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrintSelectSeries))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.chSendMail = New System.Windows.Forms.CheckBox
		Me.txtTime = New System.Windows.Forms.MaskedTextBox
		Me.txtTime2 = New System.Windows.Forms.MaskedTextBox
		Me.Text3 = New System.Windows.Forms.MaskedTextBox
		Me.Text4 = New System.Windows.Forms.MaskedTextBox
		Me.txt_company = New System.Windows.Forms.TextBox
		Me.txt_party = New System.Windows.Forms.TextBox
		Me.cmb_hqtr = New System.Windows.Forms.TextBox
		Me.cmb_salesman = New System.Windows.Forms.TextBox
		Me.Command3 = New System.Windows.Forms.Button
		Me.Command1 = New System.Windows.Forms.Button
		Me.Command2 = New System.Windows.Forms.Button
		Me.Label4 = New System.Windows.Forms.Label
		Me.cmb_PrintType = New System.Windows.Forms.TextBox
		Me.cmb_series = New System.Windows.Forms.TextBox
		Me.BtnOk = New System.Windows.Forms.Button
		Me.Command4 = New System.Windows.Forms.Button
		Me.txtFileformate = New System.Windows.Forms.TextBox
		Me.btnSetting = New System.Windows.Forms.Button
		Me.Txtcomp = New System.Windows.Forms.TextBox
		Me.Text2 = New System.Windows.Forms.TextBox
		Me.Text1 = New System.Windows.Forms.TextBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label9 = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me.Label10 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.DataGridView1 = New System.Windows.Forms.DataGridView
		Me.Column1 = New System.Windows.Forms.DataGridViewCheckBoxColumn
		Me.clmSMS = New System.Windows.Forms.DataGridViewImageColumn
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.Printbtn = New System.Windows.Forms.RadioButton
		Me.rbSMS = New System.Windows.Forms.RadioButton
		Me.rbMail = New System.Windows.Forms.RadioButton
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.Panel2 = New System.Windows.Forms.Panel
		Me.Panel3 = New System.Windows.Forms.Panel
		Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker
		Me.PictureBox3 = New System.Windows.Forms.PictureBox
		Me.Label11 = New System.Windows.Forms.Label
		Me.cmb_hqtrno = New System.Windows.Forms.TextBox
		Me.cmb_salesmanno = New System.Windows.Forms.TextBox
		Me.cmb_seriesno = New System.Windows.Forms.TextBox
		Me.Panel5 = New System.Windows.Forms.Panel
		Me.lblTotRec = New System.Windows.Forms.Label
		Me.cbMailWithCSV = New System.Windows.Forms.CheckBox
		Me.Panel4 = New System.Windows.Forms.Panel
		Me.Panel6 = New System.Windows.Forms.Panel
		Me.cbOneInvoicePerPrint = New System.Windows.Forms.CheckBox
		Me.btnVerfy = New System.Windows.Forms.Button
		Me.Label14 = New System.Windows.Forms.Label
		Me.Panel7 = New System.Windows.Forms.Panel
		Me.rbEInv = New System.Windows.Forms.RadioButton
		Me.rbCsv = New System.Windows.Forms.RadioButton
		Me.rbCSVFile = New System.Windows.Forms.RadioButton
		Me.rbEWay = New System.Windows.Forms.RadioButton
		Me.lblSign = New System.Windows.Forms.Label
		Me.rbGodownCsv = New System.Windows.Forms.RadioButton
		Me.rbXmlFile = New System.Windows.Forms.RadioButton
		Me.rbMailCSV = New System.Windows.Forms.RadioButton
		Me.RadioButton1 = New System.Windows.Forms.RadioButton
		Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
		Me.Panel8 = New System.Windows.Forms.Panel
		Me.PnlDateRange = New System.Windows.Forms.Panel
		Me.Label12 = New System.Windows.Forms.Label
		Me.Label13 = New System.Windows.Forms.Label
		Me.pnlParty = New System.Windows.Forms.Panel
		Me.pnlSalesMan = New System.Windows.Forms.Panel
		Me.pnlHeadQtr = New System.Windows.Forms.Panel
		Me.pnlBillSeries = New System.Windows.Forms.Panel
		Me.pnlFileformat = New System.Windows.Forms.Panel
		Me.Label16 = New System.Windows.Forms.Label
		Me.Panel14 = New System.Windows.Forms.Panel
		Me.LblNote = New System.Windows.Forms.Label
		Me.pnlEWayWarning = New System.Windows.Forms.Panel
		Me.lblEWayWarningTitle = New System.Windows.Forms.Label
		Me.txtEWayWarning = New System.Windows.Forms.TextBox
		Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
		Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
		Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
		Me.tssMsg = New System.Windows.Forms.ToolStripStatusLabel
		Me.tspProg = New System.Windows.Forms.ToolStripProgressBar
		Me.tssProgPer = New System.Windows.Forms.ToolStripStatusLabel
		Me.pnlOutputFolder = New System.Windows.Forms.Panel
		Me.lblOutputFolder = New System.Windows.Forms.Label
		Me.txtOutputFolder = New System.Windows.Forms.TextBox
		Me.btnOpenOutputFolder = New System.Windows.Forms.Button
		Me.cmbRecentExportFile = New System.Windows.Forms.ComboBox
		Me.btnOpenExportFile = New System.Windows.Forms.Button
		Me.btnWhatsAppExport = New System.Windows.Forms.Button
		Me.lblWhatsAppExportNo = New System.Windows.Forms.Label
		Me.lblWhatsAppCountryCode = New System.Windows.Forms.Label
		Me.txtWhatsAppExportNo = New System.Windows.Forms.TextBox
		Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
		Me.lblGridSearch2 = New System.Windows.Forms.Label
		Me.chkSelectAll = New System.Windows.Forms.CheckBox
		CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Panel4.SuspendLayout()
		Me.Panel6.SuspendLayout()
		Me.Panel7.SuspendLayout()
		Me.FlowLayoutPanel1.SuspendLayout()
		Me.Panel8.SuspendLayout()
		Me.PnlDateRange.SuspendLayout()
		Me.pnlParty.SuspendLayout()
		Me.pnlSalesMan.SuspendLayout()
		Me.pnlHeadQtr.SuspendLayout()
		Me.pnlBillSeries.SuspendLayout()
		Me.pnlFileformat.SuspendLayout()
		Me.Panel14.SuspendLayout()
		Me.pnlEWayWarning.SuspendLayout()
		Me.StatusStrip1.SuspendLayout()
		Me.SuspendLayout()
		'
		'ToolTip1
		'
		Me.ToolTip1.IsBalloon = True
		Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
		Me.ToolTip1.ToolTipTitle = "Multi Tasking"
		'
		'chSendMail
		'
		Me.chSendMail.Cursor = System.Windows.Forms.Cursors.Default
		Me.chSendMail.Font = New System.Drawing.Font("Arial", 9.0!)
		Me.chSendMail.Location = New System.Drawing.Point(119, 442)
		Me.chSendMail.Name = "chSendMail"
		Me.chSendMail.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chSendMail.Size = New System.Drawing.Size(86, 23)
		Me.chSendMail.TabIndex = 26
		Me.chSendMail.TabStop = False
		Me.chSendMail.Text = "SEN&DMAIL"
		Me.ToolTip1.SetToolTip(Me.chSendMail, "Check TRUE if want to Send SMS or Check FALSE if do not want to send sms.")
		Me.chSendMail.Visible = False
		'
		'txtTime
		'
		Me.txtTime.AllowPromptAsInput = False
		Me.txtTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtTime.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold)
		Me.txtTime.Location = New System.Drawing.Point(226, 23)
		Me.txtTime.Mask = "##:## ??"
		Me.txtTime.Name = "txtTime"
		Me.txtTime.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
		Me.txtTime.Size = New System.Drawing.Size(82, 22)
		Me.txtTime.TabIndex = 1
		Me.ToolTip1.SetToolTip(Me.txtTime, "Enter Invoice Time [MM:HH AM/PM]")
		'
		'txtTime2
		'
		Me.txtTime2.AllowPromptAsInput = False
		Me.txtTime2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtTime2.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold)
		Me.txtTime2.Location = New System.Drawing.Point(226, 52)
		Me.txtTime2.Mask = "##:## ??"
		Me.txtTime2.Name = "txtTime2"
		Me.txtTime2.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
		Me.txtTime2.Size = New System.Drawing.Size(82, 22)
		Me.txtTime2.TabIndex = 3
		Me.ToolTip1.SetToolTip(Me.txtTime2, "Enter Invoice Time [MM:HH AM/PM]")
		'
		'Text3
		'
		Me.Text3.AllowPromptAsInput = False
		Me.Text3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Text3.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text3.Location = New System.Drawing.Point(116, 22)
		Me.Text3.Mask = "##/##/####"
		Me.Text3.Name = "Text3"
		Me.Text3.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
		Me.Text3.Size = New System.Drawing.Size(94, 22)
		Me.Text3.TabIndex = 0
		Me.ToolTip1.SetToolTip(Me.Text3, "Invoice Date In dd/MM/yyyy.")
		'
		'Text4
		'
		Me.Text4.AllowPromptAsInput = False
		Me.Text4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Text4.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text4.Location = New System.Drawing.Point(116, 52)
		Me.Text4.Mask = "##/##/####"
		Me.Text4.Name = "Text4"
		Me.Text4.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
		Me.Text4.Size = New System.Drawing.Size(93, 22)
		Me.Text4.TabIndex = 2
		Me.ToolTip1.SetToolTip(Me.Text4, "Invoice Date In dd/MM/yyyy.")
		'
		'txt_company
		'
		Me.txt_company.BackColor = System.Drawing.Color.White
		Me.txt_company.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txt_company.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txt_company.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.txt_company.Location = New System.Drawing.Point(72, 414)
		Me.txt_company.Name = "txt_company"
		Me.txt_company.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txt_company.Size = New System.Drawing.Size(55, 22)
		Me.txt_company.TabIndex = 7
		Me.ToolTip1.SetToolTip(Me.txt_company, "Press Enter Or Dubble Click To Select Company.")
		Me.txt_company.Visible = False
		'
		'txt_party
		'
		Me.txt_party.AcceptsReturn = True
		Me.txt_party.BackColor = System.Drawing.Color.White
		Me.txt_party.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txt_party.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txt_party.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.txt_party.Location = New System.Drawing.Point(116, 5)
		Me.txt_party.Name = "txt_party"
		Me.txt_party.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txt_party.Size = New System.Drawing.Size(194, 22)
		Me.txt_party.TabIndex = 0
		Me.ToolTip1.SetToolTip(Me.txt_party, "Press Enter Or Dubble Click To Select Party.")
		'
		'cmb_hqtr
		'
		Me.cmb_hqtr.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.cmb_hqtr.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.cmb_hqtr.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.cmb_hqtr.Location = New System.Drawing.Point(116, 4)
		Me.cmb_hqtr.Name = "cmb_hqtr"
		Me.cmb_hqtr.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmb_hqtr.Size = New System.Drawing.Size(194, 22)
		Me.cmb_hqtr.TabIndex = 0
		Me.ToolTip1.SetToolTip(Me.cmb_hqtr, "Please Select Hqtr.")
		'
		'cmb_salesman
		'
		Me.cmb_salesman.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.cmb_salesman.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.cmb_salesman.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.cmb_salesman.Location = New System.Drawing.Point(116, 4)
		Me.cmb_salesman.Name = "cmb_salesman"
		Me.cmb_salesman.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmb_salesman.Size = New System.Drawing.Size(194, 22)
		Me.cmb_salesman.TabIndex = 0
		Me.ToolTip1.SetToolTip(Me.cmb_salesman, "Please Select SalesMan.")
		'
		'Command3
		'
		Me.Command3.BackColor = System.Drawing.Color.Transparent
		Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command3.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.Command3.Location = New System.Drawing.Point(40, 431)
		Me.Command3.Name = "Command3"
		Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command3.Size = New System.Drawing.Size(81, 25)
		Me.Command3.TabIndex = 25
		Me.Command3.Text = "&SendMail"
		Me.ToolTip1.SetToolTip(Me.Command3, "Press Alt+S To Send Mail.")
		Me.Command3.UseVisualStyleBackColor = False
		Me.Command3.Visible = False
		'
		'Command1
		'
		Me.Command1.BackColor = System.Drawing.Color.GreenYellow
		Me.Command1.Cursor = System.Windows.Forms.Cursors.Hand
		Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
		Me.Command1.Image = My.Resources.Resources.lefttoright
		Me.Command1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Command1.Location = New System.Drawing.Point(511, 4)
		Me.Command1.Name = "Command1"
		Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command1.Size = New System.Drawing.Size(96, 25)
		Me.Command1.TabIndex = 0
		Me.Command1.Text = "&Accept"
		Me.ToolTip1.SetToolTip(Me.Command1, "Press Alt+A To Proceed Request.")
		Me.Command1.UseVisualStyleBackColor = False
		'
		'Command2
		'
		Me.Command2.BackColor = System.Drawing.Color.Transparent
		Me.Command2.Cursor = System.Windows.Forms.Cursors.Hand
		Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command2.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.Command2.Image = My.Resources.Resources.remove_icon_small
		Me.Command2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Command2.Location = New System.Drawing.Point(623, 4)
		Me.Command2.Name = "Command2"
		Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command2.Size = New System.Drawing.Size(96, 25)
		Me.Command2.TabIndex = 1
		Me.Command2.Text = "&Close"
		Me.ToolTip1.SetToolTip(Me.Command2, "Press Alt+C To Close. ")
		Me.Command2.UseVisualStyleBackColor = False
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
		Me.Label4.Location = New System.Drawing.Point(3, 4)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(74, 16)
		Me.Label4.TabIndex = 12
		Me.Label4.Text = "Entry Type"
		Me.ToolTip1.SetToolTip(Me.Label4, "Please Select Print Type.")
		'
		'cmb_PrintType
		'
		Me.cmb_PrintType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.cmb_PrintType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.cmb_PrintType.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.cmb_PrintType.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.cmb_PrintType.Location = New System.Drawing.Point(116, 2)
		Me.cmb_PrintType.Name = "cmb_PrintType"
		Me.cmb_PrintType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmb_PrintType.Size = New System.Drawing.Size(194, 22)
		Me.cmb_PrintType.TabIndex = 0
		Me.cmb_PrintType.Text = "Sale"
		Me.ToolTip1.SetToolTip(Me.cmb_PrintType, "Please Select Print Type.")
		'
		'cmb_series
		'
		Me.cmb_series.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.cmb_series.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.cmb_series.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.cmb_series.Location = New System.Drawing.Point(116, 5)
		Me.cmb_series.Name = "cmb_series"
		Me.cmb_series.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmb_series.Size = New System.Drawing.Size(194, 22)
		Me.cmb_series.TabIndex = 0
		Me.ToolTip1.SetToolTip(Me.cmb_series, "Please Select Series.")
		'
		'BtnOk
		'
		Me.BtnOk.BackColor = System.Drawing.Color.GreenYellow
		Me.BtnOk.Cursor = System.Windows.Forms.Cursors.Hand
		Me.BtnOk.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.BtnOk.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
		Me.BtnOk.Image = My.Resources.Resources.completeclear
		Me.BtnOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BtnOk.Location = New System.Drawing.Point(152, 4)
		Me.BtnOk.Name = "BtnOk"
		Me.BtnOk.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BtnOk.Size = New System.Drawing.Size(157, 26)
		Me.BtnOk.TabIndex = 0
		Me.BtnOk.Text = "Sh&Ow Records"
		Me.ToolTip1.SetToolTip(Me.BtnOk, "Press To Load Data.")
		Me.BtnOk.UseVisualStyleBackColor = False
		'
		'Command4
		'
		Me.Command4.BackColor = System.Drawing.Color.GreenYellow
		Me.Command4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command4.Location = New System.Drawing.Point(391, 4)
		Me.Command4.Name = "Command4"
		Me.Command4.Size = New System.Drawing.Size(113, 25)
		Me.Command4.TabIndex = 2
		Me.Command4.Text = "&Goto Container"
		Me.ToolTip1.SetToolTip(Me.Command4, "Press Alt+G To Proceed Request.")
		Me.Command4.UseVisualStyleBackColor = False
		Me.Command4.Visible = False
		'
		'txtFileformate
		'
		Me.txtFileformate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtFileformate.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtFileformate.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.txtFileformate.Location = New System.Drawing.Point(174, 2)
		Me.txtFileformate.Name = "txtFileformate"
		Me.txtFileformate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtFileformate.Size = New System.Drawing.Size(136, 22)
		Me.txtFileformate.TabIndex = 14
		Me.ToolTip1.SetToolTip(Me.txtFileformate, "Please Select Print Type.")
		'
		'btnSetting
		'
		Me.btnSetting.BackColor = System.Drawing.Color.IndianRed
		Me.btnSetting.Cursor = System.Windows.Forms.Cursors.Hand
		Me.btnSetting.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.btnSetting.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
		Me.btnSetting.Image = My.Resources.Resources.lefttoright
		Me.btnSetting.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnSetting.Location = New System.Drawing.Point(289, 4)
		Me.btnSetting.Name = "btnSetting"
		Me.btnSetting.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnSetting.Size = New System.Drawing.Size(96, 25)
		Me.btnSetting.TabIndex = 14
		Me.btnSetting.Text = "&Setting"
		Me.ToolTip1.SetToolTip(Me.btnSetting, "Press Alt+A To Proceed Request.")
		Me.btnSetting.UseVisualStyleBackColor = False
		Me.btnSetting.Visible = False
		'
		'Txtcomp
		'
		Me.Txtcomp.AcceptsReturn = True
		Me.Txtcomp.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Txtcomp.Location = New System.Drawing.Point(600, 123)
		Me.Txtcomp.Name = "Txtcomp"
		Me.Txtcomp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Txtcomp.Size = New System.Drawing.Size(17, 20)
		Me.Txtcomp.TabIndex = 24
		Me.Txtcomp.TabStop = False
		Me.Txtcomp.Text = "Text5"
		'
		'Text2
		'
		Me.Text2.AcceptsReturn = True
		Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text2.Location = New System.Drawing.Point(640, 99)
		Me.Text2.Name = "Text2"
		Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text2.Size = New System.Drawing.Size(49, 20)
		Me.Text2.TabIndex = 22
		Me.Text2.TabStop = False
		Me.Text2.Text = "Text2"
		'
		'Text1
		'
		Me.Text1.AcceptsReturn = True
		Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text1.Location = New System.Drawing.Point(640, 147)
		Me.Text1.Name = "Text1"
		Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text1.Size = New System.Drawing.Size(33, 20)
		Me.Text1.TabIndex = 21
		Me.Text1.TabStop = False
		Me.Text1.Text = "Text1"
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.Label2.Location = New System.Drawing.Point(3, 24)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(101, 16)
		Me.Label2.TabIndex = 12
		Me.Label2.Text = "From Date/Time"
		'
		'Label9
		'
		Me.Label9.AutoSize = True
		Me.Label9.BackColor = System.Drawing.Color.Transparent
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.Label9.Location = New System.Drawing.Point(3, 54)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(84, 16)
		Me.Label9.TabIndex = 12
		Me.Label9.Text = "To Date/Time"
		'
		'Label8
		'
		Me.Label8.AutoSize = True
		Me.Label8.BackColor = System.Drawing.Color.Transparent
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.Label8.Location = New System.Drawing.Point(3, 7)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(39, 16)
		Me.Label8.TabIndex = 12
		Me.Label8.Text = "Party"
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.Label5.Location = New System.Drawing.Point(3, 7)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(66, 16)
		Me.Label5.TabIndex = 12
		Me.Label5.Text = "SalesMan"
		'
		'Label7
		'
		Me.Label7.AutoSize = True
		Me.Label7.BackColor = System.Drawing.Color.Transparent
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.Label7.Location = New System.Drawing.Point(3, 8)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(67, 16)
		Me.Label7.TabIndex = 12
		Me.Label7.Text = "Bill Series"
		'
		'Label10
		'
		Me.Label10.AutoSize = True
		Me.Label10.BackColor = System.Drawing.Color.Transparent
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.Label10.Location = New System.Drawing.Point(3, 8)
		Me.Label10.Name = "Label10"
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(56, 16)
		Me.Label10.TabIndex = 12
		Me.Label10.Text = "HeadQtr"
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.Label1.Location = New System.Drawing.Point(3, 414)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(63, 16)
		Me.Label1.TabIndex = 12
		Me.Label1.Text = "Company"
		Me.Label1.Visible = False
		'
		'DataGridView1
		'
		Me.DataGridView1.AllowUserToAddRows = False
		Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
		DataGridViewCellStyle46.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle46.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle46.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle46.ForeColor = System.Drawing.SystemColors.WindowText
		DataGridViewCellStyle46.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle46.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle46.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle46
		Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.clmSMS})
		DataGridViewCellStyle48.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle48.BackColor = System.Drawing.SystemColors.Window
		DataGridViewCellStyle48.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle48.ForeColor = System.Drawing.SystemColors.ControlText
		DataGridViewCellStyle48.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle48.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle48.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
		Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle48
		Me.DataGridView1.GridColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.DataGridView1.Location = New System.Drawing.Point(0, 2)
		Me.DataGridView1.Name = "DataGridView1"
		Me.DataGridView1.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle47.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle47.BackColor = System.Drawing.Color.GreenYellow
		DataGridViewCellStyle47.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle47.ForeColor = System.Drawing.SystemColors.WindowText
		DataGridViewCellStyle47.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle47.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle47.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle47
		Me.DataGridView1.RowHeadersWidth = 18
		Me.DataGridView1.RowTemplate.Height = 20
		Me.DataGridView1.Size = New System.Drawing.Size(735, 355)
		Me.DataGridView1.TabIndex = 0
		'
		'Column1
		'
		Me.Column1.FillWeight = 30.0!
		Me.Column1.HeaderText = ""
		Me.Column1.Name = "Column1"
		Me.Column1.Width = 30
		'
		'clmSMS
		'
		Me.clmSMS.HeaderText = ""
		Me.clmSMS.Image = My.Resources.Resources.showsms
		Me.clmSMS.Name = "clmSMS"
		Me.clmSMS.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
		Me.clmSMS.Width = 50
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.White
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
		Me.Label3.Location = New System.Drawing.Point(198, 445)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(42, 20)
		Me.Label3.TabIndex = 17
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Label3.Visible = False
		'
		'Label6
		'
		Me.Label6.AutoSize = True
		Me.Label6.BackColor = System.Drawing.Color.Transparent
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
		Me.Label6.Location = New System.Drawing.Point(7, 7)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(54, 16)
		Me.Label6.TabIndex = 27
		Me.Label6.Text = "Activity"
		'
		'Printbtn
		'
		Me.Printbtn.Appearance = System.Windows.Forms.Appearance.Button
		Me.Printbtn.Checked = True
		Me.Printbtn.Cursor = System.Windows.Forms.Cursors.Hand
		Me.Printbtn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.Printbtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Printbtn.Image = My.Resources.Resources.print2
		Me.Printbtn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Printbtn.Location = New System.Drawing.Point(125, 1)
		Me.Printbtn.Name = "Printbtn"
		Me.Printbtn.Size = New System.Drawing.Size(62, 27)
		Me.Printbtn.TabIndex = 0
		Me.Printbtn.TabStop = True
		Me.Printbtn.Text = "&Print"
		Me.Printbtn.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.Printbtn.UseVisualStyleBackColor = True
		'
		'rbSMS
		'
		Me.rbSMS.Appearance = System.Windows.Forms.Appearance.Button
		Me.rbSMS.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.rbSMS.Cursor = System.Windows.Forms.Cursors.Hand
		Me.rbSMS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.rbSMS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.rbSMS.Image = My.Resources.Resources.mobile_icon
		Me.rbSMS.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.rbSMS.Location = New System.Drawing.Point(188, 1)
		Me.rbSMS.Name = "rbSMS"
		Me.rbSMS.Size = New System.Drawing.Size(60, 27)
		Me.rbSMS.TabIndex = 1
		Me.rbSMS.Text = "&SMS"
		Me.rbSMS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.rbSMS.UseVisualStyleBackColor = False
		'
		'rbMail
		'
		Me.rbMail.Appearance = System.Windows.Forms.Appearance.Button
		Me.rbMail.Cursor = System.Windows.Forms.Cursors.Hand
		Me.rbMail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.rbMail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.rbMail.Image = My.Resources.Resources.email
		Me.rbMail.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.rbMail.Location = New System.Drawing.Point(249, 1)
		Me.rbMail.Name = "rbMail"
		Me.rbMail.Size = New System.Drawing.Size(62, 27)
		Me.rbMail.TabIndex = 2
		Me.rbMail.Text = "&Mail"
		Me.rbMail.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.rbMail.UseVisualStyleBackColor = True
		'
		'Panel1
		'
		Me.Panel1.BackColor = System.Drawing.Color.Gray
		Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Panel1.Location = New System.Drawing.Point(156, 404)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(613, 1)
		Me.Panel1.TabIndex = 31
		Me.Panel1.Visible = False
		'
		'Panel2
		'
		Me.Panel2.BackColor = System.Drawing.Color.Gray
		Me.Panel2.Location = New System.Drawing.Point(156, 458)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(602, 1)
		Me.Panel2.TabIndex = 32
		Me.Panel2.Visible = False
		'
		'Panel3
		'
		Me.Panel3.BackColor = System.Drawing.Color.Black
		Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Panel3.Location = New System.Drawing.Point(-14, 30)
		Me.Panel3.Name = "Panel3"
		Me.Panel3.Size = New System.Drawing.Size(613, 1)
		Me.Panel3.TabIndex = 33
		Me.Panel3.Visible = False
		'
		'PictureBox3
		'
		Me.PictureBox3.BackgroundImage = My.Resources.Resources.multiwork
		Me.PictureBox3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
		Me.PictureBox3.Location = New System.Drawing.Point(4, 4)
		Me.PictureBox3.Name = "PictureBox3"
		Me.PictureBox3.Size = New System.Drawing.Size(31, 24)
		Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
		Me.PictureBox3.TabIndex = 37
		Me.PictureBox3.TabStop = False
		'
		'Label11
		'
		Me.Label11.AutoSize = True
		Me.Label11.BackColor = System.Drawing.Color.Transparent
		Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label11.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label11.ForeColor = System.Drawing.Color.Black
		Me.Label11.Location = New System.Drawing.Point(48, 5)
		Me.Label11.Name = "Label11"
		Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label11.Size = New System.Drawing.Size(190, 22)
		Me.Label11.TabIndex = 38
		Me.Label11.Text = "Multi Tasking Utility"
		'
		'cmb_hqtrno
		'
		Me.cmb_hqtrno.AcceptsReturn = True
		Me.cmb_hqtrno.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.cmb_hqtrno.Location = New System.Drawing.Point(77, 5)
		Me.cmb_hqtrno.Name = "cmb_hqtrno"
		Me.cmb_hqtrno.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmb_hqtrno.Size = New System.Drawing.Size(33, 20)
		Me.cmb_hqtrno.TabIndex = 39
		Me.cmb_hqtrno.TabStop = False
		Me.cmb_hqtrno.Visible = False
		'
		'cmb_salesmanno
		'
		Me.cmb_salesmanno.AcceptsReturn = True
		Me.cmb_salesmanno.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.cmb_salesmanno.Location = New System.Drawing.Point(624, 234)
		Me.cmb_salesmanno.Name = "cmb_salesmanno"
		Me.cmb_salesmanno.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmb_salesmanno.Size = New System.Drawing.Size(33, 20)
		Me.cmb_salesmanno.TabIndex = 40
		Me.cmb_salesmanno.TabStop = False
		Me.cmb_salesmanno.Visible = False
		'
		'cmb_seriesno
		'
		Me.cmb_seriesno.AcceptsReturn = True
		Me.cmb_seriesno.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.cmb_seriesno.Location = New System.Drawing.Point(600, 153)
		Me.cmb_seriesno.Name = "cmb_seriesno"
		Me.cmb_seriesno.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmb_seriesno.Size = New System.Drawing.Size(33, 20)
		Me.cmb_seriesno.TabIndex = 41
		Me.cmb_seriesno.TabStop = False
		Me.cmb_seriesno.Visible = False
		'
		'Panel5
		'
		Me.Panel5.BackColor = System.Drawing.Color.Black
		Me.Panel5.Location = New System.Drawing.Point(-7, 448)
		Me.Panel5.Name = "Panel5"
		Me.Panel5.Size = New System.Drawing.Size(602, 1)
		Me.Panel5.TabIndex = 32
		Me.Panel5.Visible = False
		'
		'lblTotRec
		'
		Me.lblTotRec.AutoSize = True
		Me.lblTotRec.BackColor = System.Drawing.Color.Transparent
		Me.lblTotRec.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTotRec.Font = New System.Drawing.Font("Arial", 9.75!)
		Me.lblTotRec.Location = New System.Drawing.Point(5, 8)
		Me.lblTotRec.Name = "lblTotRec"
		Me.lblTotRec.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTotRec.Size = New System.Drawing.Size(12, 16)
		Me.lblTotRec.TabIndex = 12
		Me.lblTotRec.Text = "."
		'
		'cbMailWithCSV
		'
		Me.cbMailWithCSV.AutoSize = True
		Me.cbMailWithCSV.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cbMailWithCSV.Location = New System.Drawing.Point(331, 462)
		Me.cbMailWithCSV.Name = "cbMailWithCSV"
		Me.cbMailWithCSV.Size = New System.Drawing.Size(142, 20)
		Me.cbMailWithCSV.TabIndex = 3
		Me.cbMailWithCSV.Text = "Mail With CSV File ."
		Me.cbMailWithCSV.UseVisualStyleBackColor = True
		Me.cbMailWithCSV.Visible = False
		'
		'Panel4
		'
		Me.Panel4.BackColor = System.Drawing.Color.White
		Me.Panel4.Controls.Add(Me.DataGridView1)
		Me.Panel4.Location = New System.Drawing.Point(328, 63)
		Me.Panel4.Name = "Panel4"
		Me.Panel4.Size = New System.Drawing.Size(739, 362)
		Me.Panel4.TabIndex = 44
		'
		'Panel6
		'
		Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Panel6.Controls.Add(Me.cbOneInvoicePerPrint)
		Me.Panel6.Controls.Add(Me.btnVerfy)
		Me.Panel6.Controls.Add(Me.btnSetting)
		Me.Panel6.Controls.Add(Me.Label14)
		Me.Panel6.Controls.Add(Me.Command2)
		Me.Panel6.Controls.Add(Me.Command1)
		Me.Panel6.Controls.Add(Me.lblTotRec)
		Me.Panel6.Controls.Add(Me.Command4)
		Me.Panel6.Location = New System.Drawing.Point(327, 426)
		Me.Panel6.Name = "Panel6"
		Me.Panel6.Size = New System.Drawing.Size(740, 33)
		Me.Panel6.TabIndex = 45
		'
		'cbOneInvoicePerPrint
		'
		Me.cbOneInvoicePerPrint.AutoSize = True
		Me.cbOneInvoicePerPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cbOneInvoicePerPrint.Location = New System.Drawing.Point(49, 7)
		Me.cbOneInvoicePerPrint.Name = "cbOneInvoicePerPrint"
		Me.cbOneInvoicePerPrint.Size = New System.Drawing.Size(157, 20)
		Me.cbOneInvoicePerPrint.TabIndex = 76
		Me.cbOneInvoicePerPrint.Text = "Each Invoice Per Print"
		Me.cbOneInvoicePerPrint.UseVisualStyleBackColor = True
		Me.cbOneInvoicePerPrint.Visible = False
		'
		'btnVerfy
		'
		Me.btnVerfy.BackColor = System.Drawing.Color.GreenYellow
		Me.btnVerfy.Cursor = System.Windows.Forms.Cursors.Hand
		Me.btnVerfy.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.btnVerfy.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
		Me.btnVerfy.Image = My.Resources.Resources.lefttoright
		Me.btnVerfy.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnVerfy.Location = New System.Drawing.Point(209, 4)
		Me.btnVerfy.Name = "btnVerfy"
		Me.btnVerfy.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnVerfy.Size = New System.Drawing.Size(74, 25)
		Me.btnVerfy.TabIndex = 14
		Me.btnVerfy.Text = "&Verify"
		Me.btnVerfy.UseVisualStyleBackColor = False
		Me.btnVerfy.Visible = False
		'
		'Label14
		'
		Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label14.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label14.ForeColor = System.Drawing.Color.Black
		Me.Label14.Location = New System.Drawing.Point(228, 5)
		Me.Label14.Name = "Label14"
		Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label14.Size = New System.Drawing.Size(157, 18)
		Me.Label14.TabIndex = 13
		'
		'Panel7
		'
		Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Panel7.Controls.Add(Me.rbEInv)
		Me.Panel7.Controls.Add(Me.rbCsv)
		Me.Panel7.Controls.Add(Me.rbCSVFile)
		Me.Panel7.Controls.Add(Me.rbEWay)
		Me.Panel7.Controls.Add(Me.lblSign)
		Me.Panel7.Controls.Add(Me.Label6)
		Me.Panel7.Controls.Add(Me.Printbtn)
		Me.Panel7.Controls.Add(Me.rbSMS)
		Me.Panel7.Controls.Add(Me.rbMail)
		Me.Panel7.Location = New System.Drawing.Point(-6, 30)
		Me.Panel7.Name = "Panel7"
		Me.Panel7.Size = New System.Drawing.Size(1094, 31)
		Me.Panel7.TabIndex = 46
		'
		'rbEInv
		'
		Me.rbEInv.Appearance = System.Windows.Forms.Appearance.Button
		Me.rbEInv.Cursor = System.Windows.Forms.Cursors.Hand
		Me.rbEInv.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.rbEInv.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.rbEInv.Image = My.Resources.Resources.img2
		Me.rbEInv.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.rbEInv.Location = New System.Drawing.Point(562, 1)
		Me.rbEInv.Name = "rbEInv"
		Me.rbEInv.Size = New System.Drawing.Size(84, 27)
		Me.rbEInv.TabIndex = 28
		Me.rbEInv.Text = "E-INV"
		Me.rbEInv.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.rbEInv.UseVisualStyleBackColor = True
		'
		'rbCsv
		'
		Me.rbCsv.Appearance = System.Windows.Forms.Appearance.Button
		Me.rbCsv.Cursor = System.Windows.Forms.Cursors.Hand
		Me.rbCsv.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.rbCsv.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.rbCsv.Image = My.Resources.Resources.excelExport
		Me.rbCsv.ImageAlign = System.Drawing.ContentAlignment.TopLeft
		Me.rbCsv.Location = New System.Drawing.Point(395, 1)
		Me.rbCsv.Name = "rbCsv"
		Me.rbCsv.Size = New System.Drawing.Size(81, 27)
		Me.rbCsv.TabIndex = 4
		Me.rbCsv.Text = "CSV "
		Me.rbCsv.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.rbCsv.UseVisualStyleBackColor = True
		'
		'rbCSVFile
		'
		Me.rbCSVFile.Appearance = System.Windows.Forms.Appearance.Button
		Me.rbCSVFile.Cursor = System.Windows.Forms.Cursors.Hand
		Me.rbCSVFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.rbCSVFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.rbCSVFile.ImageAlign = System.Drawing.ContentAlignment.TopLeft
		Me.rbCSVFile.Location = New System.Drawing.Point(312, 1)
		Me.rbCSVFile.Name = "rbCSVFile"
		Me.rbCSVFile.Size = New System.Drawing.Size(82, 27)
		Me.rbCSVFile.TabIndex = 3
		Me.rbCSVFile.Text = "Xml"
		Me.rbCSVFile.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.rbCSVFile.UseVisualStyleBackColor = True
		'
		'rbEWay
		'
		Me.rbEWay.Appearance = System.Windows.Forms.Appearance.Button
		Me.rbEWay.Cursor = System.Windows.Forms.Cursors.Hand
		Me.rbEWay.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.rbEWay.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.rbEWay.Image = My.Resources.Resources.ewaybill
		Me.rbEWay.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.rbEWay.Location = New System.Drawing.Point(477, 1)
		Me.rbEWay.Name = "rbEWay"
		Me.rbEWay.Size = New System.Drawing.Size(84, 27)
		Me.rbEWay.TabIndex = 5
		Me.rbEWay.Text = "E-WAY"
		Me.rbEWay.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.rbEWay.UseVisualStyleBackColor = True
		'
		'lblSign
		'
		Me.lblSign.BackColor = System.Drawing.Color.Transparent
		Me.lblSign.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblSign.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSign.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblSign.Location = New System.Drawing.Point(852, 4)
		Me.lblSign.Name = "lblSign"
		Me.lblSign.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblSign.Size = New System.Drawing.Size(216, 22)
		Me.lblSign.TabIndex = 12
		Me.lblSign.Text = "Print"
		Me.lblSign.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'rbGodownCsv
		'
		Me.rbGodownCsv.Appearance = System.Windows.Forms.Appearance.Button
		Me.rbGodownCsv.Cursor = System.Windows.Forms.Cursors.Hand
		Me.rbGodownCsv.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.rbGodownCsv.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.rbGodownCsv.Image = My.Resources.Resources.godowntransfer
		Me.rbGodownCsv.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.rbGodownCsv.Location = New System.Drawing.Point(741, 462)
		Me.rbGodownCsv.Name = "rbGodownCsv"
		Me.rbGodownCsv.Size = New System.Drawing.Size(202, 27)
		Me.rbGodownCsv.TabIndex = 6
		Me.rbGodownCsv.Text = "Godown Transfer CSV"
		Me.rbGodownCsv.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.rbGodownCsv.UseVisualStyleBackColor = True
		Me.rbGodownCsv.Visible = False
		'
		'rbXmlFile
		'
		Me.rbXmlFile.Appearance = System.Windows.Forms.Appearance.Button
		Me.rbXmlFile.Cursor = System.Windows.Forms.Cursors.Hand
		Me.rbXmlFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.rbXmlFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.rbXmlFile.Image = My.Resources.Resources.edit
		Me.rbXmlFile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.rbXmlFile.Location = New System.Drawing.Point(580, 462)
		Me.rbXmlFile.Name = "rbXmlFile"
		Me.rbXmlFile.Size = New System.Drawing.Size(148, 27)
		Me.rbXmlFile.TabIndex = 5
		Me.rbXmlFile.Text = "&Export To Tally"
		Me.rbXmlFile.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.rbXmlFile.UseVisualStyleBackColor = True
		Me.rbXmlFile.Visible = False
		'
		'rbMailCSV
		'
		Me.rbMailCSV.Appearance = System.Windows.Forms.Appearance.Button
		Me.rbMailCSV.Cursor = System.Windows.Forms.Cursors.Hand
		Me.rbMailCSV.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.rbMailCSV.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.rbMailCSV.Image = My.Resources.Resources.excelExport
		Me.rbMailCSV.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.rbMailCSV.Location = New System.Drawing.Point(212, 460)
		Me.rbMailCSV.Name = "rbMailCSV"
		Me.rbMailCSV.Size = New System.Drawing.Size(115, 27)
		Me.rbMailCSV.TabIndex = 4
		Me.rbMailCSV.Text = "Mail CS&V File"
		Me.rbMailCSV.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.rbMailCSV.UseVisualStyleBackColor = True
		Me.rbMailCSV.Visible = False
		'
		'RadioButton1
		'
		Me.RadioButton1.Appearance = System.Windows.Forms.Appearance.Button
		Me.RadioButton1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
		Me.RadioButton1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.RadioButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.RadioButton1.Image = My.Resources.Resources.pdfexport
		Me.RadioButton1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.RadioButton1.Location = New System.Drawing.Point(457, 460)
		Me.RadioButton1.Name = "RadioButton1"
		Me.RadioButton1.Size = New System.Drawing.Size(117, 27)
		Me.RadioButton1.TabIndex = 3
		Me.RadioButton1.Text = "Mail With PDF"
		Me.RadioButton1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.RadioButton1.UseVisualStyleBackColor = True
		Me.RadioButton1.Visible = False
		'
		'FlowLayoutPanel1
		'
		Me.FlowLayoutPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.FlowLayoutPanel1.Controls.Add(Me.Panel8)
		Me.FlowLayoutPanel1.Controls.Add(Me.PnlDateRange)
		Me.FlowLayoutPanel1.Controls.Add(Me.Label13)
		Me.FlowLayoutPanel1.Controls.Add(Me.pnlParty)
		Me.FlowLayoutPanel1.Controls.Add(Me.pnlSalesMan)
		Me.FlowLayoutPanel1.Controls.Add(Me.pnlHeadQtr)
		Me.FlowLayoutPanel1.Controls.Add(Me.pnlBillSeries)
		Me.FlowLayoutPanel1.Controls.Add(Me.pnlFileformat)
		Me.FlowLayoutPanel1.Controls.Add(Me.Panel14)
		Me.FlowLayoutPanel1.Controls.Add(Me.LblNote)
		Me.FlowLayoutPanel1.Controls.Add(Me.pnlOutputFolder)
		Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 63)
		Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
		Me.FlowLayoutPanel1.Size = New System.Drawing.Size(325, 396)
		Me.FlowLayoutPanel1.TabIndex = 47
		'
		'Panel8
		'
		Me.Panel8.Controls.Add(Me.Label4)
		Me.Panel8.Controls.Add(Me.cmb_PrintType)
		Me.Panel8.Location = New System.Drawing.Point(3, 3)
		Me.Panel8.Name = "Panel8"
		Me.Panel8.Size = New System.Drawing.Size(319, 26)
		Me.Panel8.TabIndex = 0
		'
		'PnlDateRange
		'
		Me.PnlDateRange.Controls.Add(Me.Label2)
		Me.PnlDateRange.Controls.Add(Me.Label12)
		Me.PnlDateRange.Controls.Add(Me.Text3)
		Me.PnlDateRange.Controls.Add(Me.Label9)
		Me.PnlDateRange.Controls.Add(Me.txtTime)
		Me.PnlDateRange.Controls.Add(Me.Text4)
		Me.PnlDateRange.Controls.Add(Me.txtTime2)
		Me.PnlDateRange.Location = New System.Drawing.Point(3, 35)
		Me.PnlDateRange.Name = "PnlDateRange"
		Me.PnlDateRange.Size = New System.Drawing.Size(319, 79)
		Me.PnlDateRange.TabIndex = 1
		'
		'Label12
		'
		Me.Label12.AutoSize = True
		Me.Label12.BackColor = System.Drawing.Color.Transparent
		Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label12.Location = New System.Drawing.Point(3, 2)
		Me.Label12.Name = "Label12"
		Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label12.Size = New System.Drawing.Size(146, 16)
		Me.Label12.TabIndex = 13
		Me.Label12.Text = "Date Range Selection"
		'
		'Label13
		'
		Me.Label13.AutoSize = True
		Me.Label13.BackColor = System.Drawing.Color.Transparent
		Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label13.Location = New System.Drawing.Point(3, 117)
		Me.Label13.Name = "Label13"
		Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label13.Size = New System.Drawing.Size(132, 16)
		Me.Label13.TabIndex = 14
		Me.Label13.Text = "Optional Selections"
		'
		'pnlParty
		'
		Me.pnlParty.Controls.Add(Me.Label8)
		Me.pnlParty.Controls.Add(Me.txt_party)
		Me.pnlParty.Location = New System.Drawing.Point(3, 136)
		Me.pnlParty.Name = "pnlParty"
		Me.pnlParty.Size = New System.Drawing.Size(319, 30)
		Me.pnlParty.TabIndex = 15
		'
		'pnlSalesMan
		'
		Me.pnlSalesMan.Controls.Add(Me.Label5)
		Me.pnlSalesMan.Controls.Add(Me.cmb_salesman)
		Me.pnlSalesMan.Location = New System.Drawing.Point(3, 172)
		Me.pnlSalesMan.Name = "pnlSalesMan"
		Me.pnlSalesMan.Size = New System.Drawing.Size(319, 30)
		Me.pnlSalesMan.TabIndex = 16
		'
		'pnlHeadQtr
		'
		Me.pnlHeadQtr.Controls.Add(Me.Label10)
		Me.pnlHeadQtr.Controls.Add(Me.cmb_hqtr)
		Me.pnlHeadQtr.Controls.Add(Me.cmb_hqtrno)
		Me.pnlHeadQtr.Location = New System.Drawing.Point(3, 208)
		Me.pnlHeadQtr.Name = "pnlHeadQtr"
		Me.pnlHeadQtr.Size = New System.Drawing.Size(319, 30)
		Me.pnlHeadQtr.TabIndex = 17
		'
		'pnlBillSeries
		'
		Me.pnlBillSeries.Controls.Add(Me.Label7)
		Me.pnlBillSeries.Controls.Add(Me.cmb_series)
		Me.pnlBillSeries.Location = New System.Drawing.Point(3, 244)
		Me.pnlBillSeries.Name = "pnlBillSeries"
		Me.pnlBillSeries.Size = New System.Drawing.Size(319, 30)
		Me.pnlBillSeries.TabIndex = 18
		'
		'pnlFileformat
		'
		Me.pnlFileformat.Controls.Add(Me.txtFileformate)
		Me.pnlFileformat.Controls.Add(Me.Label16)
		Me.pnlFileformat.Location = New System.Drawing.Point(3, 280)
		Me.pnlFileformat.Name = "pnlFileformat"
		Me.pnlFileformat.Size = New System.Drawing.Size(318, 26)
		Me.pnlFileformat.TabIndex = 20
		'
		'Label16
		'
		Me.Label16.AutoSize = True
		Me.Label16.BackColor = System.Drawing.Color.Transparent
		Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label16.Location = New System.Drawing.Point(2, 4)
		Me.Label16.Name = "Label16"
		Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label16.Size = New System.Drawing.Size(157, 16)
		Me.Label16.TabIndex = 13
		Me.Label16.Text = "Attachment File Format"
		'
		'Panel14
		'
		Me.Panel14.Controls.Add(Me.BtnOk)
		Me.Panel14.Location = New System.Drawing.Point(3, 312)
		Me.Panel14.Name = "Panel14"
		Me.Panel14.Size = New System.Drawing.Size(319, 35)
		Me.Panel14.TabIndex = 19
		'
		'LblNote
		'
		Me.LblNote.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LblNote.Location = New System.Drawing.Point(3, 350)
		Me.LblNote.Name = "LblNote"
		Me.LblNote.Size = New System.Drawing.Size(317, 84)
		Me.LblNote.TabIndex = 21
		Me.LblNote.Text = resources.GetString("LblNote.Text")
		Me.LblNote.Visible = False
		'
		'pnlEWayWarning
		'
		Me.pnlEWayWarning.BackColor = System.Drawing.Color.MistyRose
		Me.pnlEWayWarning.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.pnlEWayWarning.Controls.Add(Me.txtEWayWarning)
		Me.pnlEWayWarning.Controls.Add(Me.lblEWayWarningTitle)
		Me.pnlEWayWarning.Location = New System.Drawing.Point(327, 463)
		Me.pnlEWayWarning.Name = "pnlEWayWarning"
		Me.pnlEWayWarning.Size = New System.Drawing.Size(740, 126)
		Me.pnlEWayWarning.TabIndex = 77
		Me.pnlEWayWarning.Visible = False
		'
		'lblEWayWarningTitle
		'
		Me.lblEWayWarningTitle.AutoSize = True
		Me.lblEWayWarningTitle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
		Me.lblEWayWarningTitle.ForeColor = System.Drawing.Color.Red
		Me.lblEWayWarningTitle.Location = New System.Drawing.Point(6, 5)
		Me.lblEWayWarningTitle.Name = "lblEWayWarningTitle"
		Me.lblEWayWarningTitle.Size = New System.Drawing.Size(284, 15)
		Me.lblEWayWarningTitle.TabIndex = 0
		Me.lblEWayWarningTitle.Text = "E-Way validation warning (upload is still allowed)"
		'
		'txtEWayWarning
		'
		Me.txtEWayWarning.BackColor = System.Drawing.Color.MistyRose
		Me.txtEWayWarning.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.txtEWayWarning.Font = New System.Drawing.Font("Arial", 9.0!)
		Me.txtEWayWarning.ForeColor = System.Drawing.Color.DarkRed
		Me.txtEWayWarning.Location = New System.Drawing.Point(7, 24)
		Me.txtEWayWarning.Multiline = True
		Me.txtEWayWarning.Name = "txtEWayWarning"
		Me.txtEWayWarning.ReadOnly = True
		Me.txtEWayWarning.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.txtEWayWarning.Size = New System.Drawing.Size(724, 94)
		Me.txtEWayWarning.TabIndex = 1
		'
		'StatusStrip1
		'
		Me.StatusStrip1.BackColor = System.Drawing.SystemColors.Control
		'
		'pnlOutputFolder
		'
		Me.pnlOutputFolder.BackColor = System.Drawing.Color.White
		Me.pnlOutputFolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.pnlOutputFolder.Controls.Add(Me.lblOutputFolder)
		Me.pnlOutputFolder.Controls.Add(Me.txtOutputFolder)
		Me.pnlOutputFolder.Controls.Add(Me.btnOpenOutputFolder)
		Me.pnlOutputFolder.Controls.Add(Me.cmbRecentExportFile)
		Me.pnlOutputFolder.Controls.Add(Me.btnOpenExportFile)
		Me.pnlOutputFolder.Controls.Add(Me.btnWhatsAppExport)
		Me.pnlOutputFolder.Controls.Add(Me.lblWhatsAppExportNo)
		Me.pnlOutputFolder.Controls.Add(Me.lblWhatsAppCountryCode)
		Me.pnlOutputFolder.Controls.Add(Me.txtWhatsAppExportNo)
		Me.pnlOutputFolder.Location = New System.Drawing.Point(3, 465)
		Me.pnlOutputFolder.Name = "pnlOutputFolder"
		Me.pnlOutputFolder.Size = New System.Drawing.Size(317, 106)
		Me.pnlOutputFolder.TabIndex = 22
		Me.pnlOutputFolder.Visible = False
		'
		'lblOutputFolder
		'
		Me.lblOutputFolder.AutoSize = True
		Me.lblOutputFolder.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
		Me.lblOutputFolder.ForeColor = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
		Me.lblOutputFolder.Location = New System.Drawing.Point(5, 5)
		Me.lblOutputFolder.Name = "lblOutputFolder"
		Me.lblOutputFolder.Size = New System.Drawing.Size(132, 15)
		Me.lblOutputFolder.TabIndex = 0
		Me.lblOutputFolder.Text = "Files will be saved to:"
		'
		'txtOutputFolder
		'
		Me.txtOutputFolder.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer))
		Me.txtOutputFolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtOutputFolder.Location = New System.Drawing.Point(7, 24)
		Me.txtOutputFolder.Name = "txtOutputFolder"
		Me.txtOutputFolder.ReadOnly = True
		Me.txtOutputFolder.Size = New System.Drawing.Size(302, 20)
		Me.txtOutputFolder.TabIndex = 1
		'
		'btnOpenOutputFolder
		'
		Me.btnOpenOutputFolder.BackColor = System.Drawing.Color.FromArgb(CType(CType(173, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(47, Byte), Integer))
		Me.btnOpenOutputFolder.Cursor = System.Windows.Forms.Cursors.Hand
		Me.btnOpenOutputFolder.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.btnOpenOutputFolder.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
		Me.btnOpenOutputFolder.Location = New System.Drawing.Point(164, 48)
		Me.btnOpenOutputFolder.Name = "btnOpenOutputFolder"
		Me.btnOpenOutputFolder.Size = New System.Drawing.Size(145, 25)
		Me.btnOpenOutputFolder.TabIndex = 2
		Me.btnOpenOutputFolder.Text = "Open Folder"
		Me.btnOpenOutputFolder.UseVisualStyleBackColor = False
		'
		'cmbRecentExportFile
		'
		Me.cmbRecentExportFile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbRecentExportFile.FormattingEnabled = True
		Me.cmbRecentExportFile.Location = New System.Drawing.Point(7, 23)
		Me.cmbRecentExportFile.Name = "cmbRecentExportFile"
		Me.cmbRecentExportFile.Size = New System.Drawing.Size(302, 21)
		Me.cmbRecentExportFile.TabIndex = 3
		Me.cmbRecentExportFile.Visible = False
		'
		'btnOpenExportFile
		'
		Me.btnOpenExportFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(173, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(47, Byte), Integer))
		Me.btnOpenExportFile.Cursor = System.Windows.Forms.Cursors.Hand
		Me.btnOpenExportFile.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.btnOpenExportFile.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
		Me.btnOpenExportFile.Location = New System.Drawing.Point(7, 48)
		Me.btnOpenExportFile.Name = "btnOpenExportFile"
		Me.btnOpenExportFile.Size = New System.Drawing.Size(145, 25)
		Me.btnOpenExportFile.TabIndex = 4
		Me.btnOpenExportFile.Text = "Open File"
		Me.btnOpenExportFile.UseVisualStyleBackColor = False
		Me.btnOpenExportFile.Visible = False
		'
		'btnWhatsAppExport
		'
		Me.btnWhatsAppExport.BackColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(211, Byte), Integer), CType(CType(102, Byte), Integer))
		Me.btnWhatsAppExport.Cursor = System.Windows.Forms.Cursors.Hand
		Me.btnWhatsAppExport.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.btnWhatsAppExport.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
		Me.btnWhatsAppExport.ForeColor = System.Drawing.Color.White
		Me.btnWhatsAppExport.Image = My.Resources.Resources.Whatsapp
		Me.btnWhatsAppExport.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.btnWhatsAppExport.Location = New System.Drawing.Point(274, 77)
		Me.btnWhatsAppExport.Name = "btnWhatsAppExport"
		Me.btnWhatsAppExport.Size = New System.Drawing.Size(35, 25)
		Me.btnWhatsAppExport.TabIndex = 5
		Me.btnWhatsAppExport.Text = ""
		Me.btnWhatsAppExport.UseVisualStyleBackColor = False
		Me.btnWhatsAppExport.Visible = False
		'
		'lblWhatsAppExportNo
		'
		Me.lblWhatsAppExportNo.AutoSize = True
		Me.lblWhatsAppExportNo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
		Me.lblWhatsAppExportNo.Location = New System.Drawing.Point(7, 82)
		Me.lblWhatsAppExportNo.Name = "lblWhatsAppExportNo"
		Me.lblWhatsAppExportNo.Size = New System.Drawing.Size(82, 14)
		Me.lblWhatsAppExportNo.TabIndex = 6
		Me.lblWhatsAppExportNo.Text = "WhatsApp No."
		Me.lblWhatsAppExportNo.Visible = False
		'
		'lblWhatsAppCountryCode
		'
		Me.lblWhatsAppCountryCode.AutoSize = True
		Me.lblWhatsAppCountryCode.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
		Me.lblWhatsAppCountryCode.Location = New System.Drawing.Point(91, 82)
		Me.lblWhatsAppCountryCode.Name = "lblWhatsAppCountryCode"
		Me.lblWhatsAppCountryCode.Size = New System.Drawing.Size(24, 14)
		Me.lblWhatsAppCountryCode.TabIndex = 7
		Me.lblWhatsAppCountryCode.Text = "+91"
		Me.lblWhatsAppCountryCode.Visible = False
		'
		'txtWhatsAppExportNo
		'
		Me.txtWhatsAppExportNo.BackColor = System.Drawing.Color.White
		Me.txtWhatsAppExportNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtWhatsAppExportNo.Location = New System.Drawing.Point(117, 78)
		Me.txtWhatsAppExportNo.MaxLength = 0
		Me.txtWhatsAppExportNo.Name = "txtWhatsAppExportNo"
		Me.txtWhatsAppExportNo.Size = New System.Drawing.Size(151, 20)
		Me.txtWhatsAppExportNo.TabIndex = 8
		Me.txtWhatsAppExportNo.Visible = False
		Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.tssMsg, Me.tspProg, Me.tssProgPer})
		Me.StatusStrip1.Location = New System.Drawing.Point(0, 473)
		Me.StatusStrip1.Name = "StatusStrip1"
		Me.StatusStrip1.Size = New System.Drawing.Size(1067, 22)
		Me.StatusStrip1.TabIndex = 48
		Me.StatusStrip1.Text = "StatusStrip1"
		'
		'ToolStripStatusLabel1
		'
		Me.ToolStripStatusLabel1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
		Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
		Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(148, 17)
		Me.ToolStripStatusLabel1.Text = "PMS: Multi Tasking Utility"
		'
		'ToolStripStatusLabel2
		'
		Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
		Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(10, 17)
		Me.ToolStripStatusLabel2.Text = "|"
		'
		'tssMsg
		'
		Me.tssMsg.ForeColor = System.Drawing.Color.Blue
		Me.tssMsg.Name = "tssMsg"
		Me.tssMsg.Size = New System.Drawing.Size(0, 17)
		'
		'tspProg
		'
		Me.tspProg.Name = "tspProg"
		Me.tspProg.Size = New System.Drawing.Size(100, 16)
		Me.tspProg.Visible = False
		'
		'tssProgPer
		'
		Me.tssProgPer.ForeColor = System.Drawing.Color.Blue
		Me.tssProgPer.Name = "tssProgPer"
		Me.tssProgPer.Size = New System.Drawing.Size(0, 17)
		Me.tssProgPer.Visible = False
		'
		'lblGridSearch2
		'
		Me.lblGridSearch2.AutoSize = True
		Me.lblGridSearch2.Location = New System.Drawing.Point(808, 9)
		Me.lblGridSearch2.Name = "lblGridSearch2"
		Me.lblGridSearch2.Size = New System.Drawing.Size(0, 13)
		Me.lblGridSearch2.TabIndex = 74
		Me.lblGridSearch2.Visible = False
		'
		'chkSelectAll
		'
		Me.chkSelectAll.AutoSize = True
		Me.chkSelectAll.Location = New System.Drawing.Point(591, 7)
		Me.chkSelectAll.Name = "chkSelectAll"
		Me.chkSelectAll.Size = New System.Drawing.Size(81, 17)
		Me.chkSelectAll.TabIndex = 75
		Me.chkSelectAll.Text = "CheckBox1"
		Me.chkSelectAll.UseVisualStyleBackColor = True
		Me.chkSelectAll.Visible = False
		'
		'PrintSelectSeries
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(1067, 495)
		Me.Controls.Add(Me.chkSelectAll)
		Me.Controls.Add(Me.lblGridSearch2)
		Me.Controls.Add(Me.StatusStrip1)
		Me.Controls.Add(Me.pnlEWayWarning)
		Me.Controls.Add(Me.FlowLayoutPanel1)
		Me.Controls.Add(Me.rbGodownCsv)
		Me.Controls.Add(Me.Panel7)
		Me.Controls.Add(Me.Panel6)
		Me.Controls.Add(Me.Panel4)
		Me.Controls.Add(Me.Command3)
		Me.Controls.Add(Me.cmb_seriesno)
		Me.Controls.Add(Me.rbXmlFile)
		Me.Controls.Add(Me.rbMailCSV)
		Me.Controls.Add(Me.RadioButton1)
		Me.Controls.Add(Me.cmb_salesmanno)
		Me.Controls.Add(Me.Label11)
		Me.Controls.Add(Me.cbMailWithCSV)
		Me.Controls.Add(Me.PictureBox3)
		Me.Controls.Add(Me.Panel3)
		Me.Controls.Add(Me.Panel5)
		Me.Controls.Add(Me.Panel2)
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.chSendMail)
		Me.Controls.Add(Me.Txtcomp)
		Me.Controls.Add(Me.txt_company)
		Me.Controls.Add(Me.Text2)
		Me.Controls.Add(Me.Text1)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.DoubleBuffered = True
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(4, 23)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "PrintSelectSeries"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "PMS: Multi Tasking"
		CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Panel4.ResumeLayout(False)
		Me.Panel6.ResumeLayout(False)
		Me.Panel6.PerformLayout()
		Me.Panel7.ResumeLayout(False)
		Me.Panel7.PerformLayout()
		Me.FlowLayoutPanel1.ResumeLayout(False)
		Me.FlowLayoutPanel1.PerformLayout()
		Me.Panel8.ResumeLayout(False)
		Me.Panel8.PerformLayout()
		Me.PnlDateRange.ResumeLayout(False)
		Me.PnlDateRange.PerformLayout()
		Me.pnlParty.ResumeLayout(False)
		Me.pnlParty.PerformLayout()
		Me.pnlSalesMan.ResumeLayout(False)
		Me.pnlSalesMan.PerformLayout()
		Me.pnlHeadQtr.ResumeLayout(False)
		Me.pnlHeadQtr.PerformLayout()
		Me.pnlBillSeries.ResumeLayout(False)
		Me.pnlBillSeries.PerformLayout()
		Me.pnlFileformat.ResumeLayout(False)
		Me.pnlFileformat.PerformLayout()
		Me.Panel14.ResumeLayout(False)
		Me.pnlEWayWarning.ResumeLayout(False)
		Me.pnlEWayWarning.PerformLayout()
		Me.StatusStrip1.ResumeLayout(False)
		Me.StatusStrip1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
