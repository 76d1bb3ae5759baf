Partial Class Sk_FrmOrganisationInfo
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Sk_FrmOrganisationInfo))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtpen = New System.Windows.Forms.TextBox()
        Me.txtaperson = New System.Windows.Forms.TextBox()
        Me.txtpancard = New System.Windows.Forms.TextBox()
        Me.txtAdharno = New System.Windows.Forms.TextBox()
        Me.Text26 = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TxtBranchName = New System.Windows.Forms.TextBox()
        Me.txtBankName = New System.Windows.Forms.TextBox()
        Me.txtIFSCCode = New System.Windows.Forms.TextBox()
        Me.txtAggTrTJun = New System.Windows.Forms.TextBox()
        Me.txtAggTrPreYear = New System.Windows.Forms.TextBox()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Text7 = New System.Windows.Forms.TextBox()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Combo9 = New System.Windows.Forms.ComboBox()
        Me.txtBranchCode = New System.Windows.Forms.TextBox()
        Me.TxtAcNo = New System.Windows.Forms.TextBox()
        Me.txtAccountName = New System.Windows.Forms.TextBox()
        Me.txtUpiId = New System.Windows.Forms.TextBox()
        Me.ScndtxtUpiId = New System.Windows.Forms.TextBox()
        Me.ScndAccountName = New System.Windows.Forms.TextBox()
        Me.ScndtxtIfscCode = New System.Windows.Forms.TextBox()
        Me.ScndtxtAccountNo = New System.Windows.Forms.TextBox()
        Me.ScndTxtBranchCode = New System.Windows.Forms.TextBox()
        Me.ScndTxtBankname = New System.Windows.Forms.TextBox()
        Me.ScndtxtBranchName = New System.Windows.Forms.TextBox()
        Me.txtUploadQrCodepath = New System.Windows.Forms.TextBox()
        Me.txtRemoveQrCode = New System.Windows.Forms.TextBox()
        Me.TxtRemoveScndQrCode = New System.Windows.Forms.TextBox()
        Me.TxtScndQrCodePath = New System.Windows.Forms.TextBox()
        Me.SSTab1 = New System.Windows.Forms.TabControl()
        Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage()
        Me.Frame8 = New System.Windows.Forms.Panel()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Text19 = New System.Windows.Forms.TextBox()
        Me.Text28 = New System.Windows.Forms.TextBox()
        Me.TxtScode = New System.Windows.Forms.TextBox()
        Me.Text24 = New System.Windows.Forms.TextBox()
        Me.Text22 = New System.Windows.Forms.TextBox()
        Me.Text23 = New System.Windows.Forms.TextBox()
        Me.Text12 = New System.Windows.Forms.TextBox()
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.Text14 = New System.Windows.Forms.TextBox()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Text6 = New System.Windows.Forms.TextBox()
        Me.Text8 = New System.Windows.Forms.TextBox()
        Me.Text9 = New System.Windows.Forms.TextBox()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me.Text11 = New System.Windows.Forms.TextBox()
        Me.Text20 = New System.Windows.Forms.TextBox()
        Me.MaskEdBox2 = New System.Windows.Forms.MaskedTextBox()
        Me.MaskEdBox1 = New System.Windows.Forms.MaskedTextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me._Label55_0 = New System.Windows.Forms.Label()
        Me.Txtsectorid = New System.Windows.Forms.TextBox()
        Me.Txtsector = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Text25 = New System.Windows.Forms.TextBox()
        Me.Text21 = New System.Windows.Forms.TextBox()
        Me.Text18 = New System.Windows.Forms.TextBox()
        Me.Text17 = New System.Windows.Forms.TextBox()
        Me.Text16 = New System.Windows.Forms.TextBox()
        Me.Text15 = New System.Windows.Forms.TextBox()
        Me.Check3 = New System.Windows.Forms.CheckBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.ListData1 = New System.Windows.Forms.ListBox()
        Me.List1 = New System.Windows.Forms.CheckedListBox()
        Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage()
        Me.BtnScndBankInfo = New System.Windows.Forms.Button()
        Me.PicScndQrCodeBank = New System.Windows.Forms.PictureBox()
        Me.BtnFirstUpload = New System.Windows.Forms.Button()
        Me.Image3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Picture1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.lblAggTrTJun = New System.Windows.Forms.Label()
        Me.lblAggTrPreYear = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Picture2 = New System.Windows.Forms.Panel()
        Me.Check2 = New System.Windows.Forms.CheckBox()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.SSTab1.SuspendLayout()
        Me._SSTab1_TabPage0.SuspendLayout()
        Me.Frame8.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me._SSTab1_TabPage1.SuspendLayout()
        CType(Me.PicScndQrCodeBank, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Image3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'ToolTip1
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "Organisation Info."
        'txtpen
        Me.txtpen.AcceptsReturn = True
        Me.txtpen.BackColor = System.Drawing.SystemColors.Window
        Me.txtpen.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtpen.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtpen.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpen.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtpen.Location = New System.Drawing.Point(470, 12)
        Me.txtpen.MaxLength = 30
        Me.txtpen.Name = "txtpen"
        Me.txtpen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtpen.Size = New System.Drawing.Size(194, 22)
        Me.txtpen.TabIndex = 27
        Me.ToolTip1.SetToolTip(Me.txtpen, "Enter Private Enterprise Number(PEN).")
        'txtaperson
        Me.txtaperson.AcceptsReturn = True
        Me.txtaperson.BackColor = System.Drawing.SystemColors.Window
        Me.txtaperson.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtaperson.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtaperson.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtaperson.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtaperson.Location = New System.Drawing.Point(127, 14)
        Me.txtaperson.MaxLength = 50
        Me.txtaperson.Name = "txtaperson"
        Me.txtaperson.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtaperson.Size = New System.Drawing.Size(245, 22)
        Me.txtaperson.TabIndex = 26
        Me.ToolTip1.SetToolTip(Me.txtaperson, "Enter Authorised Person Name.")
        'txtpancard
        Me.txtpancard.AcceptsReturn = True
        Me.txtpancard.BackColor = System.Drawing.SystemColors.Window
        Me.txtpancard.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtpancard.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtpancard.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpancard.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtpancard.Location = New System.Drawing.Point(127, 39)
        Me.txtpancard.MaxLength = 20
        Me.txtpancard.Name = "txtpancard"
        Me.txtpancard.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtpancard.Size = New System.Drawing.Size(245, 22)
        Me.txtpancard.TabIndex = 28
        Me.ToolTip1.SetToolTip(Me.txtpancard, "Enter Permanent Account Number(PAN).")
        'txtAdharno
        Me.txtAdharno.AcceptsReturn = True
        Me.txtAdharno.BackColor = System.Drawing.SystemColors.Window
        Me.txtAdharno.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtAdharno.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAdharno.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAdharno.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAdharno.Location = New System.Drawing.Point(470, 37)
        Me.txtAdharno.MaxLength = 20
        Me.txtAdharno.Name = "txtAdharno"
        Me.txtAdharno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAdharno.Size = New System.Drawing.Size(194, 22)
        Me.txtAdharno.TabIndex = 29
        Me.ToolTip1.SetToolTip(Me.txtAdharno, "Enter Adhar No.")
        'Text26
        Me.Text26.AcceptsReturn = True
        Me.Text26.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text26.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text26.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text26.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text26.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text26.Location = New System.Drawing.Point(127, 64)
        Me.Text26.MaxLength = 50
        Me.Text26.Name = "Text26"
        Me.Text26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text26.Size = New System.Drawing.Size(245, 22)
        Me.Text26.TabIndex = 30
        Me.ToolTip1.SetToolTip(Me.Text26, "Enter Or Select Organisation Nature.")
        'Label27
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(378, 38)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(77, 21)
        Me.Label27.TabIndex = 85
        Me.Label27.Text = "Aadhar No."
        Me.ToolTip1.SetToolTip(Me.Label27, "Enter Adhar No.")
        'TxtBranchName
        Me.TxtBranchName.AcceptsReturn = True
        Me.TxtBranchName.BackColor = System.Drawing.SystemColors.Window
        Me.TxtBranchName.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtBranchName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtBranchName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBranchName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtBranchName.Location = New System.Drawing.Point(399, 162)
        Me.TxtBranchName.MaxLength = 80
        Me.TxtBranchName.Name = "TxtBranchName"
        Me.TxtBranchName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtBranchName.Size = New System.Drawing.Size(203, 22)
        Me.TxtBranchName.TabIndex = 36
        Me.ToolTip1.SetToolTip(Me.TxtBranchName, "Please Enter the Branch Name")
        'txtBankName
        Me.txtBankName.AcceptsReturn = True
        Me.txtBankName.BackColor = System.Drawing.SystemColors.Window
        Me.txtBankName.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtBankName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBankName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBankName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBankName.Location = New System.Drawing.Point(399, 137)
        Me.txtBankName.MaxLength = 30
        Me.txtBankName.Name = "txtBankName"
        Me.txtBankName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBankName.Size = New System.Drawing.Size(203, 22)
        Me.txtBankName.TabIndex = 34
        Me.ToolTip1.SetToolTip(Me.txtBankName, "Account No Of Party.Press F3 On Account No Textbox To Hide Bank Detail.")
        'txtIFSCCode
        Me.txtIFSCCode.AcceptsReturn = True
        Me.txtIFSCCode.BackColor = System.Drawing.SystemColors.Window
        Me.txtIFSCCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtIFSCCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtIFSCCode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIFSCCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtIFSCCode.Location = New System.Drawing.Point(102, 186)
        Me.txtIFSCCode.MaxLength = 20
        Me.txtIFSCCode.Name = "txtIFSCCode"
        Me.txtIFSCCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtIFSCCode.Size = New System.Drawing.Size(193, 22)
        Me.txtIFSCCode.TabIndex = 37
        Me.ToolTip1.SetToolTip(Me.txtIFSCCode, "Please Enter the Branch Code")
        'txtAggTrTJun
        Me.txtAggTrTJun.AcceptsReturn = True
        Me.txtAggTrTJun.BackColor = System.Drawing.SystemColors.Window
        Me.txtAggTrTJun.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtAggTrTJun.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAggTrTJun.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAggTrTJun.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAggTrTJun.Location = New System.Drawing.Point(612, 368)
        Me.txtAggTrTJun.MaxLength = 15
        Me.txtAggTrTJun.Name = "txtAggTrTJun"
        Me.txtAggTrTJun.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAggTrTJun.Size = New System.Drawing.Size(148, 22)
        Me.txtAggTrTJun.TabIndex = 46
        Me.txtAggTrTJun.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtAggTrTJun, "Enter Aggregate Turn Over Till Jun.")
        'txtAggTrPreYear
        Me.txtAggTrPreYear.AcceptsReturn = True
        Me.txtAggTrPreYear.BackColor = System.Drawing.SystemColors.Window
        Me.txtAggTrPreYear.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtAggTrPreYear.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAggTrPreYear.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAggTrPreYear.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAggTrPreYear.Location = New System.Drawing.Point(242, 372)
        Me.txtAggTrPreYear.MaxLength = 15
        Me.txtAggTrPreYear.Name = "txtAggTrPreYear"
        Me.txtAggTrPreYear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAggTrPreYear.Size = New System.Drawing.Size(116, 22)
        Me.txtAggTrPreYear.TabIndex = 45
        Me.txtAggTrPreYear.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtAggTrPreYear, "Enter Aggregate Turn Over Previous Financial Year.")
        'Text2
        Me.Text2.AcceptsReturn = True
        Me.Text2.BackColor = System.Drawing.SystemColors.Window
        Me.Text2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text2.Location = New System.Drawing.Point(96, 44)
        Me.Text2.MaxLength = 60
        Me.Text2.Name = "Text2"
        Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text2.Size = New System.Drawing.Size(304, 22)
        Me.Text2.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.Text2, "Enter Branch Name.")
        'Text3
        Me.Text3.AcceptsReturn = True
        Me.Text3.BackColor = System.Drawing.SystemColors.Window
        Me.Text3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text3.Location = New System.Drawing.Point(96, 72)
        Me.Text3.MaxLength = 30
        Me.Text3.Name = "Text3"
        Me.Text3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text3.Size = New System.Drawing.Size(304, 22)
        Me.Text3.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.Text3, "Enter Short Form of Organisation Name.")
        'Label1
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(105, 21)
        Me.Label1.TabIndex = 64
        Me.Label1.Text = "Organisation"
        Me.ToolTip1.SetToolTip(Me.Label1, "Enter Full Organisation Name.")
        'Text7
        Me.Text7.AcceptsReturn = True
        Me.Text7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text7.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text7.Location = New System.Drawing.Point(96, 184)
        Me.Text7.MaxLength = 30
        Me.Text7.Name = "Text7"
        Me.Text7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text7.Size = New System.Drawing.Size(170, 22)
        Me.Text7.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.Text7, "Press Enter or Double Click to Select State Name.")
        'Command3
        Me.Command3.BackColor = System.Drawing.Color.Lime
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Location = New System.Drawing.Point(479, 459)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(157, 25)
        Me.Command3.TabIndex = 3
        Me.Command3.Text = "&Close"
        Me.ToolTip1.SetToolTip(Me.Command3, "Press Enter/ Click/ Alt+C/R" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To Close The Page.")
        Me.Command3.UseVisualStyleBackColor = False
        'Command4
        Me.Command4.BackColor = System.Drawing.Color.Lime
        Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command4.Location = New System.Drawing.Point(153, 457)
        Me.Command4.Name = "Command4"
        Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command4.Size = New System.Drawing.Size(157, 25)
        Me.Command4.TabIndex = 1
        Me.Command4.Text = "&Accept"
        Me.ToolTip1.SetToolTip(Me.Command4, "Click To Save Data.")
        Me.Command4.UseVisualStyleBackColor = False
        'Command5
        Me.Command5.BackColor = System.Drawing.Color.Lime
        Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command5.Location = New System.Drawing.Point(316, 459)
        Me.Command5.Name = "Command5"
        Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command5.Size = New System.Drawing.Size(157, 25)
        Me.Command5.TabIndex = 2
        Me.Command5.Text = "&Delete"
        Me.ToolTip1.SetToolTip(Me.Command5, "Click To Delete Data.")
        Me.Command5.UseVisualStyleBackColor = False
        'Combo9
        Me.Combo9.BackColor = System.Drawing.SystemColors.Window
        Me.Combo9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo9.DropDownHeight = 200
        Me.Combo9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo9.IntegralHeight = False
        Me.Combo9.ItemHeight = 16
        Me.Combo9.Items.AddRange(New Object() {"REGULAR (REGISTERED)", "COMPOSITION (REGISTERED)", "UNREGISTERED", "END USER", "UIN"})
        Me.Combo9.Location = New System.Drawing.Point(73, 69)
        Me.Combo9.Name = "Combo9"
        Me.Combo9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo9.Size = New System.Drawing.Size(291, 24)
        Me.Combo9.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.Combo9, "Select Party Type.")
        'txtBranchCode
        Me.txtBranchCode.AcceptsReturn = True
        Me.txtBranchCode.BackColor = System.Drawing.SystemColors.Window
        Me.txtBranchCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtBranchCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBranchCode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBranchCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBranchCode.Location = New System.Drawing.Point(102, 162)
        Me.txtBranchCode.MaxLength = 10
        Me.txtBranchCode.Name = "txtBranchCode"
        Me.txtBranchCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBranchCode.Size = New System.Drawing.Size(193, 22)
        Me.txtBranchCode.TabIndex = 35
        Me.ToolTip1.SetToolTip(Me.txtBranchCode, "Please Enter the Branch Code")
        'TxtAcNo
        Me.TxtAcNo.AcceptsReturn = True
        Me.TxtAcNo.BackColor = System.Drawing.SystemColors.Window
        Me.TxtAcNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtAcNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAcNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAcNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAcNo.Location = New System.Drawing.Point(399, 113)
        Me.TxtAcNo.MaxLength = 20
        Me.TxtAcNo.Name = "TxtAcNo"
        Me.TxtAcNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAcNo.Size = New System.Drawing.Size(203, 22)
        Me.TxtAcNo.TabIndex = 32
        Me.ToolTip1.SetToolTip(Me.TxtAcNo, "Account No Of Party.Press F3 On Account No Textbox To Hide Bank Detail.")
        'txtAccountName
        Me.txtAccountName.AcceptsReturn = True
        Me.txtAccountName.BackColor = System.Drawing.SystemColors.Window
        Me.txtAccountName.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtAccountName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAccountName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAccountName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAccountName.Location = New System.Drawing.Point(102, 112)
        Me.txtAccountName.MaxLength = 80
        Me.txtAccountName.Name = "txtAccountName"
        Me.txtAccountName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAccountName.Size = New System.Drawing.Size(193, 22)
        Me.txtAccountName.TabIndex = 31
        Me.ToolTip1.SetToolTip(Me.txtAccountName, "Please Enter the Account Name")
        'txtUpiId
        Me.txtUpiId.AcceptsReturn = True
        Me.txtUpiId.BackColor = System.Drawing.SystemColors.Window
        Me.txtUpiId.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtUpiId.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtUpiId.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUpiId.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtUpiId.Location = New System.Drawing.Point(102, 137)
        Me.txtUpiId.MaxLength = 20
        Me.txtUpiId.Name = "txtUpiId"
        Me.txtUpiId.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUpiId.Size = New System.Drawing.Size(193, 22)
        Me.txtUpiId.TabIndex = 33
        Me.ToolTip1.SetToolTip(Me.txtUpiId, "Please Enter The UPI Id  ")
        'ScndtxtUpiId
        Me.ScndtxtUpiId.AcceptsReturn = True
        Me.ScndtxtUpiId.BackColor = System.Drawing.SystemColors.Window
        Me.ScndtxtUpiId.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ScndtxtUpiId.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ScndtxtUpiId.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ScndtxtUpiId.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ScndtxtUpiId.Location = New System.Drawing.Point(99, 266)
        Me.ScndtxtUpiId.MaxLength = 20
        Me.ScndtxtUpiId.Name = "ScndtxtUpiId"
        Me.ScndtxtUpiId.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ScndtxtUpiId.Size = New System.Drawing.Size(193, 22)
        Me.ScndtxtUpiId.TabIndex = 40
        Me.ToolTip1.SetToolTip(Me.ScndtxtUpiId, "Branch Name Of Party.Press F3 On Branch Name Textbox To Hide Bank Detail.")
        'ScndAccountName
        Me.ScndAccountName.AcceptsReturn = True
        Me.ScndAccountName.BackColor = System.Drawing.SystemColors.Window
        Me.ScndAccountName.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ScndAccountName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ScndAccountName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ScndAccountName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ScndAccountName.Location = New System.Drawing.Point(99, 241)
        Me.ScndAccountName.MaxLength = 80
        Me.ScndAccountName.Name = "ScndAccountName"
        Me.ScndAccountName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ScndAccountName.Size = New System.Drawing.Size(193, 22)
        Me.ScndAccountName.TabIndex = 38
        Me.ToolTip1.SetToolTip(Me.ScndAccountName, "Please Enter the Account Name")
        'ScndtxtIfscCode
        Me.ScndtxtIfscCode.AcceptsReturn = True
        Me.ScndtxtIfscCode.BackColor = System.Drawing.SystemColors.Window
        Me.ScndtxtIfscCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ScndtxtIfscCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ScndtxtIfscCode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ScndtxtIfscCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ScndtxtIfscCode.Location = New System.Drawing.Point(99, 315)
        Me.ScndtxtIfscCode.MaxLength = 20
        Me.ScndtxtIfscCode.Name = "ScndtxtIfscCode"
        Me.ScndtxtIfscCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ScndtxtIfscCode.Size = New System.Drawing.Size(193, 22)
        Me.ScndtxtIfscCode.TabIndex = 44
        Me.ToolTip1.SetToolTip(Me.ScndtxtIfscCode, "Please Enter the IFSC Code")
        'ScndtxtAccountNo
        Me.ScndtxtAccountNo.AcceptsReturn = True
        Me.ScndtxtAccountNo.BackColor = System.Drawing.SystemColors.Window
        Me.ScndtxtAccountNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ScndtxtAccountNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ScndtxtAccountNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ScndtxtAccountNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ScndtxtAccountNo.Location = New System.Drawing.Point(396, 242)
        Me.ScndtxtAccountNo.MaxLength = 20
        Me.ScndtxtAccountNo.Name = "ScndtxtAccountNo"
        Me.ScndtxtAccountNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ScndtxtAccountNo.Size = New System.Drawing.Size(203, 22)
        Me.ScndtxtAccountNo.TabIndex = 39
        Me.ToolTip1.SetToolTip(Me.ScndtxtAccountNo, "Please Enter the Account Number")
        'ScndTxtBranchCode
        Me.ScndTxtBranchCode.AcceptsReturn = True
        Me.ScndTxtBranchCode.BackColor = System.Drawing.SystemColors.Window
        Me.ScndTxtBranchCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ScndTxtBranchCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ScndTxtBranchCode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ScndTxtBranchCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ScndTxtBranchCode.Location = New System.Drawing.Point(99, 291)
        Me.ScndTxtBranchCode.MaxLength = 10
        Me.ScndTxtBranchCode.Name = "ScndTxtBranchCode"
        Me.ScndTxtBranchCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ScndTxtBranchCode.Size = New System.Drawing.Size(193, 22)
        Me.ScndTxtBranchCode.TabIndex = 42
        Me.ToolTip1.SetToolTip(Me.ScndTxtBranchCode, "Please Enter the Branch Code")
        'ScndTxtBankname
        Me.ScndTxtBankname.AcceptsReturn = True
        Me.ScndTxtBankname.BackColor = System.Drawing.SystemColors.Window
        Me.ScndTxtBankname.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ScndTxtBankname.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ScndTxtBankname.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ScndTxtBankname.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ScndTxtBankname.Location = New System.Drawing.Point(396, 266)
        Me.ScndTxtBankname.MaxLength = 30
        Me.ScndTxtBankname.Name = "ScndTxtBankname"
        Me.ScndTxtBankname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ScndTxtBankname.Size = New System.Drawing.Size(203, 22)
        Me.ScndTxtBankname.TabIndex = 41
        Me.ToolTip1.SetToolTip(Me.ScndTxtBankname, "Please Enter the Bank Name")
        'ScndtxtBranchName
        Me.ScndtxtBranchName.AcceptsReturn = True
        Me.ScndtxtBranchName.BackColor = System.Drawing.SystemColors.Window
        Me.ScndtxtBranchName.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ScndtxtBranchName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ScndtxtBranchName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ScndtxtBranchName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ScndtxtBranchName.Location = New System.Drawing.Point(396, 291)
        Me.ScndtxtBranchName.MaxLength = 80
        Me.ScndtxtBranchName.Name = "ScndtxtBranchName"
        Me.ScndtxtBranchName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ScndtxtBranchName.Size = New System.Drawing.Size(203, 22)
        Me.ScndtxtBranchName.TabIndex = 43
        Me.ToolTip1.SetToolTip(Me.ScndtxtBranchName, "Please Enter the Branch Name")
        'txtUploadQrCodepath
        Me.txtUploadQrCodepath.AcceptsReturn = True
        Me.txtUploadQrCodepath.BackColor = System.Drawing.SystemColors.Window
        Me.txtUploadQrCodepath.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtUploadQrCodepath.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtUploadQrCodepath.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUploadQrCodepath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtUploadQrCodepath.Location = New System.Drawing.Point(772, 79)
        Me.txtUploadQrCodepath.MaxLength = 80
        Me.txtUploadQrCodepath.Name = "txtUploadQrCodepath"
        Me.txtUploadQrCodepath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUploadQrCodepath.Size = New System.Drawing.Size(43, 22)
        Me.txtUploadQrCodepath.TabIndex = 170
        Me.ToolTip1.SetToolTip(Me.txtUploadQrCodepath, "Please Enter the Branch Name")
        Me.txtUploadQrCodepath.Visible = False
        'txtRemoveQrCode
        Me.txtRemoveQrCode.AcceptsReturn = True
        Me.txtRemoveQrCode.BackColor = System.Drawing.SystemColors.Window
        Me.txtRemoveQrCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRemoveQrCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRemoveQrCode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRemoveQrCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRemoveQrCode.Location = New System.Drawing.Point(771, 34)
        Me.txtRemoveQrCode.MaxLength = 80
        Me.txtRemoveQrCode.Name = "txtRemoveQrCode"
        Me.txtRemoveQrCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRemoveQrCode.Size = New System.Drawing.Size(39, 22)
        Me.txtRemoveQrCode.TabIndex = 171
        Me.ToolTip1.SetToolTip(Me.txtRemoveQrCode, "Please Enter the Branch Name")
        Me.txtRemoveQrCode.Visible = False
        'TxtRemoveScndQrCode
        Me.TxtRemoveScndQrCode.AcceptsReturn = True
        Me.TxtRemoveScndQrCode.BackColor = System.Drawing.SystemColors.Window
        Me.TxtRemoveScndQrCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtRemoveScndQrCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtRemoveScndQrCode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRemoveScndQrCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtRemoveScndQrCode.Location = New System.Drawing.Point(776, 243)
        Me.TxtRemoveScndQrCode.MaxLength = 80
        Me.TxtRemoveScndQrCode.Name = "TxtRemoveScndQrCode"
        Me.TxtRemoveScndQrCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtRemoveScndQrCode.Size = New System.Drawing.Size(39, 22)
        Me.TxtRemoveScndQrCode.TabIndex = 177
        Me.ToolTip1.SetToolTip(Me.TxtRemoveScndQrCode, "Please Enter the Branch Name")
        Me.TxtRemoveScndQrCode.Visible = False
        'TxtScndQrCodePath
        Me.TxtScndQrCodePath.AcceptsReturn = True
        Me.TxtScndQrCodePath.BackColor = System.Drawing.SystemColors.Window
        Me.TxtScndQrCodePath.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtScndQrCodePath.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtScndQrCodePath.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtScndQrCodePath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtScndQrCodePath.Location = New System.Drawing.Point(777, 288)
        Me.TxtScndQrCodePath.MaxLength = 80
        Me.TxtScndQrCodePath.Name = "TxtScndQrCodePath"
        Me.TxtScndQrCodePath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtScndQrCodePath.Size = New System.Drawing.Size(43, 22)
        Me.TxtScndQrCodePath.TabIndex = 176
        Me.ToolTip1.SetToolTip(Me.TxtScndQrCodePath, "Please Enter the Branch Name")
        Me.TxtScndQrCodePath.Visible = False
        'SSTab1
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
        Me.SSTab1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab1.ItemSize = New System.Drawing.Size(42, 18)
        Me.SSTab1.Location = New System.Drawing.Point(-3, 0)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 0
        Me.SSTab1.Size = New System.Drawing.Size(803, 444)
        Me.SSTab1.TabIndex = 0
        '_SSTab1_TabPage0
        Me._SSTab1_TabPage0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._SSTab1_TabPage0.Controls.Add(Me.Frame8)
        Me._SSTab1_TabPage0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
        Me._SSTab1_TabPage0.Size = New System.Drawing.Size(795, 418)
        Me._SSTab1_TabPage0.TabIndex = 0
        Me._SSTab1_TabPage0.Text = "Organisation Info"
        'Frame8
        Me.Frame8.Controls.Add(Me.Frame1)
        Me.Frame8.Controls.Add(Me.Frame3)
        Me.Frame8.Controls.Add(Me.Frame4)
        Me.Frame8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame8.Location = New System.Drawing.Point(4, -10)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame8.Size = New System.Drawing.Size(790, 414)
        Me.Frame8.TabIndex = 0
        'Frame1
        Me.Frame1.Controls.Add(Me.Text19)
        Me.Frame1.Controls.Add(Me.Text28)
        Me.Frame1.Controls.Add(Me.TxtScode)
        Me.Frame1.Controls.Add(Me.Text24)
        Me.Frame1.Controls.Add(Me.Text22)
        Me.Frame1.Controls.Add(Me.Text23)
        Me.Frame1.Controls.Add(Me.Text12)
        Me.Frame1.Controls.Add(Me.Text13)
        Me.Frame1.Controls.Add(Me.Text14)
        Me.Frame1.Controls.Add(Me.Text1)
        Me.Frame1.Controls.Add(Me.Text2)
        Me.Frame1.Controls.Add(Me.Text3)
        Me.Frame1.Controls.Add(Me.Text4)
        Me.Frame1.Controls.Add(Me.Text5)
        Me.Frame1.Controls.Add(Me.Text6)
        Me.Frame1.Controls.Add(Me.Text7)
        Me.Frame1.Controls.Add(Me.Text8)
        Me.Frame1.Controls.Add(Me.Text9)
        Me.Frame1.Controls.Add(Me.Text10)
        Me.Frame1.Controls.Add(Me.Text11)
        Me.Frame1.Controls.Add(Me.Text20)
        Me.Frame1.Controls.Add(Me.MaskEdBox2)
        Me.Frame1.Controls.Add(Me.MaskEdBox1)
        Me.Frame1.Controls.Add(Me.Label23)
        Me.Frame1.Controls.Add(Me.Label18)
        Me.Frame1.Controls.Add(Me.Label9)
        Me.Frame1.Controls.Add(Me.Label17)
        Me.Frame1.Controls.Add(Me.Label21)
        Me.Frame1.Controls.Add(Me.Label10)
        Me.Frame1.Controls.Add(Me.Label15)
        Me.Frame1.Controls.Add(Me.Label16)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.Controls.Add(Me.Label6)
        Me.Frame1.Controls.Add(Me.Label7)
        Me.Frame1.Controls.Add(Me.Label8)
        Me.Frame1.Controls.Add(Me.Label5)
        Me.Frame1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(2, 8)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(410, 401)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        'Text19
        Me.Text19.AcceptsReturn = True
        Me.Text19.BackColor = System.Drawing.SystemColors.Window
        Me.Text19.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text19.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text19.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text19.Location = New System.Drawing.Point(360, 328)
        Me.Text19.MaxLength = 4
        Me.Text19.Name = "Text19"
        Me.Text19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text19.Size = New System.Drawing.Size(40, 20)
        Me.Text19.TabIndex = 17
        'Text28
        Me.Text28.AcceptsReturn = True
        Me.Text28.BackColor = System.Drawing.SystemColors.Window
        Me.Text28.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text28.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text28.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text28.Location = New System.Drawing.Point(96, 358)
        Me.Text28.MaxLength = 50
        Me.Text28.Name = "Text28"
        Me.Text28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text28.Size = New System.Drawing.Size(303, 22)
        Me.Text28.TabIndex = 18
        'TxtScode
        Me.TxtScode.AcceptsReturn = True
        Me.TxtScode.BackColor = System.Drawing.SystemColors.Window
        Me.TxtScode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtScode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtScode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtScode.Location = New System.Drawing.Point(266, 184)
        Me.TxtScode.MaxLength = 0
        Me.TxtScode.Name = "TxtScode"
        Me.TxtScode.ReadOnly = True
        Me.TxtScode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtScode.Size = New System.Drawing.Size(32, 22)
        Me.TxtScode.TabIndex = 56
        Me.TxtScode.TabStop = False
        'Text24
        Me.Text24.AcceptsReturn = True
        Me.Text24.BackColor = System.Drawing.SystemColors.Window
        Me.Text24.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text24.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text24.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text24.Location = New System.Drawing.Point(12, 406)
        Me.Text24.Name = "Text24"
        Me.Text24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text24.Size = New System.Drawing.Size(57, 20)
        Me.Text24.TabIndex = 55
        Me.Text24.TabStop = False
        Me.Text24.Visible = False
        'Text22
        Me.Text22.AcceptsReturn = True
        Me.Text22.BackColor = System.Drawing.SystemColors.Window
        Me.Text22.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text22.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text22.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text22.Location = New System.Drawing.Point(4, 124)
        Me.Text22.Name = "Text22"
        Me.Text22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text22.Size = New System.Drawing.Size(37, 20)
        Me.Text22.TabIndex = 54
        Me.Text22.TabStop = False
        Me.Text22.Visible = False
        'Text23
        Me.Text23.AcceptsReturn = True
        Me.Text23.BackColor = System.Drawing.SystemColors.Window
        Me.Text23.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text23.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text23.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text23.Location = New System.Drawing.Point(280, 242)
        Me.Text23.MaxLength = 50
        Me.Text23.Name = "Text23"
        Me.Text23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text23.Size = New System.Drawing.Size(120, 22)
        Me.Text23.TabIndex = 12
        'Text12
        Me.Text12.AcceptsReturn = True
        Me.Text12.BackColor = System.Drawing.SystemColors.Window
        Me.Text12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text12.Location = New System.Drawing.Point(96, 242)
        Me.Text12.MaxLength = 30
        Me.Text12.Name = "Text12"
        Me.Text12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text12.Size = New System.Drawing.Size(117, 22)
        Me.Text12.TabIndex = 11
        'Text13
        Me.Text13.AcceptsReturn = True
        Me.Text13.BackColor = System.Drawing.SystemColors.Window
        Me.Text13.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text13.Location = New System.Drawing.Point(96, 270)
        Me.Text13.MaxLength = 40
        Me.Text13.Name = "Text13"
        Me.Text13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text13.Size = New System.Drawing.Size(304, 22)
        Me.Text13.TabIndex = 13
        'Text14
        Me.Text14.AcceptsReturn = True
        Me.Text14.BackColor = System.Drawing.SystemColors.Window
        Me.Text14.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text14.Location = New System.Drawing.Point(96, 299)
        Me.Text14.MaxLength = 40
        Me.Text14.Name = "Text14"
        Me.Text14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text14.Size = New System.Drawing.Size(304, 22)
        Me.Text14.TabIndex = 14
        'Text1
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(44, 124)
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(25, 20)
        Me.Text1.TabIndex = 53
        Me.Text1.TabStop = False
        Me.Text1.Visible = False
        'Text4
        Me.Text4.AcceptsReturn = True
        Me.Text4.BackColor = System.Drawing.SystemColors.Window
        Me.Text4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text4.Location = New System.Drawing.Point(96, 100)
        Me.Text4.MaxLength = 40
        Me.Text4.Name = "Text4"
        Me.Text4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text4.Size = New System.Drawing.Size(304, 22)
        Me.Text4.TabIndex = 3
        'Text5
        Me.Text5.AcceptsReturn = True
        Me.Text5.BackColor = System.Drawing.SystemColors.Window
        Me.Text5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text5.Location = New System.Drawing.Point(96, 128)
        Me.Text5.MaxLength = 40
        Me.Text5.Name = "Text5"
        Me.Text5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text5.Size = New System.Drawing.Size(304, 22)
        Me.Text5.TabIndex = 4
        'Text6
        Me.Text6.AcceptsReturn = True
        Me.Text6.BackColor = System.Drawing.SystemColors.Window
        Me.Text6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text6.Location = New System.Drawing.Point(96, 156)
        Me.Text6.MaxLength = 30
        Me.Text6.Name = "Text6"
        Me.Text6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text6.Size = New System.Drawing.Size(304, 22)
        Me.Text6.TabIndex = 5
        'Text8
        Me.Text8.AcceptsReturn = True
        Me.Text8.BackColor = System.Drawing.SystemColors.Window
        Me.Text8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text8.Location = New System.Drawing.Point(328, 184)
        Me.Text8.MaxLength = 8
        Me.Text8.Name = "Text8"
        Me.Text8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text8.Size = New System.Drawing.Size(72, 22)
        Me.Text8.TabIndex = 7
        'Text9
        Me.Text9.AcceptsReturn = True
        Me.Text9.BackColor = System.Drawing.SystemColors.Window
        Me.Text9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text9.Location = New System.Drawing.Point(96, 214)
        Me.Text9.MaxLength = 15
        Me.Text9.Name = "Text9"
        Me.Text9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text9.Size = New System.Drawing.Size(101, 22)
        Me.Text9.TabIndex = 8
        'Text10
        Me.Text10.AcceptsReturn = True
        Me.Text10.BackColor = System.Drawing.SystemColors.Window
        Me.Text10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text10.Location = New System.Drawing.Point(200, 214)
        Me.Text10.MaxLength = 15
        Me.Text10.Name = "Text10"
        Me.Text10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text10.Size = New System.Drawing.Size(97, 22)
        Me.Text10.TabIndex = 9
        'Text11
        Me.Text11.AcceptsReturn = True
        Me.Text11.BackColor = System.Drawing.SystemColors.Window
        Me.Text11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text11.Location = New System.Drawing.Point(300, 214)
        Me.Text11.MaxLength = 15
        Me.Text11.Name = "Text11"
        Me.Text11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text11.Size = New System.Drawing.Size(100, 22)
        Me.Text11.TabIndex = 10
        'Text20
        Me.Text20.AcceptsReturn = True
        Me.Text20.BackColor = System.Drawing.SystemColors.Window
        Me.Text20.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text20.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text20.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text20.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text20.Location = New System.Drawing.Point(96, 16)
        Me.Text20.MaxLength = 60
        Me.Text20.Name = "Text20"
        Me.Text20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text20.Size = New System.Drawing.Size(304, 22)
        Me.Text20.TabIndex = 0
        'MaskEdBox2
        Me.MaskEdBox2.AllowPromptAsInput = False
        Me.MaskEdBox2.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskEdBox2.Location = New System.Drawing.Point(207, 328)
        Me.MaskEdBox2.Mask = "##/##/####"
        Me.MaskEdBox2.Name = "MaskEdBox2"
        Me.MaskEdBox2.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskEdBox2.Size = New System.Drawing.Size(87, 22)
        Me.MaskEdBox2.TabIndex = 16
        'MaskEdBox1
        Me.MaskEdBox1.AllowPromptAsInput = False
        Me.MaskEdBox1.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskEdBox1.Location = New System.Drawing.Point(96, 328)
        Me.MaskEdBox1.Mask = "##/##/####"
        Me.MaskEdBox1.Name = "MaskEdBox1"
        Me.MaskEdBox1.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskEdBox1.Size = New System.Drawing.Size(86, 22)
        Me.MaskEdBox1.TabIndex = 15
        'Label23
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(8, 358)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(79, 21)
        Me.Label23.TabIndex = 72
        Me.Label23.Text = "Digital Sign."
        'Label18
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(296, 329)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(68, 21)
        Me.Label18.TabIndex = 18
        Me.Label18.Text = "App Style"
        'Label9
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(8, 328)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(89, 21)
        Me.Label9.TabIndex = 70
        Me.Label9.Text = "Year From"
        'Label17
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(185, 329)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(21, 21)
        Me.Label17.TabIndex = 69
        Me.Label17.Text = "To"
        'Label21
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(215, 243)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(61, 21)
        Me.Label21.TabIndex = 12
        Me.Label21.Text = "Telegram"
        'Label10
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(8, 270)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(49, 21)
        Me.Label10.TabIndex = 67
        Me.Label10.Text = "email"
        'Label15
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(8, 299)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(57, 21)
        Me.Label15.TabIndex = 66
        Me.Label15.Text = "Website"
        'Label16
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(8, 246)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(65, 21)
        Me.Label16.TabIndex = 65
        Me.Label16.Text = "Fax No"
        'Label2
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(165, 21)
        Me.Label2.TabIndex = 63
        Me.Label2.Text = "Branch Name"
        'Label3
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 100)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(105, 21)
        Me.Label3.TabIndex = 62
        Me.Label3.Text = "Address"
        'Label4
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(77, 21)
        Me.Label4.TabIndex = 61
        Me.Label4.Text = "Short Name"
        'Label6
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(8, 214)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(101, 21)
        Me.Label6.TabIndex = 60
        Me.Label6.Text = "Phone"
        'Label7
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(8, 156)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(77, 21)
        Me.Label7.TabIndex = 59
        Me.Label7.Text = "City"
        'Label8
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(9, 187)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(39, 21)
        Me.Label8.TabIndex = 58
        Me.Label8.Text = "State"
        'Label5
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(300, 186)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(27, 18)
        Me.Label5.TabIndex = 57
        Me.Label5.Text = "Pin"
        'Frame3
        Me.Frame3.Controls.Add(Me.Combo9)
        Me.Frame3.Controls.Add(Me._Label55_0)
        Me.Frame3.Controls.Add(Me.Txtsectorid)
        Me.Frame3.Controls.Add(Me.Txtsector)
        Me.Frame3.Controls.Add(Me.Label31)
        Me.Frame3.Controls.Add(Me.Text25)
        Me.Frame3.Controls.Add(Me.Text21)
        Me.Frame3.Controls.Add(Me.Text18)
        Me.Frame3.Controls.Add(Me.Text17)
        Me.Frame3.Controls.Add(Me.Text16)
        Me.Frame3.Controls.Add(Me.Text15)
        Me.Frame3.Controls.Add(Me.Check3)
        Me.Frame3.Controls.Add(Me.Label20)
        Me.Frame3.Controls.Add(Me.Label12)
        Me.Frame3.Controls.Add(Me.Label11)
        Me.Frame3.Controls.Add(Me.Label14)
        Me.Frame3.Controls.Add(Me.Label13)
        Me.Frame3.Controls.Add(Me.Label19)
        Me.Frame3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(416, 8)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(371, 238)
        Me.Frame3.TabIndex = 1
        Me.Frame3.TabStop = False
        '_Label55_0
        Me._Label55_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label55_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label55_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label55_0.Location = New System.Drawing.Point(6, 71)
        Me._Label55_0.Name = "_Label55_0"
        Me._Label55_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label55_0.Size = New System.Drawing.Size(71, 18)
        Me._Label55_0.TabIndex = 158
        Me._Label55_0.Text = "Party Type"
        'Txtsectorid
        Me.Txtsectorid.AcceptsReturn = True
        Me.Txtsectorid.BackColor = System.Drawing.SystemColors.Window
        Me.Txtsectorid.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txtsectorid.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txtsectorid.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txtsectorid.Location = New System.Drawing.Point(334, 209)
        Me.Txtsectorid.Name = "Txtsectorid"
        Me.Txtsectorid.ReadOnly = True
        Me.Txtsectorid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txtsectorid.Size = New System.Drawing.Size(28, 22)
        Me.Txtsectorid.TabIndex = 76
        Me.Txtsectorid.TabStop = False
        'Txtsector
        Me.Txtsector.AcceptsReturn = True
        Me.Txtsector.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Txtsector.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Txtsector.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txtsector.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txtsector.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txtsector.Location = New System.Drawing.Point(73, 209)
        Me.Txtsector.Name = "Txtsector"
        Me.Txtsector.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txtsector.Size = New System.Drawing.Size(261, 22)
        Me.Txtsector.TabIndex = 8
        'Label31
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label31.Location = New System.Drawing.Point(6, 211)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label31.Size = New System.Drawing.Size(71, 21)
        Me.Label31.TabIndex = 75
        Me.Label31.Text = "Sector"
        'Text25
        Me.Text25.AcceptsReturn = True
        Me.Text25.BackColor = System.Drawing.SystemColors.Window
        Me.Text25.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text25.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text25.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text25.Location = New System.Drawing.Point(73, 181)
        Me.Text25.MaxLength = 80
        Me.Text25.Name = "Text25"
        Me.Text25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text25.Size = New System.Drawing.Size(51, 22)
        Me.Text25.TabIndex = 6
        Me.Text25.Text = "1"
        'Text21
        Me.Text21.AcceptsReturn = True
        Me.Text21.BackColor = System.Drawing.SystemColors.Window
        Me.Text21.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text21.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text21.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text21.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text21.Location = New System.Drawing.Point(73, 152)
        Me.Text21.MaxLength = 80
        Me.Text21.Name = "Text21"
        Me.Text21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text21.Size = New System.Drawing.Size(291, 22)
        Me.Text21.TabIndex = 5
        'Text18
        Me.Text18.AcceptsReturn = True
        Me.Text18.BackColor = System.Drawing.SystemColors.Window
        Me.Text18.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text18.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text18.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text18.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text18.Location = New System.Drawing.Point(73, 124)
        Me.Text18.MaxLength = 30
        Me.Text18.Name = "Text18"
        Me.Text18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text18.Size = New System.Drawing.Size(291, 22)
        Me.Text18.TabIndex = 4
        'Text17
        Me.Text17.AcceptsReturn = True
        Me.Text17.BackColor = System.Drawing.SystemColors.Window
        Me.Text17.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text17.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text17.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text17.Location = New System.Drawing.Point(73, 97)
        Me.Text17.MaxLength = 30
        Me.Text17.Name = "Text17"
        Me.Text17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text17.Size = New System.Drawing.Size(291, 22)
        Me.Text17.TabIndex = 3
        'Text16
        Me.Text16.AcceptsReturn = True
        Me.Text16.BackColor = System.Drawing.SystemColors.Window
        Me.Text16.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text16.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text16.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text16.Location = New System.Drawing.Point(73, 43)
        Me.Text16.MaxLength = 30
        Me.Text16.Name = "Text16"
        Me.Text16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text16.Size = New System.Drawing.Size(291, 22)
        Me.Text16.TabIndex = 1
        'Text15
        Me.Text15.AcceptsReturn = True
        Me.Text15.BackColor = System.Drawing.SystemColors.Window
        Me.Text15.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text15.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text15.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text15.Location = New System.Drawing.Point(73, 16)
        Me.Text15.MaxLength = 100
        Me.Text15.Name = "Text15"
        Me.Text15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text15.Size = New System.Drawing.Size(291, 22)
        Me.Text15.TabIndex = 0
        'Check3
        Me.Check3.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Check3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check3.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check3.ForeColor = System.Drawing.Color.Yellow
        Me.Check3.Location = New System.Drawing.Point(137, 181)
        Me.Check3.Name = "Check3"
        Me.Check3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check3.Size = New System.Drawing.Size(225, 22)
        Me.Check3.TabIndex = 7
        Me.Check3.Text = "Default Company"
        Me.Check3.UseVisualStyleBackColor = False
        'Label20
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(6, 152)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(60, 21)
        Me.Label20.TabIndex = 51
        Me.Label20.Text = "Nature"
        'Label12
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(6, 125)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(60, 21)
        Me.Label12.TabIndex = 50
        Me.Label12.Text = "CST No"
        'Label11
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(6, 44)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(60, 21)
        Me.Label11.TabIndex = 49
        Me.Label11.Text = "Reg No"
        'Label14
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(6, 97)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(60, 21)
        Me.Label14.TabIndex = 48
        Me.Label14.Text = "GSTIN"
        'Label13
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(6, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(60, 21)
        Me.Label13.TabIndex = 47
        Me.Label13.Text = "DL No"
        'Label19
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(6, 183)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(69, 18)
        Me.Label19.TabIndex = 46
        Me.Label19.Text = "Prod Inf."
        'Frame4
        Me.Frame4.Controls.Add(Me.ListData1)
        Me.Frame4.Controls.Add(Me.List1)
        Me.Frame4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(417, 247)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(370, 161)
        Me.Frame4.TabIndex = 2
        Me.Frame4.TabStop = False
        Me.Frame4.Text = " Previous Years "
        'ListData1
        Me.ListData1.FormattingEnabled = True
        Me.ListData1.ItemHeight = 16
        Me.ListData1.Location = New System.Drawing.Point(289, 19)
        Me.ListData1.Name = "ListData1"
        Me.ListData1.Size = New System.Drawing.Size(75, 20)
        Me.ListData1.TabIndex = 1
        Me.ListData1.Visible = False
        'List1
        Me.List1.BackColor = System.Drawing.SystemColors.Window
        Me.List1.Cursor = System.Windows.Forms.Cursors.Default
        Me.List1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List1.Location = New System.Drawing.Point(9, 18)
        Me.List1.Name = "List1"
        Me.List1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List1.Size = New System.Drawing.Size(356, 140)
        Me.List1.TabIndex = 0
        '_SSTab1_TabPage1
        Me._SSTab1_TabPage1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._SSTab1_TabPage1.Controls.Add(Me.TxtRemoveScndQrCode)
        Me._SSTab1_TabPage1.Controls.Add(Me.TxtScndQrCodePath)
        Me._SSTab1_TabPage1.Controls.Add(Me.BtnScndBankInfo)
        Me._SSTab1_TabPage1.Controls.Add(Me.PicScndQrCodeBank)
        Me._SSTab1_TabPage1.Controls.Add(Me.BtnFirstUpload)
        Me._SSTab1_TabPage1.Controls.Add(Me.txtRemoveQrCode)
        Me._SSTab1_TabPage1.Controls.Add(Me.txtUploadQrCodepath)
        Me._SSTab1_TabPage1.Controls.Add(Me.Image3)
        Me._SSTab1_TabPage1.Controls.Add(Me.PictureBox2)
        Me._SSTab1_TabPage1.Controls.Add(Me.Picture1)
        Me._SSTab1_TabPage1.Controls.Add(Me.PictureBox1)
        Me._SSTab1_TabPage1.Controls.Add(Me.ScndtxtUpiId)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label41)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label42)
        Me._SSTab1_TabPage1.Controls.Add(Me.ScndAccountName)
        Me._SSTab1_TabPage1.Controls.Add(Me.ScndtxtIfscCode)
        Me._SSTab1_TabPage1.Controls.Add(Me.ScndtxtAccountNo)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label43)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label44)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label47)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label58)
        Me._SSTab1_TabPage1.Controls.Add(Me.ScndTxtBranchCode)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label59)
        Me._SSTab1_TabPage1.Controls.Add(Me.ScndTxtBankname)
        Me._SSTab1_TabPage1.Controls.Add(Me.ScndtxtBranchName)
        Me._SSTab1_TabPage1.Controls.Add(Me.txtUpiId)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label57)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label56)
        Me._SSTab1_TabPage1.Controls.Add(Me.txtAccountName)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label51)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label52)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label53)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label54)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label55)
        Me._SSTab1_TabPage1.Controls.Add(Me.txtAggTrTJun)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label50)
        Me._SSTab1_TabPage1.Controls.Add(Me.txtAggTrPreYear)
        Me._SSTab1_TabPage1.Controls.Add(Me.lblAggTrTJun)
        Me._SSTab1_TabPage1.Controls.Add(Me.lblAggTrPreYear)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label45)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label46)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label48)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label49)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label37)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label38)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label39)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label40)
        Me._SSTab1_TabPage1.Controls.Add(Me.txtpen)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label36)
        Me._SSTab1_TabPage1.Controls.Add(Me.txtaperson)
        Me._SSTab1_TabPage1.Controls.Add(Me.txtpancard)
        Me._SSTab1_TabPage1.Controls.Add(Me.txtIFSCCode)
        Me._SSTab1_TabPage1.Controls.Add(Me.txtAdharno)
        Me._SSTab1_TabPage1.Controls.Add(Me.Text26)
        Me._SSTab1_TabPage1.Controls.Add(Me.TxtAcNo)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label24)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label28)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label25)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label30)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label26)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label72)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label27)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label73)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label22)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label35)
        Me._SSTab1_TabPage1.Controls.Add(Me.txtBranchCode)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label34)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label29)
        Me._SSTab1_TabPage1.Controls.Add(Me.txtBankName)
        Me._SSTab1_TabPage1.Controls.Add(Me.TxtBranchName)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label33)
        Me._SSTab1_TabPage1.Controls.Add(Me.Label32)
        Me._SSTab1_TabPage1.Controls.Add(Me.Picture2)
        Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
        Me._SSTab1_TabPage1.Size = New System.Drawing.Size(766, 418)
        Me._SSTab1_TabPage1.TabIndex = 1
        Me._SSTab1_TabPage1.Text = "Other Info"
        'BtnScndBankInfo
        Me.BtnScndBankInfo.BackColor = System.Drawing.Color.Lime
        Me.BtnScndBankInfo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtnScndBankInfo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnScndBankInfo.Location = New System.Drawing.Point(730, 227)
        Me.BtnScndBankInfo.Name = "BtnScndBankInfo"
        Me.BtnScndBankInfo.Size = New System.Drawing.Size(29, 109)
        Me.BtnScndBankInfo.TabIndex = 174
        Me.BtnScndBankInfo.TabStop = False
        Me.BtnScndBankInfo.Text = "UPLOAD"
        Me.ToolTip1.SetToolTip(Me.BtnScndBankInfo, "Click On Upload Buttom will be open the Browser in" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "which you can select the Image.")
        Me.BtnScndBankInfo.UseVisualStyleBackColor = False
        'PicScndQrCodeBank
        Me.PicScndQrCodeBank.BackColor = System.Drawing.Color.White
        Me.PicScndQrCodeBank.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PicScndQrCodeBank.Cursor = System.Windows.Forms.Cursors.Default
        Me.PicScndQrCodeBank.Location = New System.Drawing.Point(603, 227)
        Me.PicScndQrCodeBank.Name = "PicScndQrCodeBank"
        Me.PicScndQrCodeBank.Size = New System.Drawing.Size(126, 110)
        Me.PicScndQrCodeBank.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicScndQrCodeBank.TabIndex = 173
        Me.PicScndQrCodeBank.TabStop = False
        'BtnFirstUpload
        Me.BtnFirstUpload.BackColor = System.Drawing.Color.Lime
        Me.BtnFirstUpload.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtnFirstUpload.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnFirstUpload.Location = New System.Drawing.Point(732, 104)
        Me.BtnFirstUpload.Name = "BtnFirstUpload"
        Me.BtnFirstUpload.Size = New System.Drawing.Size(29, 109)
        Me.BtnFirstUpload.TabIndex = 172
        Me.BtnFirstUpload.TabStop = False
        Me.BtnFirstUpload.Text = "UPLOAD"
        Me.ToolTip1.SetToolTip(Me.BtnFirstUpload, "Click On Upload Buttom will be open the Browser in" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "which you can select the Image.")
        Me.BtnFirstUpload.UseVisualStyleBackColor = False
        'Image3
        Me.Image3.BackColor = System.Drawing.Color.White
        Me.Image3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Image3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image3.Location = New System.Drawing.Point(605, 104)
        Me.Image3.Name = "Image3"
        Me.Image3.Size = New System.Drawing.Size(126, 109)
        Me.Image3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Image3.TabIndex = 155
        Me.Image3.TabStop = False
        'PictureBox2
        Me.PictureBox2.Image = My.Resources.Resources.Bank
        Me.PictureBox2.Location = New System.Drawing.Point(5, 218)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(30, 22)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 169
        Me.PictureBox2.TabStop = False
        'Picture1
        Me.Picture1.BackColor = System.Drawing.SystemColors.Window
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture1.Location = New System.Drawing.Point(617, 137)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(99, 64)
        Me.Picture1.TabIndex = 147
        Me.Picture1.TabStop = True
        'PictureBox1
        Me.PictureBox1.Image = My.Resources.Resources.Bank
        Me.PictureBox1.Location = New System.Drawing.Point(7, 90)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(31, 22)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 168
        Me.PictureBox1.TabStop = False
        'Label41
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label41.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label41.Location = New System.Drawing.Point(8, 267)
        Me.Label41.Name = "Label41"
        Me.Label41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label41.Size = New System.Drawing.Size(86, 17)
        Me.Label41.TabIndex = 167
        Me.Label41.Text = "UPI Id"
        'Label42
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label42.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label42.Location = New System.Drawing.Point(8, 242)
        Me.Label42.Name = "Label42"
        Me.Label42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label42.Size = New System.Drawing.Size(87, 17)
        Me.Label42.TabIndex = 165
        Me.Label42.Text = "A/C Name"
        'Label43
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label43.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label43.Location = New System.Drawing.Point(305, 268)
        Me.Label43.Name = "Label43"
        Me.Label43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label43.Size = New System.Drawing.Size(87, 17)
        Me.Label43.TabIndex = 158
        Me.Label43.Text = "Bank Name"
        'Label44
        Me.Label44.BackColor = System.Drawing.Color.Transparent
        Me.Label44.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label44.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label44.Location = New System.Drawing.Point(9, 317)
        Me.Label44.Name = "Label44"
        Me.Label44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label44.Size = New System.Drawing.Size(90, 17)
        Me.Label44.TabIndex = 157
        Me.Label44.Text = "IFSC Code"
        'Label47
        Me.Label47.BackColor = System.Drawing.Color.Transparent
        Me.Label47.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label47.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label47.Location = New System.Drawing.Point(305, 295)
        Me.Label47.Name = "Label47"
        Me.Label47.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label47.Size = New System.Drawing.Size(87, 17)
        Me.Label47.TabIndex = 159
        Me.Label47.Text = "Branch Name"
        'Label58
        Me.Label58.BackColor = System.Drawing.Color.Transparent
        Me.Label58.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label58.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label58.Location = New System.Drawing.Point(306, 243)
        Me.Label58.Name = "Label58"
        Me.Label58.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label58.Size = New System.Drawing.Size(87, 17)
        Me.Label58.TabIndex = 163
        Me.Label58.Text = "A/C No"
        'Label59
        Me.Label59.BackColor = System.Drawing.Color.Transparent
        Me.Label59.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label59.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label59.Location = New System.Drawing.Point(8, 292)
        Me.Label59.Name = "Label59"
        Me.Label59.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label59.Size = New System.Drawing.Size(86, 17)
        Me.Label59.TabIndex = 161
        Me.Label59.Text = "Branch Code"
        'Label57
        Me.Label57.BackColor = System.Drawing.Color.Transparent
        Me.Label57.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label57.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label57.Location = New System.Drawing.Point(11, 138)
        Me.Label57.Name = "Label57"
        Me.Label57.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label57.Size = New System.Drawing.Size(86, 17)
        Me.Label57.TabIndex = 153
        Me.Label57.Text = "UPI Id"
        'Label56
        Me.Label56.BackColor = System.Drawing.Color.Transparent
        Me.Label56.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label56.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label56.Location = New System.Drawing.Point(11, 113)
        Me.Label56.Name = "Label56"
        Me.Label56.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label56.Size = New System.Drawing.Size(87, 17)
        Me.Label56.TabIndex = 151
        Me.Label56.Text = "A/C Name"
        'Label51
        Me.Label51.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label51.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label51.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label51.Location = New System.Drawing.Point(32, 344)
        Me.Label51.Name = "Label51"
        Me.Label51.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label51.Size = New System.Drawing.Size(233, 17)
        Me.Label51.TabIndex = 149
        Me.Label51.Text = "Preceding Year Month Detail"
        'Label52
        Me.Label52.BackColor = System.Drawing.Color.Black
        Me.Label52.Location = New System.Drawing.Point(6, 351)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(756, 1)
        Me.Label52.TabIndex = 145
        'Label53
        Me.Label53.BackColor = System.Drawing.Color.Black
        Me.Label53.Location = New System.Drawing.Point(5, 414)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(757, 1)
        Me.Label53.TabIndex = 146
        'Label54
        Me.Label54.BackColor = System.Drawing.Color.Black
        Me.Label54.Location = New System.Drawing.Point(762, 352)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(1, 62)
        Me.Label54.TabIndex = 147
        'Label55
        Me.Label55.BackColor = System.Drawing.Color.Black
        Me.Label55.Location = New System.Drawing.Point(5, 351)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(1, 63)
        Me.Label55.TabIndex = 148
        'Label50
        Me.Label50.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label50.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label50.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label50.Location = New System.Drawing.Point(32, 217)
        Me.Label50.Name = "Label50"
        Me.Label50.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label50.Size = New System.Drawing.Size(205, 17)
        Me.Label50.TabIndex = 144
        Me.Label50.Text = "Second Bank Information"
        'lblAggTrTJun
        Me.lblAggTrTJun.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAggTrTJun.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAggTrTJun.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAggTrTJun.Location = New System.Drawing.Point(359, 369)
        Me.lblAggTrTJun.Name = "lblAggTrTJun"
        Me.lblAggTrTJun.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAggTrTJun.Size = New System.Drawing.Size(247, 27)
        Me.lblAggTrTJun.TabIndex = 76
        Me.lblAggTrTJun.Text = "Agg. Turn Over From April 17 To June 17"
        'lblAggTrPreYear
        Me.lblAggTrPreYear.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAggTrPreYear.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAggTrPreYear.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAggTrPreYear.Location = New System.Drawing.Point(7, 369)
        Me.lblAggTrPreYear.Name = "lblAggTrPreYear"
        Me.lblAggTrPreYear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAggTrPreYear.Size = New System.Drawing.Size(229, 37)
        Me.lblAggTrPreYear.TabIndex = 75
        Me.lblAggTrPreYear.Text = "Aggregate Turn Over Preceding Financial Year"
        'Label45
        Me.Label45.BackColor = System.Drawing.Color.Black
        Me.Label45.Location = New System.Drawing.Point(6, 224)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(757, 1)
        Me.Label45.TabIndex = 136
        'Label46
        Me.Label46.BackColor = System.Drawing.Color.Black
        Me.Label46.Location = New System.Drawing.Point(5, 340)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(757, 1)
        Me.Label46.TabIndex = 137
        'Label48
        Me.Label48.BackColor = System.Drawing.Color.Black
        Me.Label48.Location = New System.Drawing.Point(762, 224)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(1, 117)
        Me.Label48.TabIndex = 138
        'Label49
        Me.Label49.BackColor = System.Drawing.Color.Black
        Me.Label49.Location = New System.Drawing.Point(5, 232)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(1, 109)
        Me.Label49.TabIndex = 139
        'Label37
        Me.Label37.BackColor = System.Drawing.Color.Black
        Me.Label37.Location = New System.Drawing.Point(8, 4)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(754, 1)
        Me.Label37.TabIndex = 126
        'Label38
        Me.Label38.BackColor = System.Drawing.Color.Black
        Me.Label38.Location = New System.Drawing.Point(7, 88)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(755, 1)
        Me.Label38.TabIndex = 127
        'Label39
        Me.Label39.BackColor = System.Drawing.Color.Black
        Me.Label39.Location = New System.Drawing.Point(761, 5)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(1, 83)
        Me.Label39.TabIndex = 128
        'Label40
        Me.Label40.BackColor = System.Drawing.Color.Black
        Me.Label40.Location = New System.Drawing.Point(7, 4)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(1, 84)
        Me.Label40.TabIndex = 129
        'Label36
        Me.Label36.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label36.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label36.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label36.Location = New System.Drawing.Point(36, 92)
        Me.Label36.Name = "Label36"
        Me.Label36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label36.Size = New System.Drawing.Size(181, 17)
        Me.Label36.TabIndex = 125
        Me.Label36.Text = "First Bank Information"
        'Label24
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(378, 14)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(93, 19)
        Me.Label24.TabIndex = 88
        Me.Label24.Text = "Business PAN"
        'Label28
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label28.Location = New System.Drawing.Point(308, 139)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(87, 17)
        Me.Label28.TabIndex = 80
        Me.Label28.Text = "Bank Name"
        'Label25
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(14, 15)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(125, 20)
        Me.Label25.TabIndex = 87
        Me.Label25.Text = "Authorised Person"
        'Label30
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label30.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label30.Location = New System.Drawing.Point(12, 188)
        Me.Label30.Name = "Label30"
        Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label30.Size = New System.Drawing.Size(90, 17)
        Me.Label30.TabIndex = 78
        Me.Label30.Text = "IFSC Code"
        'Label26
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label26.Location = New System.Drawing.Point(15, 38)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(61, 18)
        Me.Label26.TabIndex = 86
        Me.Label26.Text = "PAN Card"
        'Label72
        Me.Label72.BackColor = System.Drawing.Color.Transparent
        Me.Label72.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label72.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label72.Location = New System.Drawing.Point(308, 166)
        Me.Label72.Name = "Label72"
        Me.Label72.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label72.Size = New System.Drawing.Size(87, 17)
        Me.Label72.TabIndex = 81
        Me.Label72.Text = "Branch Name"
        'Label73
        Me.Label73.BackColor = System.Drawing.Color.Transparent
        Me.Label73.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label73.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label73.Location = New System.Drawing.Point(309, 114)
        Me.Label73.Name = "Label73"
        Me.Label73.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label73.Size = New System.Drawing.Size(87, 17)
        Me.Label73.TabIndex = 124
        Me.Label73.Text = "A/C No"
        'Label22
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(12, 64)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(85, 19)
        Me.Label22.TabIndex = 84
        Me.Label22.Text = "Org. Nature"
        'Label35
        Me.Label35.BackColor = System.Drawing.Color.Black
        Me.Label35.Location = New System.Drawing.Point(8, 100)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(755, 1)
        Me.Label35.TabIndex = 117
        'Label34
        Me.Label34.BackColor = System.Drawing.Color.Black
        Me.Label34.Location = New System.Drawing.Point(7, 216)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(756, 1)
        Me.Label34.TabIndex = 118
        'Label29
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.Location = New System.Drawing.Point(11, 163)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label29.Size = New System.Drawing.Size(86, 17)
        Me.Label29.TabIndex = 122
        Me.Label29.Text = "Branch Code"
        'Label33
        Me.Label33.BackColor = System.Drawing.Color.Black
        Me.Label33.Location = New System.Drawing.Point(762, 101)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(1, 115)
        Me.Label33.TabIndex = 119
        'Label32
        Me.Label32.BackColor = System.Drawing.Color.Black
        Me.Label32.Location = New System.Drawing.Point(7, 100)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(1, 116)
        Me.Label32.TabIndex = 120
        'Picture2
        Me.Picture2.BackColor = System.Drawing.SystemColors.Window
        Me.Picture2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Picture2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture2.Location = New System.Drawing.Point(605, 255)
        Me.Picture2.Name = "Picture2"
        Me.Picture2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture2.Size = New System.Drawing.Size(99, 64)
        Me.Picture2.TabIndex = 175
        Me.Picture2.TabStop = True
        'Check2
        Me.Check2.BackColor = System.Drawing.SystemColors.Control
        Me.Check2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.Location = New System.Drawing.Point(307, 574)
        Me.Check2.Name = "Check2"
        Me.Check2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check2.Size = New System.Drawing.Size(161, 21)
        Me.Check2.TabIndex = 41
        Me.Check2.TabStop = False
        Me.Check2.Text = "Check2"
        Me.Check2.UseVisualStyleBackColor = False
        Me.Check2.Visible = False
        'Check1
        Me.Check1.BackColor = System.Drawing.SystemColors.Control
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.Location = New System.Drawing.Point(171, 574)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(129, 17)
        Me.Check1.TabIndex = 40
        Me.Check1.TabStop = False
        Me.Check1.Text = "Check1"
        Me.Check1.UseVisualStyleBackColor = False
        Me.Check1.Visible = False
        'Label60
        Me.Label60.BackColor = System.Drawing.Color.Black
        Me.Label60.Location = New System.Drawing.Point(72, 449)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(663, 1)
        Me.Label60.TabIndex = 130
        'Label61
        Me.Label61.BackColor = System.Drawing.Color.Black
        Me.Label61.Location = New System.Drawing.Point(71, 488)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(663, 1)
        Me.Label61.TabIndex = 131
        'Label62
        Me.Label62.BackColor = System.Drawing.Color.Black
        Me.Label62.Location = New System.Drawing.Point(734, 450)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(1, 39)
        Me.Label62.TabIndex = 132
        'Label63
        Me.Label63.BackColor = System.Drawing.Color.Black
        Me.Label63.Location = New System.Drawing.Point(71, 449)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(1, 40)
        Me.Label63.TabIndex = 133
        'Sk_FrmOrganisationInfo
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(800, 493)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.Label60)
        Me.Controls.Add(Me.Label61)
        Me.Controls.Add(Me.Command4)
        Me.Controls.Add(Me.Command5)
        Me.Controls.Add(Me.Label62)
        Me.Controls.Add(Me.Label63)
        Me.Controls.Add(Me.SSTab1)
        Me.Controls.Add(Me.Check2)
        Me.Controls.Add(Me.Check1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(4, 30)
        Me.Name = "Sk_FrmOrganisationInfo"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "  Organisation Info"
        Me.SSTab1.ResumeLayout(False)
        Me._SSTab1_TabPage0.ResumeLayout(False)
        Me.Frame8.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.Frame4.ResumeLayout(False)
        Me._SSTab1_TabPage1.ResumeLayout(False)
        Me._SSTab1_TabPage1.PerformLayout()
        CType(Me.PicScndQrCodeBank, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Image3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
