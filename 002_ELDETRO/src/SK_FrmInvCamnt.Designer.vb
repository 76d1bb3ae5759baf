Partial Class SK_FrmInvCamnt
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SK_FrmInvCamnt))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Picture2 = New System.Windows.Forms.PictureBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtDues = New System.Windows.Forms.TextBox()
        Me.txtInvAmt = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblDuesAmt = New System.Windows.Forms.Label()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnDuesAdj = New System.Windows.Forms.Button()
        Me.chkDues = New System.Windows.Forms.CheckBox()
        Me.cmdMakeEMI = New System.Windows.Forms.Button()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.Check2 = New System.Windows.Forms.CheckBox()
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.Text14 = New System.Windows.Forms.TextBox()
        Me.Text7 = New System.Windows.Forms.TextBox()
        Me.Text6 = New System.Windows.Forms.TextBox()
        Me.cbClosed = New System.Windows.Forms.CheckBox()
        Me.lblDocType = New System.Windows.Forms.Label()
        Me.lblEMINo = New System.Windows.Forms.Label()
        Me.lblIsJRL = New System.Windows.Forms.Label()
        Me.lblPartyMobile = New System.Windows.Forms.Label()
        Me.lblPartyName = New System.Windows.Forms.Label()
        Me.lblPartyCode = New System.Windows.Forms.Label()
        Me.lblShowType = New System.Windows.Forms.Label()
        Me.mnuSettings = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuStopOnCurrencyDenomination = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoShowAmountRefund = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPayMode = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBlank = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCash = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCheque = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDraft = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuECS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCARD = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtAmtRefund = New System.Windows.Forms.TextBox()
        Me.txtAmtCollected = New System.Windows.Forms.TextBox()
        Me.txtAmtReceived = New System.Windows.Forms.TextBox()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me.Text8 = New System.Windows.Forms.TextBox()
        Me.Text11 = New System.Windows.Forms.TextBox()
        Me.Text9 = New System.Windows.Forms.TextBox()
        Me.Text55_2 = New System.Windows.Forms.TextBox()
        Me.Text5_2 = New System.Windows.Forms.TextBox()
        Me.Text55_10 = New System.Windows.Forms.TextBox()
        Me.Text55_9 = New System.Windows.Forms.TextBox()
        Me.Text55_8 = New System.Windows.Forms.TextBox()
        Me.Text55_7 = New System.Windows.Forms.TextBox()
        Me.Text55_6 = New System.Windows.Forms.TextBox()
        Me.Text55_5 = New System.Windows.Forms.TextBox()
        Me.Text55_4 = New System.Windows.Forms.TextBox()
        Me.Text55_3 = New System.Windows.Forms.TextBox()
        Me.Text55_1 = New System.Windows.Forms.TextBox()
        Me.Text55_0 = New System.Windows.Forms.TextBox()
        Me.Text5_10 = New System.Windows.Forms.TextBox()
        Me.Text5_9 = New System.Windows.Forms.TextBox()
        Me.Text5_7 = New System.Windows.Forms.TextBox()
        Me.Text5_6 = New System.Windows.Forms.TextBox()
        Me.Text5_5 = New System.Windows.Forms.TextBox()
        Me.Text5_4 = New System.Windows.Forms.TextBox()
        Me.Text5_3 = New System.Windows.Forms.TextBox()
        Me.Text5_1 = New System.Windows.Forms.TextBox()
        Me.Text5_0 = New System.Windows.Forms.TextBox()
        Me.Text5_8 = New System.Windows.Forms.TextBox()
        Me.txtAmount = New System.Windows.Forms.TextBox()
        Me.dgvPaymentInfo = New System.Windows.Forms.DataGridView()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.cmbBank = New System.Windows.Forms.ComboBox()
        Me.cmbCash = New System.Windows.Forms.ComboBox()
        Me.cmbDefAcc = New System.Windows.Forms.ComboBox()
        Me.txtRefNo = New System.Windows.Forms.TextBox()
        Me.lblwalletcode = New System.Windows.Forms.TextBox()
        Me.txtWDate = New System.Windows.Forms.MaskedTextBox()
        Me.btnDefaultAccount = New System.Windows.Forms.Button()
        Me.txtWalletName = New System.Windows.Forms.TextBox()
        Me.Frame1 = New System.Windows.Forms.Panel()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label6_2 = New System.Windows.Forms.Label()
        Me.Label6_10 = New System.Windows.Forms.Label()
        Me.Label6_5 = New System.Windows.Forms.Label()
        Me.Label6_8 = New System.Windows.Forms.Label()
        Me.Label6_9 = New System.Windows.Forms.Label()
        Me.Label6_3 = New System.Windows.Forms.Label()
        Me.Label6_4 = New System.Windows.Forms.Label()
        Me.Label6_6 = New System.Windows.Forms.Label()
        Me.Label6_7 = New System.Windows.Forms.Label()
        Me.Label6_0 = New System.Windows.Forms.Label()
        Me.chkAutoCurrencyDeno = New System.Windows.Forms.CheckBox()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Picture1 = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.MaskEdBox2 = New System.Windows.Forms.MaskedTextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.LabelAdj = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.pnlWalletDetail = New System.Windows.Forms.Panel()
        Me.cmdCreateWallet = New System.Windows.Forms.Button()
        Me.lblWalletName = New System.Windows.Forms.Label()
        Me.lblWDate = New System.Windows.Forms.Label()
        Me.lblRefNo = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Label6_1 = New System.Windows.Forms.Label()
        Me.Label6_12 = New System.Windows.Forms.Label()
        Me.Label6_11 = New System.Windows.Forms.Label()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.lblTotAmtRefund = New System.Windows.Forms.Label()
        Me.lblTotAmtReceived = New System.Windows.Forms.Label()
        Me.lblTotAmountCollected = New System.Windows.Forms.Label()
        Me.lblEditMode = New System.Windows.Forms.Label()
        Me.lblRsBalance = New System.Windows.Forms.Label()
        Me.lblChCurrencyRec = New System.Windows.Forms.Label()
        Me.lblChCurrencyRef = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblDefaultBankAccInfo = New System.Windows.Forms.Label()
        Me.lblDefaultCashAccInfo = New System.Windows.Forms.Label()
        Me.lblDefaultBankAccCode = New System.Windows.Forms.Label()
        Me.lblDefaultCashAccCode = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pnlDefAccountInfo = New System.Windows.Forms.Panel()
        Me.lblDefAccCode = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lblPnlInfoClose = New System.Windows.Forms.Label()
        Me.lblDefAcc1 = New System.Windows.Forms.Label()
        Me.lblDefAcc = New System.Windows.Forms.Label()
        Me.lblOldPaidAmount = New System.Windows.Forms.Label()
        CType(Me.Picture2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.mnuSettings.SuspendLayout()
        CType(Me.dgvPaymentInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Picture1.SuspendLayout()
        Me.pnlWalletDetail.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlDefAccountInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'Picture2
        '
        Me.Picture2.Image = CType(resources.GetObject("Picture2.Image"), System.Drawing.Image)
        Me.Picture2.Location = New System.Drawing.Point(-1, 1)
        Me.Picture2.Name = "Picture2"
        Me.Picture2.Size = New System.Drawing.Size(788, 77)
        Me.Picture2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Picture2.TabIndex = 6
        Me.Picture2.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtDues)
        Me.GroupBox1.Controls.Add(Me.txtInvAmt)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.lblDuesAmt)
        Me.GroupBox1.Controls.Add(Me.Text1)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.btnDuesAdj)
        Me.GroupBox1.Controls.Add(Me.chkDues)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 82)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(745, 39)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'txtDues
        '
        Me.txtDues.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDues.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDues.Location = New System.Drawing.Point(513, 11)
        Me.txtDues.MaxLength = 0
        Me.txtDues.Name = "txtDues"
        Me.txtDues.Size = New System.Drawing.Size(110, 22)
        Me.txtDues.TabIndex = 6
        Me.txtDues.Visible = False
        '
        'txtInvAmt
        '
        Me.txtInvAmt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtInvAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInvAmt.Location = New System.Drawing.Point(262, 12)
        Me.txtInvAmt.MaxLength = 0
        Me.txtInvAmt.Name = "txtInvAmt"
        Me.txtInvAmt.ReadOnly = True
        Me.txtInvAmt.Size = New System.Drawing.Size(110, 22)
        Me.txtInvAmt.TabIndex = 3
        Me.txtInvAmt.TabStop = False
        Me.txtInvAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtInvAmt, "Invoice Total Amount for which the currency will be taken." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(179, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 20)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Inv. Amount"
        '
        'lblDuesAmt
        '
        Me.lblDuesAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDuesAmt.Location = New System.Drawing.Point(482, 23)
        Me.lblDuesAmt.Name = "lblDuesAmt"
        Me.lblDuesAmt.Size = New System.Drawing.Size(16, 13)
        Me.lblDuesAmt.TabIndex = 5
        Me.lblDuesAmt.Text = "0"
        Me.lblDuesAmt.Visible = False
        '
        'Text1
        '
        Me.Text1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text1.Location = New System.Drawing.Point(67, 13)
        Me.Text1.MaxLength = 0
        Me.Text1.Name = "Text1"
        Me.Text1.ReadOnly = True
        Me.Text1.Size = New System.Drawing.Size(110, 22)
        Me.Text1.TabIndex = 1
        Me.Text1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Text1, "Invoice No for which this currency box displayed." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Inv. No."
        '
        'btnDuesAdj
        '
        Me.btnDuesAdj.BackColor = System.Drawing.Color.Lime
        Me.btnDuesAdj.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnDuesAdj.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnDuesAdj.Font = New System.Drawing.Font("Webdings", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnDuesAdj.Location = New System.Drawing.Point(626, 11)
        Me.btnDuesAdj.Name = "btnDuesAdj"
        Me.btnDuesAdj.Size = New System.Drawing.Size(28, 23)
        Me.btnDuesAdj.TabIndex = 7
        Me.btnDuesAdj.Text = "6"
        Me.btnDuesAdj.UseVisualStyleBackColor = False
        Me.btnDuesAdj.Visible = False
        '
        'chkDues
        '
        Me.chkDues.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkDues.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkDues.Location = New System.Drawing.Point(383, 13)
        Me.chkDues.Name = "chkDues"
        Me.chkDues.Size = New System.Drawing.Size(55, 21)
        Me.chkDues.TabIndex = 4
        Me.chkDues.Text = "Dues"
        Me.chkDues.UseVisualStyleBackColor = False
        Me.chkDues.Visible = False
        '
        'cmdMakeEMI
        '
        Me.cmdMakeEMI.BackColor = System.Drawing.Color.Lime
        Me.cmdMakeEMI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMakeEMI.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMakeEMI.Location = New System.Drawing.Point(11, 4)
        Me.cmdMakeEMI.Name = "cmdMakeEMI"
        Me.cmdMakeEMI.Size = New System.Drawing.Size(140, 28)
        Me.cmdMakeEMI.TabIndex = 10
        Me.cmdMakeEMI.Text = "&Make EMI"
        Me.cmdMakeEMI.UseVisualStyleBackColor = False
        '
        'Command4
        '
        Me.Command4.BackColor = System.Drawing.Color.Lime
        Me.Command4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Command4.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command4.Location = New System.Drawing.Point(154, 4)
        Me.Command4.Name = "Command4"
        Me.Command4.Size = New System.Drawing.Size(101, 28)
        Me.Command4.TabIndex = 8
        Me.Command4.Text = "&Accept"
        Me.ToolTip1.SetToolTip(Me.Command4, "Click here to accept the current denomination received from the customer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.Command4.UseVisualStyleBackColor = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.Color.Lime
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Command1.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command1.Location = New System.Drawing.Point(261, 4)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(101, 28)
        Me.Command1.TabIndex = 9
        Me.Command1.Text = "&Close"
        Me.ToolTip1.SetToolTip(Me.Command1, "Click here to reject the current denomination of the customer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'Check1
        '
        Me.Check1.AutoSize = True
        Me.Check1.Location = New System.Drawing.Point(5, 688)
        Me.Check1.Name = "Check1"
        Me.Check1.Size = New System.Drawing.Size(15, 14)
        Me.Check1.TabIndex = 72
        Me.Check1.TabStop = False
        Me.Check1.UseVisualStyleBackColor = True
        '
        'Check2
        '
        Me.Check2.AutoSize = True
        Me.Check2.Location = New System.Drawing.Point(5, 712)
        Me.Check2.Name = "Check2"
        Me.Check2.Size = New System.Drawing.Size(15, 14)
        Me.Check2.TabIndex = 73
        Me.Check2.TabStop = False
        Me.Check2.UseVisualStyleBackColor = True
        '
        'Text13
        '
        Me.Text13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text13.Location = New System.Drawing.Point(247, 716)
        Me.Text13.MaxLength = 0
        Me.Text13.Name = "Text13"
        Me.Text13.Size = New System.Drawing.Size(287, 22)
        Me.Text13.TabIndex = 74
        Me.Text13.TabStop = False
        '
        'Text14
        '
        Me.Text14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text14.Location = New System.Drawing.Point(26, 716)
        Me.Text14.MaxLength = 0
        Me.Text14.Name = "Text14"
        Me.Text14.Size = New System.Drawing.Size(201, 22)
        Me.Text14.TabIndex = 75
        Me.Text14.TabStop = False
        '
        'Text7
        '
        Me.Text7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text7.Location = New System.Drawing.Point(26, 688)
        Me.Text7.MaxLength = 0
        Me.Text7.Name = "Text7"
        Me.Text7.Size = New System.Drawing.Size(201, 22)
        Me.Text7.TabIndex = 76
        Me.Text7.TabStop = False
        '
        'Text6
        '
        Me.Text6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text6.Location = New System.Drawing.Point(247, 688)
        Me.Text6.MaxLength = 0
        Me.Text6.Name = "Text6"
        Me.Text6.Size = New System.Drawing.Size(287, 22)
        Me.Text6.TabIndex = 77
        Me.Text6.TabStop = False
        '
        'cbClosed
        '
        Me.cbClosed.AutoSize = True
        Me.cbClosed.Location = New System.Drawing.Point(878, 12)
        Me.cbClosed.Name = "cbClosed"
        Me.cbClosed.Size = New System.Drawing.Size(15, 14)
        Me.cbClosed.TabIndex = 78
        Me.cbClosed.TabStop = False
        Me.cbClosed.UseVisualStyleBackColor = True
        '
        'lblDocType
        '
        Me.lblDocType.BackColor = System.Drawing.Color.White
        Me.lblDocType.Location = New System.Drawing.Point(793, 127)
        Me.lblDocType.Name = "lblDocType"
        Me.lblDocType.Size = New System.Drawing.Size(100, 23)
        Me.lblDocType.TabIndex = 79
        '
        'lblEMINo
        '
        Me.lblEMINo.AutoSize = True
        Me.lblEMINo.Location = New System.Drawing.Point(843, 71)
        Me.lblEMINo.Name = "lblEMINo"
        Me.lblEMINo.Size = New System.Drawing.Size(13, 13)
        Me.lblEMINo.TabIndex = 80
        Me.lblEMINo.Text = "0"
        '
        'lblIsJRL
        '
        Me.lblIsJRL.AutoSize = True
        Me.lblIsJRL.Location = New System.Drawing.Point(793, 71)
        Me.lblIsJRL.Name = "lblIsJRL"
        Me.lblIsJRL.Size = New System.Drawing.Size(13, 13)
        Me.lblIsJRL.TabIndex = 81
        Me.lblIsJRL.Text = "0"
        '
        'lblPartyMobile
        '
        Me.lblPartyMobile.BackColor = System.Drawing.Color.White
        Me.lblPartyMobile.Location = New System.Drawing.Point(793, 49)
        Me.lblPartyMobile.Name = "lblPartyMobile"
        Me.lblPartyMobile.Size = New System.Drawing.Size(39, 13)
        Me.lblPartyMobile.TabIndex = 82
        '
        'lblPartyName
        '
        Me.lblPartyName.BackColor = System.Drawing.Color.White
        Me.lblPartyName.Location = New System.Drawing.Point(793, 31)
        Me.lblPartyName.Name = "lblPartyName"
        Me.lblPartyName.Size = New System.Drawing.Size(39, 13)
        Me.lblPartyName.TabIndex = 83
        '
        'lblPartyCode
        '
        Me.lblPartyCode.BackColor = System.Drawing.Color.White
        Me.lblPartyCode.Location = New System.Drawing.Point(793, 9)
        Me.lblPartyCode.Name = "lblPartyCode"
        Me.lblPartyCode.Size = New System.Drawing.Size(39, 13)
        Me.lblPartyCode.TabIndex = 84
        '
        'lblShowType
        '
        Me.lblShowType.AutoSize = True
        Me.lblShowType.Location = New System.Drawing.Point(793, 102)
        Me.lblShowType.Name = "lblShowType"
        Me.lblShowType.Size = New System.Drawing.Size(13, 13)
        Me.lblShowType.TabIndex = 85
        Me.lblShowType.Text = "0"
        '
        'mnuSettings
        '
        Me.mnuSettings.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuStopOnCurrencyDenomination, Me.mnuAutoShowAmountRefund, Me.mnuPayMode})
        Me.mnuSettings.Name = "mnuSettings"
        Me.mnuSettings.Size = New System.Drawing.Size(248, 70)
        Me.mnuSettings.Text = "Settings"
        '
        'mnuStopOnCurrencyDenomination
        '
        Me.mnuStopOnCurrencyDenomination.Name = "mnuStopOnCurrencyDenomination"
        Me.mnuStopOnCurrencyDenomination.Size = New System.Drawing.Size(247, 22)
        Me.mnuStopOnCurrencyDenomination.Text = "Stop On Currency Denomination"
        '
        'mnuAutoShowAmountRefund
        '
        Me.mnuAutoShowAmountRefund.Name = "mnuAutoShowAmountRefund"
        Me.mnuAutoShowAmountRefund.Size = New System.Drawing.Size(247, 22)
        Me.mnuAutoShowAmountRefund.Text = "Auto Show Amount Refund"
        '
        'mnuPayMode
        '
        Me.mnuPayMode.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuBlank, Me.mnuCash, Me.mnuCheque, Me.mnuDraft, Me.mnuECS, Me.mnuCARD})
        Me.mnuPayMode.Name = "mnuPayMode"
        Me.mnuPayMode.Size = New System.Drawing.Size(247, 22)
        Me.mnuPayMode.Text = "Pay Mode (Default Selection)"
        '
        'mnuBlank
        '
        Me.mnuBlank.Name = "mnuBlank"
        Me.mnuBlank.Size = New System.Drawing.Size(120, 22)
        Me.mnuBlank.Text = "Blank"
        '
        'mnuCash
        '
        Me.mnuCash.Name = "mnuCash"
        Me.mnuCash.Size = New System.Drawing.Size(120, 22)
        Me.mnuCash.Text = "CASH"
        '
        'mnuCheque
        '
        Me.mnuCheque.Name = "mnuCheque"
        Me.mnuCheque.Size = New System.Drawing.Size(120, 22)
        Me.mnuCheque.Text = "CHEQUE"
        '
        'mnuDraft
        '
        Me.mnuDraft.Name = "mnuDraft"
        Me.mnuDraft.Size = New System.Drawing.Size(120, 22)
        Me.mnuDraft.Text = "DRAFT"
        '
        'mnuECS
        '
        Me.mnuECS.Name = "mnuECS"
        Me.mnuECS.Size = New System.Drawing.Size(120, 22)
        Me.mnuECS.Text = "ECS"
        '
        'mnuCARD
        '
        Me.mnuCARD.Name = "mnuCARD"
        Me.mnuCARD.Size = New System.Drawing.Size(120, 22)
        Me.mnuCARD.Text = "CARD"
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "Currency Box"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label15.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Red
        Me.Label15.Location = New System.Drawing.Point(420, 37)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(128, 21)
        Me.Label15.TabIndex = 6
        Me.Label15.Text = "Balance "
        Me.ToolTip1.SetToolTip(Me.Label15, "Total amount still balanced." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'txtAmtRefund
        '
        Me.txtAmtRefund.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAmtRefund.Enabled = False
        Me.txtAmtRefund.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAmtRefund.Location = New System.Drawing.Point(132, 36)
        Me.txtAmtRefund.MaxLength = 10
        Me.txtAmtRefund.Name = "txtAmtRefund"
        Me.txtAmtRefund.ReadOnly = True
        Me.txtAmtRefund.Size = New System.Drawing.Size(140, 22)
        Me.txtAmtRefund.TabIndex = 5
        Me.txtAmtRefund.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtAmtRefund, "Total amount returned to the customer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'txtAmtCollected
        '
        Me.txtAmtCollected.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAmtCollected.Enabled = False
        Me.txtAmtCollected.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAmtCollected.Location = New System.Drawing.Point(551, 11)
        Me.txtAmtCollected.MaxLength = 0
        Me.txtAmtCollected.Name = "txtAmtCollected"
        Me.txtAmtCollected.Size = New System.Drawing.Size(194, 22)
        Me.txtAmtCollected.TabIndex = 3
        Me.txtAmtCollected.TabStop = False
        Me.txtAmtCollected.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtAmtCollected, "Total amount collected from the customer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'txtAmtReceived
        '
        Me.txtAmtReceived.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAmtReceived.Enabled = False
        Me.txtAmtReceived.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAmtReceived.Location = New System.Drawing.Point(132, 10)
        Me.txtAmtReceived.MaxLength = 10
        Me.txtAmtReceived.Name = "txtAmtReceived"
        Me.txtAmtReceived.ReadOnly = True
        Me.txtAmtReceived.Size = New System.Drawing.Size(139, 22)
        Me.txtAmtReceived.TabIndex = 1
        Me.txtAmtReceived.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtAmtReceived, "Total amount received from the customer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Text10
        '
        Me.Text10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text10.Location = New System.Drawing.Point(7, 41)
        Me.Text10.MaxLength = 0
        Me.Text10.Name = "Text10"
        Me.Text10.Size = New System.Drawing.Size(103, 22)
        Me.Text10.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.Text10, resources.GetString("Text10.ToolTip"))
        '
        'Text8
        '
        Me.Text8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text8.Location = New System.Drawing.Point(339, 29)
        Me.Text8.MaxLength = 30
        Me.Text8.Name = "Text8"
        Me.Text8.Size = New System.Drawing.Size(120, 22)
        Me.Text8.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.Text8, "Mode of Payment Pay." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Text11
        '
        Me.Text11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text11.Location = New System.Drawing.Point(211, 29)
        Me.Text11.MaxLength = 30
        Me.Text11.Name = "Text11"
        Me.Text11.Size = New System.Drawing.Size(126, 22)
        Me.Text11.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.Text11, "Bank Name." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Text9
        '
        Me.Text9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text9.Location = New System.Drawing.Point(5, 29)
        Me.Text9.MaxLength = 30
        Me.Text9.Name = "Text9"
        Me.Text9.Size = New System.Drawing.Size(107, 22)
        Me.Text9.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.Text9, "No of the Cheque/Draft etc." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Text55_2
        '
        Me.Text55_2.Location = New System.Drawing.Point(73, 59)
        Me.Text55_2.MaxLength = 5
        Me.Text55_2.Name = "Text55_2"
        Me.Text55_2.Size = New System.Drawing.Size(43, 22)
        Me.Text55_2.TabIndex = 26
        Me.Text55_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text55_2, "Total count of note for Rs 500 returned to the customer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Text5_2
        '
        Me.Text5_2.Location = New System.Drawing.Point(4, 59)
        Me.Text5_2.MaxLength = 5
        Me.Text5_2.Name = "Text5_2"
        Me.Text5_2.Size = New System.Drawing.Size(62, 22)
        Me.Text5_2.TabIndex = 6
        Me.Text5_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text5_2, "Total count of note for Rs 500 received from the customer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Text55_10
        '
        Me.Text55_10.Location = New System.Drawing.Point(73, 218)
        Me.Text55_10.MaxLength = 5
        Me.Text55_10.Name = "Text55_10"
        Me.Text55_10.Size = New System.Drawing.Size(43, 22)
        Me.Text55_10.TabIndex = 34
        Me.Text55_10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text55_10, "Total count of note for Rs 1 returned to the customer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Text55_9
        '
        Me.Text55_9.Location = New System.Drawing.Point(73, 196)
        Me.Text55_9.MaxLength = 5
        Me.Text55_9.Name = "Text55_9"
        Me.Text55_9.Size = New System.Drawing.Size(43, 22)
        Me.Text55_9.TabIndex = 33
        Me.Text55_9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text55_9, "Total count of note for Rs 2 returned to the customer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Text55_8
        '
        Me.Text55_8.Location = New System.Drawing.Point(73, 177)
        Me.Text55_8.MaxLength = 5
        Me.Text55_8.Name = "Text55_8"
        Me.Text55_8.Size = New System.Drawing.Size(43, 22)
        Me.Text55_8.TabIndex = 32
        Me.Text55_8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text55_8, "Total count of note for Rs 5 returned to the customer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Text55_7
        '
        Me.Text55_7.Location = New System.Drawing.Point(73, 158)
        Me.Text55_7.MaxLength = 5
        Me.Text55_7.Name = "Text55_7"
        Me.Text55_7.Size = New System.Drawing.Size(43, 22)
        Me.Text55_7.TabIndex = 31
        Me.Text55_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text55_7, "Total count of note for Rs 10 returned to the customer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Text55_6
        '
        Me.Text55_6.Location = New System.Drawing.Point(73, 138)
        Me.Text55_6.MaxLength = 5
        Me.Text55_6.Name = "Text55_6"
        Me.Text55_6.Size = New System.Drawing.Size(43, 22)
        Me.Text55_6.TabIndex = 30
        Me.Text55_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text55_6, "Total count of note for Rs 20 returned to the customer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Text55_5
        '
        Me.Text55_5.Location = New System.Drawing.Point(73, 118)
        Me.Text55_5.MaxLength = 5
        Me.Text55_5.Name = "Text55_5"
        Me.Text55_5.Size = New System.Drawing.Size(43, 22)
        Me.Text55_5.TabIndex = 29
        Me.Text55_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text55_5, "Total count of note for Rs 50 returned to the customer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Text55_4
        '
        Me.Text55_4.Location = New System.Drawing.Point(73, 99)
        Me.Text55_4.MaxLength = 5
        Me.Text55_4.Name = "Text55_4"
        Me.Text55_4.Size = New System.Drawing.Size(43, 22)
        Me.Text55_4.TabIndex = 28
        Me.Text55_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text55_4, "Total count of note for Rs 100 returned to the customer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Text55_3
        '
        Me.Text55_3.Location = New System.Drawing.Point(73, 79)
        Me.Text55_3.MaxLength = 5
        Me.Text55_3.Name = "Text55_3"
        Me.Text55_3.Size = New System.Drawing.Size(43, 22)
        Me.Text55_3.TabIndex = 27
        Me.Text55_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text55_3, "Total count of note for Rs 200 returned to the customer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Text55_1
        '
        Me.Text55_1.Location = New System.Drawing.Point(74, 60)
        Me.Text55_1.MaxLength = 5
        Me.Text55_1.Name = "Text55_1"
        Me.Text55_1.Size = New System.Drawing.Size(43, 22)
        Me.Text55_1.TabIndex = 25
        Me.Text55_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text55_1, "Total count of note for Rs 1000 returned to the customer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.Text55_1.Visible = False
        '
        'Text55_0
        '
        Me.Text55_0.Location = New System.Drawing.Point(73, 40)
        Me.Text55_0.MaxLength = 5
        Me.Text55_0.Name = "Text55_0"
        Me.Text55_0.Size = New System.Drawing.Size(43, 22)
        Me.Text55_0.TabIndex = 24
        Me.Text55_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text55_0, "Total count of note for Rs 2000 returned to the customer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Text5_10
        '
        Me.Text5_10.Location = New System.Drawing.Point(4, 218)
        Me.Text5_10.MaxLength = 5
        Me.Text5_10.Name = "Text5_10"
        Me.Text5_10.Size = New System.Drawing.Size(62, 22)
        Me.Text5_10.TabIndex = 22
        Me.Text5_10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text5_10, "Total count of note for Rs 1 received from the customer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Text5_9
        '
        Me.Text5_9.Location = New System.Drawing.Point(4, 196)
        Me.Text5_9.MaxLength = 5
        Me.Text5_9.Name = "Text5_9"
        Me.Text5_9.Size = New System.Drawing.Size(62, 22)
        Me.Text5_9.TabIndex = 20
        Me.Text5_9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text5_9, "Total count of note for Rs 2 received from the customer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Text5_7
        '
        Me.Text5_7.Location = New System.Drawing.Point(4, 158)
        Me.Text5_7.MaxLength = 5
        Me.Text5_7.Name = "Text5_7"
        Me.Text5_7.Size = New System.Drawing.Size(62, 22)
        Me.Text5_7.TabIndex = 16
        Me.Text5_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text5_7, "Total count of note for Rs 10 received from the customer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Text5_6
        '
        Me.Text5_6.Location = New System.Drawing.Point(4, 137)
        Me.Text5_6.MaxLength = 5
        Me.Text5_6.Name = "Text5_6"
        Me.Text5_6.Size = New System.Drawing.Size(62, 22)
        Me.Text5_6.TabIndex = 14
        Me.Text5_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text5_6, "Total count of note for Rs 20 received from the customer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Text5_5
        '
        Me.Text5_5.Location = New System.Drawing.Point(4, 118)
        Me.Text5_5.MaxLength = 5
        Me.Text5_5.Name = "Text5_5"
        Me.Text5_5.Size = New System.Drawing.Size(62, 22)
        Me.Text5_5.TabIndex = 12
        Me.Text5_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text5_5, "Total count of note for Rs 50 received from the customer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Text5_4
        '
        Me.Text5_4.Location = New System.Drawing.Point(4, 99)
        Me.Text5_4.MaxLength = 5
        Me.Text5_4.Name = "Text5_4"
        Me.Text5_4.Size = New System.Drawing.Size(62, 22)
        Me.Text5_4.TabIndex = 10
        Me.Text5_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text5_4, "Total count of note for Rs 100 received from the customer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Text5_3
        '
        Me.Text5_3.Location = New System.Drawing.Point(4, 78)
        Me.Text5_3.MaxLength = 5
        Me.Text5_3.Name = "Text5_3"
        Me.Text5_3.Size = New System.Drawing.Size(62, 22)
        Me.Text5_3.TabIndex = 8
        Me.Text5_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text5_3, "Total count of note for Rs 200 received from the customer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Text5_1
        '
        Me.Text5_1.Location = New System.Drawing.Point(4, 59)
        Me.Text5_1.MaxLength = 5
        Me.Text5_1.Name = "Text5_1"
        Me.Text5_1.Size = New System.Drawing.Size(62, 22)
        Me.Text5_1.TabIndex = 4
        Me.Text5_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text5_1, "Total count of note for Rs 1000 received from the customer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.Text5_1.Visible = False
        '
        'Text5_0
        '
        Me.Text5_0.Location = New System.Drawing.Point(4, 39)
        Me.Text5_0.MaxLength = 5
        Me.Text5_0.Name = "Text5_0"
        Me.Text5_0.Size = New System.Drawing.Size(62, 22)
        Me.Text5_0.TabIndex = 1
        Me.Text5_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text5_0, "Total count of note for Rs 2000 received from the customer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Text5_8
        '
        Me.Text5_8.Location = New System.Drawing.Point(4, 176)
        Me.Text5_8.MaxLength = 5
        Me.Text5_8.Name = "Text5_8"
        Me.Text5_8.Size = New System.Drawing.Size(62, 22)
        Me.Text5_8.TabIndex = 18
        Me.Text5_8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text5_8, "Total count of note for Rs 5 received from the customer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'txtAmount
        '
        Me.txtAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAmount.Location = New System.Drawing.Point(114, 41)
        Me.txtAmount.MaxLength = 0
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(112, 22)
        Me.txtAmount.TabIndex = 4
        Me.txtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtAmount, "Total amount collected from the customer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'dgvPaymentInfo
        '
        Me.dgvPaymentInfo.AllowUserToAddRows = False
        Me.dgvPaymentInfo.AllowUserToDeleteRows = False
        Me.dgvPaymentInfo.BackgroundColor = System.Drawing.Color.White
        Me.dgvPaymentInfo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvPaymentInfo.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Teal
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvPaymentInfo.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvPaymentInfo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Lime
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvPaymentInfo.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvPaymentInfo.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvPaymentInfo.EnableHeadersVisualStyles = False
        Me.dgvPaymentInfo.GridColor = System.Drawing.Color.Black
        Me.dgvPaymentInfo.Location = New System.Drawing.Point(3, 18)
        Me.dgvPaymentInfo.Name = "dgvPaymentInfo"
        Me.dgvPaymentInfo.ReadOnly = True
        Me.dgvPaymentInfo.RowHeadersVisible = False
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Lime
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvPaymentInfo.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvPaymentInfo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPaymentInfo.Size = New System.Drawing.Size(560, 222)
        Me.dgvPaymentInfo.TabIndex = 0
        Me.dgvPaymentInfo.TabStop = False
        Me.ToolTip1.SetToolTip(Me.dgvPaymentInfo, "Press Enter Or Double Click Mouse For Edit." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press Delete Key To Remove Entry." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press Ctrl" & _
                "+A Or F9 To Move Focus Out Of Grid.")
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.Color.Lime
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOk.Location = New System.Drawing.Point(710, 9)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(38, 63)
        Me.btnOk.TabIndex = 7
        Me.btnOk.Text = "&Ok"
        Me.ToolTip1.SetToolTip(Me.btnOk, "Click here to accept the current denomination received from the customer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'cmbBank
        '
        Me.cmbBank.FormattingEnabled = True
        Me.cmbBank.Location = New System.Drawing.Point(490, 5)
        Me.cmbBank.Name = "cmbBank"
        Me.cmbBank.Size = New System.Drawing.Size(243, 21)
        Me.cmbBank.TabIndex = 98
        Me.ToolTip1.SetToolTip(Me.cmbBank, "Press F11 to edit or Esc to Cancel The Change.")
        '
        'cmbCash
        '
        Me.cmbCash.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCash.FormattingEnabled = True
        Me.cmbCash.Location = New System.Drawing.Point(122, 4)
        Me.cmbCash.Name = "cmbCash"
        Me.cmbCash.Size = New System.Drawing.Size(219, 24)
        Me.cmbCash.TabIndex = 100
        Me.ToolTip1.SetToolTip(Me.cmbCash, "Press F11 to edit or Esc to Cancel The Change.")
        '
        'cmbDefAcc
        '
        Me.cmbDefAcc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDefAcc.FormattingEnabled = True
        Me.cmbDefAcc.Location = New System.Drawing.Point(137, 6)
        Me.cmbDefAcc.Name = "cmbDefAcc"
        Me.cmbDefAcc.Size = New System.Drawing.Size(219, 24)
        Me.cmbDefAcc.TabIndex = 100
        Me.ToolTip1.SetToolTip(Me.cmbDefAcc, "Press F11 to edit or Esc to Cancel The Change.")
        '
        'txtRefNo
        '
        Me.txtRefNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRefNo.Location = New System.Drawing.Point(148, 27)
        Me.txtRefNo.MaxLength = 30
        Me.txtRefNo.Name = "txtRefNo"
        Me.txtRefNo.Size = New System.Drawing.Size(93, 22)
        Me.txtRefNo.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtRefNo, "Enter Ref No.")
        '
        'lblwalletcode
        '
        Me.lblwalletcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblwalletcode.Location = New System.Drawing.Point(488, 40)
        Me.lblwalletcode.MaxLength = 30
        Me.lblwalletcode.Name = "lblwalletcode"
        Me.lblwalletcode.Size = New System.Drawing.Size(107, 22)
        Me.lblwalletcode.TabIndex = 103
        Me.lblwalletcode.TabStop = False
        Me.lblwalletcode.Text = "0"
        Me.ToolTip1.SetToolTip(Me.lblwalletcode, "No of the Cheque/Draft etc." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.lblwalletcode.Visible = False
        '
        'txtWDate
        '
        Me.txtWDate.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWDate.Location = New System.Drawing.Point(245, 27)
        Me.txtWDate.Mask = "00/00/0000"
        Me.txtWDate.Name = "txtWDate"
        Me.txtWDate.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtWDate.Size = New System.Drawing.Size(91, 22)
        Me.txtWDate.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtWDate, "Enter Date")
        Me.txtWDate.ValidatingType = GetType(Date)
        '
        'btnDefaultAccount
        '
        Me.btnDefaultAccount.BackColor = System.Drawing.Color.Lime
        Me.btnDefaultAccount.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnDefaultAccount.Font = New System.Drawing.Font("Webdings", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnDefaultAccount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDefaultAccount.Location = New System.Drawing.Point(360, 5)
        Me.btnDefaultAccount.Name = "btnDefaultAccount"
        Me.btnDefaultAccount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnDefaultAccount.Size = New System.Drawing.Size(24, 22)
        Me.btnDefaultAccount.TabIndex = 13
        Me.btnDefaultAccount.TabStop = False
        Me.btnDefaultAccount.Text = "2"
        Me.ToolTip1.SetToolTip(Me.btnDefaultAccount, "To Add New Party Click Here")
        Me.btnDefaultAccount.UseVisualStyleBackColor = False
        '
        'txtWalletName
        '
        Me.txtWalletName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtWalletName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWalletName.Location = New System.Drawing.Point(5, 27)
        Me.txtWalletName.MaxLength = 30
        Me.txtWalletName.Name = "txtWalletName"
        Me.txtWalletName.Size = New System.Drawing.Size(118, 22)
        Me.txtWalletName.TabIndex = 1
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.Label17)
        Me.Frame1.Controls.Add(Me.Label16)
        Me.Frame1.Controls.Add(Me.Label6_2)
        Me.Frame1.Controls.Add(Me.Label6_10)
        Me.Frame1.Controls.Add(Me.Label6_5)
        Me.Frame1.Controls.Add(Me.Label6_8)
        Me.Frame1.Controls.Add(Me.Label6_9)
        Me.Frame1.Controls.Add(Me.Label6_3)
        Me.Frame1.Controls.Add(Me.Label6_4)
        Me.Frame1.Controls.Add(Me.Label6_6)
        Me.Frame1.Controls.Add(Me.Label6_7)
        Me.Frame1.Controls.Add(Me.Label6_0)
        Me.Frame1.Controls.Add(Me.chkAutoCurrencyDeno)
        Me.Frame1.Controls.Add(Me.Frame4)
        Me.Frame1.Controls.Add(Me.Frame3)
        Me.Frame1.Controls.Add(Me.btnOk)
        Me.Frame1.Controls.Add(Me.Frame2)
        Me.Frame1.Controls.Add(Me.Frame5)
        Me.Frame1.Location = New System.Drawing.Point(0, 124)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(762, 415)
        Me.Frame1.TabIndex = 1
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label17.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(7, 88)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(167, 19)
        Me.Label17.TabIndex = 47
        Me.Label17.Text = "Currency Denomination"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(7, 108)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(49, 18)
        Me.Label16.TabIndex = 46
        Me.Label16.Text = "Money"
        '
        'Label6_2
        '
        Me.Label6_2.BackColor = System.Drawing.Color.Navy
        Me.Label6_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label6_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6_2.ForeColor = System.Drawing.Color.Yellow
        Me.Label6_2.Location = New System.Drawing.Point(7, 148)
        Me.Label6_2.Name = "Label6_2"
        Me.Label6_2.Size = New System.Drawing.Size(43, 20)
        Me.Label6_2.TabIndex = 37
        Me.Label6_2.Text = "500"
        Me.Label6_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6_10
        '
        Me.Label6_10.BackColor = System.Drawing.Color.Navy
        Me.Label6_10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label6_10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6_10.ForeColor = System.Drawing.Color.Yellow
        Me.Label6_10.Location = New System.Drawing.Point(7, 307)
        Me.Label6_10.Name = "Label6_10"
        Me.Label6_10.Size = New System.Drawing.Size(43, 20)
        Me.Label6_10.TabIndex = 45
        Me.Label6_10.Text = "1"
        Me.Label6_10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6_5
        '
        Me.Label6_5.BackColor = System.Drawing.Color.Navy
        Me.Label6_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label6_5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6_5.ForeColor = System.Drawing.Color.Yellow
        Me.Label6_5.Location = New System.Drawing.Point(7, 207)
        Me.Label6_5.Name = "Label6_5"
        Me.Label6_5.Size = New System.Drawing.Size(43, 20)
        Me.Label6_5.TabIndex = 40
        Me.Label6_5.Text = "50"
        Me.Label6_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6_8
        '
        Me.Label6_8.BackColor = System.Drawing.Color.Navy
        Me.Label6_8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label6_8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6_8.ForeColor = System.Drawing.Color.Yellow
        Me.Label6_8.Location = New System.Drawing.Point(7, 267)
        Me.Label6_8.Name = "Label6_8"
        Me.Label6_8.Size = New System.Drawing.Size(43, 20)
        Me.Label6_8.TabIndex = 43
        Me.Label6_8.Text = "5"
        Me.Label6_8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6_9
        '
        Me.Label6_9.BackColor = System.Drawing.Color.Navy
        Me.Label6_9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label6_9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6_9.ForeColor = System.Drawing.Color.Yellow
        Me.Label6_9.Location = New System.Drawing.Point(7, 287)
        Me.Label6_9.Name = "Label6_9"
        Me.Label6_9.Size = New System.Drawing.Size(43, 20)
        Me.Label6_9.TabIndex = 44
        Me.Label6_9.Text = "2"
        Me.Label6_9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6_3
        '
        Me.Label6_3.BackColor = System.Drawing.Color.Navy
        Me.Label6_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label6_3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6_3.ForeColor = System.Drawing.Color.Yellow
        Me.Label6_3.Location = New System.Drawing.Point(7, 168)
        Me.Label6_3.Name = "Label6_3"
        Me.Label6_3.Size = New System.Drawing.Size(43, 20)
        Me.Label6_3.TabIndex = 38
        Me.Label6_3.Text = "200"
        Me.Label6_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6_4
        '
        Me.Label6_4.BackColor = System.Drawing.Color.Navy
        Me.Label6_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label6_4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6_4.ForeColor = System.Drawing.Color.Yellow
        Me.Label6_4.Location = New System.Drawing.Point(7, 188)
        Me.Label6_4.Name = "Label6_4"
        Me.Label6_4.Size = New System.Drawing.Size(43, 20)
        Me.Label6_4.TabIndex = 39
        Me.Label6_4.Text = "100"
        Me.Label6_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6_6
        '
        Me.Label6_6.BackColor = System.Drawing.Color.Navy
        Me.Label6_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label6_6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6_6.ForeColor = System.Drawing.Color.Yellow
        Me.Label6_6.Location = New System.Drawing.Point(7, 227)
        Me.Label6_6.Name = "Label6_6"
        Me.Label6_6.Size = New System.Drawing.Size(43, 20)
        Me.Label6_6.TabIndex = 41
        Me.Label6_6.Text = "20"
        Me.Label6_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6_7
        '
        Me.Label6_7.BackColor = System.Drawing.Color.Navy
        Me.Label6_7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label6_7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6_7.ForeColor = System.Drawing.Color.Yellow
        Me.Label6_7.Location = New System.Drawing.Point(7, 247)
        Me.Label6_7.Name = "Label6_7"
        Me.Label6_7.Size = New System.Drawing.Size(43, 20)
        Me.Label6_7.TabIndex = 42
        Me.Label6_7.Text = "10"
        Me.Label6_7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6_0
        '
        Me.Label6_0.BackColor = System.Drawing.Color.Navy
        Me.Label6_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label6_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6_0.ForeColor = System.Drawing.Color.Yellow
        Me.Label6_0.Location = New System.Drawing.Point(7, 129)
        Me.Label6_0.Name = "Label6_0"
        Me.Label6_0.Size = New System.Drawing.Size(43, 20)
        Me.Label6_0.TabIndex = 36
        Me.Label6_0.Text = "2000"
        Me.Label6_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkAutoCurrencyDeno
        '
        Me.chkAutoCurrencyDeno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAutoCurrencyDeno.Location = New System.Drawing.Point(6, 68)
        Me.chkAutoCurrencyDeno.Name = "chkAutoCurrencyDeno"
        Me.chkAutoCurrencyDeno.Size = New System.Drawing.Size(197, 20)
        Me.chkAutoCurrencyDeno.TabIndex = 1
        Me.chkAutoCurrencyDeno.Text = "Auto Currency Denomination"
        Me.chkAutoCurrencyDeno.UseVisualStyleBackColor = True
        '
        'Frame4
        '
        Me.Frame4.Controls.Add(Me.Label4)
        Me.Frame4.Controls.Add(Me.Label5)
        Me.Frame4.Controls.Add(Me.Label15)
        Me.Frame4.Controls.Add(Me.txtAmtRefund)
        Me.Frame4.Controls.Add(Me.Label12)
        Me.Frame4.Controls.Add(Me.txtAmtCollected)
        Me.Frame4.Controls.Add(Me.txtAmtReceived)
        Me.Frame4.Controls.Add(Me.Label3)
        Me.Frame4.Location = New System.Drawing.Point(3, 342)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Size = New System.Drawing.Size(758, 68)
        Me.Frame4.TabIndex = 6
        Me.Frame4.TabStop = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(420, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(127, 21)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Payment Collected"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label5.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(553, 36)
        Me.Label5.Margin = New System.Windows.Forms.Padding(0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(191, 22)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "1000.00"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(3, 36)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(125, 21)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "Refund Amount "
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(125, 21)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Amount Received "
        '
        'Frame3
        '
        Me.Frame3.Controls.Add(Me.txtAmount)
        Me.Frame3.Controls.Add(Me.Picture1)
        Me.Frame3.Controls.Add(Me.Label6)
        Me.Frame3.Controls.Add(Me.LabelAdj)
        Me.Frame3.Controls.Add(Me.Text10)
        Me.Frame3.Controls.Add(Me.Label14)
        Me.Frame3.Controls.Add(Me.pnlWalletDetail)
        Me.Frame3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.Location = New System.Drawing.Point(3, 3)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Size = New System.Drawing.Size(698, 70)
        Me.Frame3.TabIndex = 2
        Me.Frame3.TabStop = False
        '
        'Picture1
        '
        Me.Picture1.Controls.Add(Me.Label8)
        Me.Picture1.Controls.Add(Me.Label7)
        Me.Picture1.Controls.Add(Me.Label10)
        Me.Picture1.Controls.Add(Me.Text8)
        Me.Picture1.Controls.Add(Me.Text11)
        Me.Picture1.Controls.Add(Me.MaskEdBox2)
        Me.Picture1.Controls.Add(Me.Text9)
        Me.Picture1.Controls.Add(Me.Label11)
        Me.Picture1.Location = New System.Drawing.Point(226, 11)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.Size = New System.Drawing.Size(463, 54)
        Me.Picture1.TabIndex = 5
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(339, 7)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(118, 19)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "MOP Pay"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(212, 7)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(121, 18)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "MOP Bank"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(117, 7)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(88, 19)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "MOP Date"
        '
        'MaskEdBox2
        '
        Me.MaskEdBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MaskEdBox2.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskEdBox2.Location = New System.Drawing.Point(116, 29)
        Me.MaskEdBox2.Mask = "00/00/0000"
        Me.MaskEdBox2.Name = "MaskEdBox2"
        Me.MaskEdBox2.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskEdBox2.Size = New System.Drawing.Size(91, 22)
        Me.MaskEdBox2.TabIndex = 3
        Me.MaskEdBox2.ValidatingType = GetType(Date)
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label11.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(6, 7)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(105, 18)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "No"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(116, 17)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(109, 22)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Pay Amount"
        '
        'LabelAdj
        '
        Me.LabelAdj.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.LabelAdj.Location = New System.Drawing.Point(9, 71)
        Me.LabelAdj.Name = "LabelAdj"
        Me.LabelAdj.Size = New System.Drawing.Size(547, 14)
        Me.LabelAdj.TabIndex = 6
        Me.LabelAdj.Visible = False
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label14.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(9, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(100, 22)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Pay Mode"
        '
        'pnlWalletDetail
        '
        Me.pnlWalletDetail.Controls.Add(Me.cmdCreateWallet)
        Me.pnlWalletDetail.Controls.Add(Me.lblWalletName)
        Me.pnlWalletDetail.Controls.Add(Me.lblWDate)
        Me.pnlWalletDetail.Controls.Add(Me.txtWalletName)
        Me.pnlWalletDetail.Controls.Add(Me.txtWDate)
        Me.pnlWalletDetail.Controls.Add(Me.txtRefNo)
        Me.pnlWalletDetail.Controls.Add(Me.lblRefNo)
        Me.pnlWalletDetail.Location = New System.Drawing.Point(235, 12)
        Me.pnlWalletDetail.Name = "pnlWalletDetail"
        Me.pnlWalletDetail.Size = New System.Drawing.Size(343, 54)
        Me.pnlWalletDetail.TabIndex = 6
        Me.pnlWalletDetail.Visible = False
        '
        'cmdCreateWallet
        '
        Me.cmdCreateWallet.BackColor = System.Drawing.Color.Lime
        Me.cmdCreateWallet.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCreateWallet.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCreateWallet.Font = New System.Drawing.Font("Webdings", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.cmdCreateWallet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCreateWallet.Location = New System.Drawing.Point(125, 27)
        Me.cmdCreateWallet.Name = "cmdCreateWallet"
        Me.cmdCreateWallet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCreateWallet.Size = New System.Drawing.Size(19, 23)
        Me.cmdCreateWallet.TabIndex = 7
        Me.cmdCreateWallet.TabStop = False
        Me.cmdCreateWallet.Text = "2"
        Me.cmdCreateWallet.UseVisualStyleBackColor = False
        '
        'lblWalletName
        '
        Me.lblWalletName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWalletName.Location = New System.Drawing.Point(5, 7)
        Me.lblWalletName.Name = "lblWalletName"
        Me.lblWalletName.Size = New System.Drawing.Size(126, 20)
        Me.lblWalletName.TabIndex = 4
        Me.lblWalletName.Text = "Wallet Name"
        '
        'lblWDate
        '
        Me.lblWDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWDate.Location = New System.Drawing.Point(245, 8)
        Me.lblWDate.Name = "lblWDate"
        Me.lblWDate.Size = New System.Drawing.Size(70, 16)
        Me.lblWDate.TabIndex = 2
        Me.lblWDate.Text = "Date"
        '
        'lblRefNo
        '
        Me.lblRefNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRefNo.Location = New System.Drawing.Point(150, 8)
        Me.lblRefNo.Name = "lblRefNo"
        Me.lblRefNo.Size = New System.Drawing.Size(77, 19)
        Me.lblRefNo.TabIndex = 0
        Me.lblRefNo.Text = "Ref No"
        '
        'Frame2
        '
        Me.Frame2.Controls.Add(Me.Text55_2)
        Me.Frame2.Controls.Add(Me.Text5_2)
        Me.Frame2.Controls.Add(Me.Text55_10)
        Me.Frame2.Controls.Add(Me.Text55_9)
        Me.Frame2.Controls.Add(Me.Text55_8)
        Me.Frame2.Controls.Add(Me.Text55_7)
        Me.Frame2.Controls.Add(Me.Text55_6)
        Me.Frame2.Controls.Add(Me.Text55_5)
        Me.Frame2.Controls.Add(Me.Text55_4)
        Me.Frame2.Controls.Add(Me.Text55_3)
        Me.Frame2.Controls.Add(Me.Text55_1)
        Me.Frame2.Controls.Add(Me.Text55_0)
        Me.Frame2.Controls.Add(Me.Text5_10)
        Me.Frame2.Controls.Add(Me.Text5_9)
        Me.Frame2.Controls.Add(Me.Text5_8)
        Me.Frame2.Controls.Add(Me.Text5_7)
        Me.Frame2.Controls.Add(Me.Text5_6)
        Me.Frame2.Controls.Add(Me.Text5_5)
        Me.Frame2.Controls.Add(Me.Text5_4)
        Me.Frame2.Controls.Add(Me.Text5_3)
        Me.Frame2.Controls.Add(Me.Text5_1)
        Me.Frame2.Controls.Add(Me.Text5_0)
        Me.Frame2.Controls.Add(Me.Label6_1)
        Me.Frame2.Controls.Add(Me.Label6_12)
        Me.Frame2.Controls.Add(Me.Label6_11)
        Me.Frame2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.Location = New System.Drawing.Point(55, 90)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(120, 246)
        Me.Frame2.TabIndex = 4
        Me.Frame2.TabStop = False
        '
        'Label6_1
        '
        Me.Label6_1.BackColor = System.Drawing.Color.Navy
        Me.Label6_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label6_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6_1.ForeColor = System.Drawing.Color.Yellow
        Me.Label6_1.Location = New System.Drawing.Point(8, 60)
        Me.Label6_1.Name = "Label6_1"
        Me.Label6_1.Size = New System.Drawing.Size(43, 20)
        Me.Label6_1.TabIndex = 3
        Me.Label6_1.Text = "1000"
        Me.Label6_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label6_1.Visible = False
        '
        'Label6_12
        '
        Me.Label6_12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6_12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6_12.Location = New System.Drawing.Point(70, 18)
        Me.Label6_12.Name = "Label6_12"
        Me.Label6_12.Size = New System.Drawing.Size(51, 18)
        Me.Label6_12.TabIndex = 23
        Me.Label6_12.Text = "Refund"
        '
        'Label6_11
        '
        Me.Label6_11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6_11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6_11.Location = New System.Drawing.Point(2, 18)
        Me.Label6_11.Name = "Label6_11"
        Me.Label6_11.Size = New System.Drawing.Size(67, 18)
        Me.Label6_11.TabIndex = 0
        Me.Label6_11.Text = "Received"
        '
        'Frame5
        '
        Me.Frame5.Controls.Add(Me.dgvPaymentInfo)
        Me.Frame5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Frame5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame5.Location = New System.Drawing.Point(183, 75)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Size = New System.Drawing.Size(571, 240)
        Me.Frame5.TabIndex = 5
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "     Details Of Transaction"
        '
        'lblTotAmtRefund
        '
        Me.lblTotAmtRefund.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotAmtRefund.Location = New System.Drawing.Point(937, 33)
        Me.lblTotAmtRefund.Name = "lblTotAmtRefund"
        Me.lblTotAmtRefund.Size = New System.Drawing.Size(27, 15)
        Me.lblTotAmtRefund.TabIndex = 91
        Me.lblTotAmtRefund.Text = "0.0"
        '
        'lblTotAmtReceived
        '
        Me.lblTotAmtReceived.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotAmtReceived.Location = New System.Drawing.Point(937, 10)
        Me.lblTotAmtReceived.Name = "lblTotAmtReceived"
        Me.lblTotAmtReceived.Size = New System.Drawing.Size(27, 22)
        Me.lblTotAmtReceived.TabIndex = 90
        Me.lblTotAmtReceived.Text = "0.0"
        '
        'lblTotAmountCollected
        '
        Me.lblTotAmountCollected.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotAmountCollected.Location = New System.Drawing.Point(937, 53)
        Me.lblTotAmountCollected.Name = "lblTotAmountCollected"
        Me.lblTotAmountCollected.Size = New System.Drawing.Size(27, 16)
        Me.lblTotAmountCollected.TabIndex = 89
        Me.lblTotAmountCollected.Text = "0.0"
        '
        'lblEditMode
        '
        Me.lblEditMode.AutoSize = True
        Me.lblEditMode.Location = New System.Drawing.Point(875, 198)
        Me.lblEditMode.Name = "lblEditMode"
        Me.lblEditMode.Size = New System.Drawing.Size(13, 13)
        Me.lblEditMode.TabIndex = 92
        Me.lblEditMode.Text = "0"
        '
        'lblRsBalance
        '
        Me.lblRsBalance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRsBalance.Location = New System.Drawing.Point(394, 40)
        Me.lblRsBalance.Name = "lblRsBalance"
        Me.lblRsBalance.Size = New System.Drawing.Size(72, 16)
        Me.lblRsBalance.TabIndex = 93
        Me.lblRsBalance.Text = "0"
        Me.lblRsBalance.Visible = False
        '
        'lblChCurrencyRec
        '
        Me.lblChCurrencyRec.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChCurrencyRec.Location = New System.Drawing.Point(487, 19)
        Me.lblChCurrencyRec.Name = "lblChCurrencyRec"
        Me.lblChCurrencyRec.Size = New System.Drawing.Size(72, 16)
        Me.lblChCurrencyRec.TabIndex = 94
        Me.lblChCurrencyRec.Text = "0"
        Me.lblChCurrencyRec.Visible = False
        '
        'lblChCurrencyRef
        '
        Me.lblChCurrencyRef.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChCurrencyRef.Location = New System.Drawing.Point(585, 19)
        Me.lblChCurrencyRef.Name = "lblChCurrencyRef"
        Me.lblChCurrencyRef.Size = New System.Drawing.Size(72, 16)
        Me.lblChCurrencyRef.TabIndex = 95
        Me.lblChCurrencyRef.Text = "0"
        Me.lblChCurrencyRef.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.lblDefaultBankAccInfo)
        Me.Panel1.Controls.Add(Me.lblDefaultCashAccInfo)
        Me.Panel1.Controls.Add(Me.cmbBank)
        Me.Panel1.Controls.Add(Me.cmbCash)
        Me.Panel1.Location = New System.Drawing.Point(3, 589)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(762, 31)
        Me.Panel1.TabIndex = 96
        Me.Panel1.Visible = False
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(4, 4)
        Me.Label13.Margin = New System.Windows.Forms.Padding(0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(117, 25)
        Me.Label13.TabIndex = 101
        Me.Label13.Text = "Def Cash A/C :"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(368, 4)
        Me.Label9.Margin = New System.Windows.Forms.Padding(0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(117, 25)
        Me.Label9.TabIndex = 100
        Me.Label9.Text = "Def Bank A/C :"
        '
        'lblDefaultBankAccInfo
        '
        Me.lblDefaultBankAccInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDefaultBankAccInfo.ForeColor = System.Drawing.Color.Black
        Me.lblDefaultBankAccInfo.Location = New System.Drawing.Point(487, 5)
        Me.lblDefaultBankAccInfo.Margin = New System.Windows.Forms.Padding(0)
        Me.lblDefaultBankAccInfo.Name = "lblDefaultBankAccInfo"
        Me.lblDefaultBankAccInfo.Size = New System.Drawing.Size(264, 21)
        Me.lblDefaultBankAccInfo.TabIndex = 99
        Me.lblDefaultBankAccInfo.Text = "Default Bank Account"
        '
        'lblDefaultCashAccInfo
        '
        Me.lblDefaultCashAccInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblDefaultCashAccInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDefaultCashAccInfo.ForeColor = System.Drawing.Color.Black
        Me.lblDefaultCashAccInfo.Location = New System.Drawing.Point(119, 4)
        Me.lblDefaultCashAccInfo.Margin = New System.Windows.Forms.Padding(0)
        Me.lblDefaultCashAccInfo.Name = "lblDefaultCashAccInfo"
        Me.lblDefaultCashAccInfo.Size = New System.Drawing.Size(232, 23)
        Me.lblDefaultCashAccInfo.TabIndex = 9
        Me.lblDefaultCashAccInfo.Text = "Default Cash Account"
        '
        'lblDefaultBankAccCode
        '
        Me.lblDefaultBankAccCode.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDefaultBankAccCode.ForeColor = System.Drawing.Color.Red
        Me.lblDefaultBankAccCode.Location = New System.Drawing.Point(261, 35)
        Me.lblDefaultBankAccCode.Margin = New System.Windows.Forms.Padding(0)
        Me.lblDefaultBankAccCode.Name = "lblDefaultBankAccCode"
        Me.lblDefaultBankAccCode.Size = New System.Drawing.Size(42, 22)
        Me.lblDefaultBankAccCode.TabIndex = 99
        Me.lblDefaultBankAccCode.Text = "0"
        Me.lblDefaultBankAccCode.Visible = False
        '
        'lblDefaultCashAccCode
        '
        Me.lblDefaultCashAccCode.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDefaultCashAccCode.ForeColor = System.Drawing.Color.Red
        Me.lblDefaultCashAccCode.Location = New System.Drawing.Point(205, 34)
        Me.lblDefaultCashAccCode.Margin = New System.Windows.Forms.Padding(0)
        Me.lblDefaultCashAccCode.Name = "lblDefaultCashAccCode"
        Me.lblDefaultCashAccCode.Size = New System.Drawing.Size(42, 22)
        Me.lblDefaultCashAccCode.TabIndex = 97
        Me.lblDefaultCashAccCode.Text = "0"
        Me.lblDefaultCashAccCode.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel2.CausesValidation = False
        Me.Panel2.Controls.Add(Me.cmdMakeEMI)
        Me.Panel2.Controls.Add(Me.Command4)
        Me.Panel2.Controls.Add(Me.Command1)
        Me.Panel2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Panel2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Panel2.Location = New System.Drawing.Point(390, 584)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Panel2.Size = New System.Drawing.Size(372, 35)
        Me.Panel2.TabIndex = 100
        '
        'pnlDefAccountInfo
        '
        Me.pnlDefAccountInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlDefAccountInfo.Controls.Add(Me.btnDefaultAccount)
        Me.pnlDefAccountInfo.Controls.Add(Me.lblDefAccCode)
        Me.pnlDefAccountInfo.Controls.Add(Me.Label18)
        Me.pnlDefAccountInfo.Controls.Add(Me.lblPnlInfoClose)
        Me.pnlDefAccountInfo.Controls.Add(Me.lblDefAcc1)
        Me.pnlDefAccountInfo.Controls.Add(Me.lblDefAcc)
        Me.pnlDefAccountInfo.Controls.Add(Me.cmbDefAcc)
        Me.pnlDefAccountInfo.ForeColor = System.Drawing.Color.White
        Me.pnlDefAccountInfo.Location = New System.Drawing.Point(2, 543)
        Me.pnlDefAccountInfo.Name = "pnlDefAccountInfo"
        Me.pnlDefAccountInfo.Size = New System.Drawing.Size(385, 33)
        Me.pnlDefAccountInfo.TabIndex = 101
        '
        'lblDefAccCode
        '
        Me.lblDefAccCode.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDefAccCode.ForeColor = System.Drawing.Color.Red
        Me.lblDefAccCode.Location = New System.Drawing.Point(90, 56)
        Me.lblDefAccCode.Margin = New System.Windows.Forms.Padding(0)
        Me.lblDefAccCode.Name = "lblDefAccCode"
        Me.lblDefAccCode.Size = New System.Drawing.Size(42, 22)
        Me.lblDefAccCode.TabIndex = 104
        Me.lblDefAccCode.Text = "0"
        Me.lblDefAccCode.Visible = False
        '
        'Label18
        '
        Me.Label18.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Maroon
        Me.Label18.Location = New System.Drawing.Point(504, 7)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(247, 17)
        Me.Label18.TabIndex = 103
        Me.Label18.Text = "Note:-Press F11 To Set Default Account."
        Me.Label18.Visible = False
        '
        'lblPnlInfoClose
        '
        Me.lblPnlInfoClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPnlInfoClose.ForeColor = System.Drawing.Color.DarkRed
        Me.lblPnlInfoClose.Location = New System.Drawing.Point(722, 8)
        Me.lblPnlInfoClose.Name = "lblPnlInfoClose"
        Me.lblPnlInfoClose.Size = New System.Drawing.Size(20, 16)
        Me.lblPnlInfoClose.TabIndex = 102
        Me.lblPnlInfoClose.Text = "X"
        Me.lblPnlInfoClose.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblPnlInfoClose.Visible = False
        '
        'lblDefAcc1
        '
        Me.lblDefAcc1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblDefAcc1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDefAcc1.ForeColor = System.Drawing.Color.Black
        Me.lblDefAcc1.Location = New System.Drawing.Point(4, 5)
        Me.lblDefAcc1.Margin = New System.Windows.Forms.Padding(0)
        Me.lblDefAcc1.Name = "lblDefAcc1"
        Me.lblDefAcc1.Size = New System.Drawing.Size(130, 21)
        Me.lblDefAcc1.TabIndex = 101
        Me.lblDefAcc1.Text = "Def  A/C :"
        '
        'lblDefAcc
        '
        Me.lblDefAcc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblDefAcc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDefAcc.ForeColor = System.Drawing.Color.Black
        Me.lblDefAcc.Location = New System.Drawing.Point(137, 5)
        Me.lblDefAcc.Margin = New System.Windows.Forms.Padding(0)
        Me.lblDefAcc.Name = "lblDefAcc"
        Me.lblDefAcc.Size = New System.Drawing.Size(222, 24)
        Me.lblDefAcc.TabIndex = 9
        Me.lblDefAcc.Text = "Default  Account"
        '
        'lblOldPaidAmount
        '
        Me.lblOldPaidAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOldPaidAmount.Location = New System.Drawing.Point(676, 19)
        Me.lblOldPaidAmount.Name = "lblOldPaidAmount"
        Me.lblOldPaidAmount.Size = New System.Drawing.Size(72, 16)
        Me.lblOldPaidAmount.TabIndex = 104
        Me.lblOldPaidAmount.Text = "0"
        Me.lblOldPaidAmount.Visible = False
        '
        'SK_FrmInvCamnt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(774, 627)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblOldPaidAmount)
        Me.Controls.Add(Me.lblwalletcode)
        Me.Controls.Add(Me.pnlDefAccountInfo)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.lblDefaultBankAccCode)
        Me.Controls.Add(Me.lblDefaultCashAccCode)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblChCurrencyRef)
        Me.Controls.Add(Me.lblChCurrencyRec)
        Me.Controls.Add(Me.lblRsBalance)
        Me.Controls.Add(Me.lblTotAmtRefund)
        Me.Controls.Add(Me.lblEditMode)
        Me.Controls.Add(Me.lblTotAmtReceived)
        Me.Controls.Add(Me.lblTotAmountCollected)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.lblPartyCode)
        Me.Controls.Add(Me.lblShowType)
        Me.Controls.Add(Me.lblPartyName)
        Me.Controls.Add(Me.lblDocType)
        Me.Controls.Add(Me.lblPartyMobile)
        Me.Controls.Add(Me.lblIsJRL)
        Me.Controls.Add(Me.cbClosed)
        Me.Controls.Add(Me.lblEMINo)
        Me.Controls.Add(Me.Text7)
        Me.Controls.Add(Me.Text13)
        Me.Controls.Add(Me.Text6)
        Me.Controls.Add(Me.Text14)
        Me.Controls.Add(Me.Check2)
        Me.Controls.Add(Me.Check1)
        Me.Controls.Add(Me.Picture2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "SK_FrmInvCamnt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Payment Collection"
        CType(Me.Picture2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.mnuSettings.ResumeLayout(False)
        CType(Me.dgvPaymentInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.Picture1.ResumeLayout(False)
        Me.Picture1.PerformLayout()
        Me.pnlWalletDetail.ResumeLayout(False)
        Me.pnlWalletDetail.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame5.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.pnlDefAccountInfo.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
