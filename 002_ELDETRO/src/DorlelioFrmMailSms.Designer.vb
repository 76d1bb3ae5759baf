Partial Friend Class PmsFrmMailSms
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PmsFrmMailSms))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Image3 = New System.Windows.Forms.PictureBox()
        Me.Image2 = New System.Windows.Forms.PictureBox()
        Me.Command10 = New System.Windows.Forms.Button()
        Me.Check3 = New System.Windows.Forms.CheckBox()
        Me.recordNameCombo = New System.Windows.Forms.ComboBox()
        Me.mailoptionComboBox = New System.Windows.Forms.ComboBox()
        Me.invoicetypeComboBox = New System.Windows.Forms.ComboBox()
        Me.TxtInvoiceType = New System.Windows.Forms.TextBox()
        Me.TxtMessageType = New System.Windows.Forms.TextBox()
        Me.Text23 = New System.Windows.Forms.TextBox()
        Me.Text21 = New System.Windows.Forms.TextBox()
        Me.CmdOk = New System.Windows.Forms.Button()
        Me.TxtMgt = New System.Windows.Forms.TextBox()
        Me.Check8 = New System.Windows.Forms.CheckBox()
        Me.Check7 = New System.Windows.Forms.CheckBox()
        Me.Check6 = New System.Windows.Forms.CheckBox()
        Me.Check5 = New System.Windows.Forms.CheckBox()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Text18 = New System.Windows.Forms.TextBox()
        Me.txtSMSProviderUrl = New System.Windows.Forms.TextBox()
        Me.dgSMSMsgSetting = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.dgSMSTag = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Txtmgtperson = New System.Windows.Forms.TextBox()
        Me.Command7 = New System.Windows.Forms.Button()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.Command8 = New System.Windows.Forms.Button()
        Me.Text12 = New System.Windows.Forms.TextBox()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me.Text9 = New System.Windows.Forms.TextBox()
        Me.Text6 = New System.Windows.Forms.TextBox()
        Me.Text20 = New System.Windows.Forms.TextBox()
        Me.Check4 = New System.Windows.Forms.CheckBox()
        Me.defaultfooterRichTextBox = New System.Windows.Forms.RichTextBox()
        Me.defaultmailRichTextBox = New System.Windows.Forms.RichTextBox()
        Me.defaultsubjectRichTextBox = New System.Windows.Forms.RichTextBox()
        Me.Check2 = New System.Windows.Forms.CheckBox()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.Text27 = New System.Windows.Forms.TextBox()
        Me.Text28 = New System.Windows.Forms.TextBox()
        Me.Text25 = New System.Windows.Forms.TextBox()
        Me.Frame11 = New System.Windows.Forms.GroupBox()
        Me.Option6 = New System.Windows.Forms.RadioButton()
        Me.Option5 = New System.Windows.Forms.RadioButton()
        Me.Command6 = New System.Windows.Forms.Button()
        Me.footerRichTextBox = New System.Windows.Forms.TextBox()
        Me.matterRichTextBox = New System.Windows.Forms.TextBox()
        Me.subjectRichTextBox = New System.Windows.Forms.TextBox()
        Me.mailAccept = New System.Windows.Forms.Button()
        Me.footerCheck = New System.Windows.Forms.CheckBox()
        Me.activeCheck = New System.Windows.Forms.CheckBox()
        Me.attachmentCheck = New System.Windows.Forms.CheckBox()
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Text26 = New System.Windows.Forms.TextBox()
        Me.Frame12 = New System.Windows.Forms.GroupBox()
        Me.CommonDialog1Open = New System.Windows.Forms.OpenFileDialog()
        Me.Frame9 = New System.Windows.Forms.Panel()
        Me.SSTab1 = New System.Windows.Forms.TabControl()
        Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage()
        Me.Picture1 = New System.Windows.Forms.Panel()
        Me.Command9 = New System.Windows.Forms.Button()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Frame13 = New System.Windows.Forms.GroupBox()
        Me.cmbTo = New System.Windows.Forms.ComboBox()
        Me.CmdConvertHindi = New System.Windows.Forms.Button()
        Me.txtPMobileNos = New System.Windows.Forms.TextBox()
        Me.txtPAcGroup = New System.Windows.Forms.TextBox()
        Me.Frame14 = New System.Windows.Forms.Panel()
        Me.TxtFromdate = New System.Windows.Forms.MaskedTextBox()
        Me.txtToDate = New System.Windows.Forms.MaskedTextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.txtPMessage = New System.Windows.Forms.TextBox()
        Me.txtPAcGroupNo = New System.Windows.Forms.TextBox()
        Me.lblTo = New System.Windows.Forms.Label()
        Me.txtPMessage1 = New AxMicrosoft.Vbe.Interop.Forms.AxTextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.Option4 = New System.Windows.Forms.RadioButton()
        Me.Option3 = New System.Windows.Forms.RadioButton()
        Me.Text15 = New System.Windows.Forms.TextBox()
        Me.Text14 = New System.Windows.Forms.TextBox()
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.Text11 = New System.Windows.Forms.TextBox()
        Me.dg = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Image4 = New System.Windows.Forms.PictureBox()
        Me.Image5 = New System.Windows.Forms.PictureBox()
        Me.Image6 = New System.Windows.Forms.PictureBox()
        Me.Image7 = New System.Windows.Forms.PictureBox()
        Me.LblInvoicetype = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.txtMover = New System.Windows.Forms.TextBox()
        Me.txtmgtPersonNo = New System.Windows.Forms.TextBox()
        Me.dgSmsMgtPhNoSetting = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Line2 = New System.Windows.Forms.Label()
        Me.Line1 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.lblSMSSettingCharCount = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me._SSTab1_TabPage2 = New System.Windows.Forms.TabPage()
        Me.Picture3 = New System.Windows.Forms.Panel()
        Me.Frame7 = New System.Windows.Forms.GroupBox()
        Me.Text19 = New System.Windows.Forms.TextBox()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me._SSTab1_TabPage3 = New System.Windows.Forms.TabPage()
        Me.Picture5 = New System.Windows.Forms.Panel()
        Me.Frame8 = New System.Windows.Forms.GroupBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Frame10 = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label42 = New AxMicrosoft.Vbe.Interop.Forms.AxLabel()
        Me._SSTab1_TabPage4 = New System.Windows.Forms.TabPage()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.footerRichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.matterRichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.subjectRichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Line4 = New System.Windows.Forms.Label()
        Me.Line3 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.CommonDialog2Open = New System.Windows.Forms.OpenFileDialog()
        Me.CommonDialog2Save = New System.Windows.Forms.SaveFileDialog()
        Me.CommonDialog2Font = New System.Windows.Forms.FontDialog()
        Me.CommonDialog2Color = New System.Windows.Forms.ColorDialog()
        Me.CommonDialog2Print = New System.Windows.Forms.PrintDialog()
        Me.Frame6 = New System.Windows.Forms.Panel()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.MSComm1 = New System.Windows.Forms.PictureBox()
        Me.RichTextBox13 = New System.Windows.Forms.RichTextBox()
        Me.copyRichTextBox = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox12 = New System.Windows.Forms.RichTextBox()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        CType(Me.Image3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Image2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgSMSMsgSetting, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgSMSTag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame11.SuspendLayout()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame12.SuspendLayout()
        Me.Frame9.SuspendLayout()
        Me.SSTab1.SuspendLayout()
        Me._SSTab1_TabPage0.SuspendLayout()
        Me.Picture1.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame13.SuspendLayout()
        Me.Frame14.SuspendLayout()
        CType(Me.txtPMessage1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame4.SuspendLayout()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        CType(Me.Image4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Image5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Image6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Image7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._SSTab1_TabPage1.SuspendLayout()
        Me.Frame5.SuspendLayout()
        CType(Me.dgSmsMgtPhNoSetting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._SSTab1_TabPage2.SuspendLayout()
        Me.Picture3.SuspendLayout()
        Me.Frame7.SuspendLayout()
        Me._SSTab1_TabPage3.SuspendLayout()
        Me.Picture5.SuspendLayout()
        Me.Frame8.SuspendLayout()
        Me.Frame10.SuspendLayout()
        CType(Me.Label42, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._SSTab1_TabPage4.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame6.SuspendLayout()
        CType(Me.MSComm1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "MAIL/SMS SETTING"
        '
        'Image3
        '
        Me.Image3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image3.Image = CType(resources.GetObject("Image3.Image"), System.Drawing.Image)
        Me.Image3.Location = New System.Drawing.Point(32, 88)
        Me.Image3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Image3.Name = "Image3"
        Me.Image3.Size = New System.Drawing.Size(12, 10)
        Me.Image3.TabIndex = 0
        Me.Image3.TabStop = False
        Me.Image3.Tag = ""
        Me.ToolTip1.SetToolTip(Me.Image3, "Press SpaceBar Or Click To Select Or Deselect.")
        '
        'Image2
        '
        Me.Image2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image2.Image = CType(resources.GetObject("Image2.Image"), System.Drawing.Image)
        Me.Image2.Location = New System.Drawing.Point(16, 24)
        Me.Image2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Image2.Name = "Image2"
        Me.Image2.Size = New System.Drawing.Size(12, 10)
        Me.Image2.TabIndex = 1
        Me.Image2.TabStop = False
        Me.Image2.Tag = ""
        Me.ToolTip1.SetToolTip(Me.Image2, "Press SpaceBar Or Click To Select Or Deselect.")
        '
        'Command10
        '
        Me.Command10.BackColor = System.Drawing.Color.Lime
        Me.Command10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command10.Location = New System.Drawing.Point(464, 12)
        Me.Command10.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Command10.Name = "Command10"
        Me.Command10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command10.Size = New System.Drawing.Size(113, 25)
        Me.Command10.TabIndex = 28
        Me.Command10.Text = "Show Records"
        Me.ToolTip1.SetToolTip(Me.Command10, "Click here to show records according to SMS Type selected.")
        Me.Command10.UseVisualStyleBackColor = False
        '
        'Check3
        '
        Me.Check3.BackColor = System.Drawing.SystemColors.Control
        Me.Check3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check3.Location = New System.Drawing.Point(354, 15)
        Me.Check3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Check3.Name = "Check3"
        Me.Check3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check3.Size = New System.Drawing.Size(97, 22)
        Me.Check3.TabIndex = 27
        Me.Check3.Text = "Select Date"
        Me.ToolTip1.SetToolTip(Me.Check3, "Check this Option for SMS Auto Generate during Accept or First Time " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "UnCheck this Option for SMS Aut" & _
        "o Generate during Modify also.")
        Me.Check3.UseVisualStyleBackColor = False
        '
        'recordNameCombo
        '
        Me.recordNameCombo.BackColor = System.Drawing.SystemColors.Window
        Me.recordNameCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.recordNameCombo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.recordNameCombo.Location = New System.Drawing.Point(550, 42)
        Me.recordNameCombo.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.recordNameCombo.Name = "recordNameCombo"
        Me.recordNameCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.recordNameCombo.Size = New System.Drawing.Size(219, 24)
        Me.recordNameCombo.TabIndex = 104
        Me.ToolTip1.SetToolTip(Me.recordNameCombo, "Select Print Record Name.")
        '
        'mailoptionComboBox
        '
        Me.mailoptionComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.mailoptionComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.mailoptionComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.mailoptionComboBox.Items.AddRange(New Object() {"", "BOTH", "ENTRY", "MODIFY", "NEVER"})
        Me.mailoptionComboBox.Location = New System.Drawing.Point(135, 43)
        Me.mailoptionComboBox.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.mailoptionComboBox.Name = "mailoptionComboBox"
        Me.mailoptionComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.mailoptionComboBox.Size = New System.Drawing.Size(288, 24)
        Me.mailoptionComboBox.TabIndex = 103
        Me.ToolTip1.SetToolTip(Me.mailoptionComboBox, "Select mail sending option.")
        '
        'invoicetypeComboBox
        '
        Me.invoicetypeComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.invoicetypeComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.invoicetypeComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.invoicetypeComboBox.Location = New System.Drawing.Point(134, 14)
        Me.invoicetypeComboBox.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.invoicetypeComboBox.Name = "invoicetypeComboBox"
        Me.invoicetypeComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.invoicetypeComboBox.Size = New System.Drawing.Size(288, 24)
        Me.invoicetypeComboBox.TabIndex = 102
        Me.ToolTip1.SetToolTip(Me.invoicetypeComboBox, "Select invoice type.")
        '
        'TxtInvoiceType
        '
        Me.TxtInvoiceType.AcceptsReturn = True
        Me.TxtInvoiceType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtInvoiceType.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtInvoiceType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtInvoiceType.Location = New System.Drawing.Point(422, 15)
        Me.TxtInvoiceType.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtInvoiceType.MaxLength = 0
        Me.TxtInvoiceType.Name = "TxtInvoiceType"
        Me.TxtInvoiceType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtInvoiceType.Size = New System.Drawing.Size(113, 22)
        Me.TxtInvoiceType.TabIndex = 26
        Me.ToolTip1.SetToolTip(Me.TxtInvoiceType, "Select Invoice Type for selection.")
        Me.TxtInvoiceType.Visible = False
        '
        'TxtMessageType
        '
        Me.TxtMessageType.AcceptsReturn = True
        Me.TxtMessageType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtMessageType.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtMessageType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtMessageType.Location = New System.Drawing.Point(102, 99)
        Me.TxtMessageType.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtMessageType.MaxLength = 0
        Me.TxtMessageType.Name = "TxtMessageType"
        Me.TxtMessageType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtMessageType.Size = New System.Drawing.Size(224, 22)
        Me.TxtMessageType.TabIndex = 31
        Me.ToolTip1.SetToolTip(Me.TxtMessageType, "Select  Message Type for selection of Parties." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Blank for Show All Accounts having Phone" & _
        " No.")
        '
        'Text23
        '
        Me.Text23.AcceptsReturn = True
        Me.Text23.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text23.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text23.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text23.Location = New System.Drawing.Point(72, 15)
        Me.Text23.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text23.MaxLength = 0
        Me.Text23.Name = "Text23"
        Me.Text23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text23.Size = New System.Drawing.Size(269, 22)
        Me.Text23.TabIndex = 25
        Me.ToolTip1.SetToolTip(Me.Text23, "Select SMS Type for selection of Parties" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Blank for Show All Accounts having Phone No.")
        '
        'Text21
        '
        Me.Text21.AcceptsReturn = True
        Me.Text21.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text21.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text21.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text21.Location = New System.Drawing.Point(528, 324)
        Me.Text21.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text21.MaxLength = 0
        Me.Text21.Name = "Text21"
        Me.Text21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text21.Size = New System.Drawing.Size(585, 22)
        Me.Text21.TabIndex = 34
        Me.ToolTip1.SetToolTip(Me.Text21, "Type Mobile No.for Multiple Numbers Separated by , (9431000000,9931000000) " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press F11 to Select From List" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Numbers Should be Defined in Party Phone Fields.")
        Me.Text21.Visible = False
        '
        'CmdOk
        '
        Me.CmdOk.BackColor = System.Drawing.Color.Lime
        Me.CmdOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdOk.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdOk.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdOk.Location = New System.Drawing.Point(735, 381)
        Me.CmdOk.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CmdOk.Name = "CmdOk"
        Me.CmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdOk.Size = New System.Drawing.Size(33, 23)
        Me.CmdOk.TabIndex = 147
        Me.CmdOk.Text = "&Ok"
        Me.ToolTip1.SetToolTip(Me.CmdOk, "Alt+O or Mouse Click " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To Add. ")
        Me.CmdOk.UseVisualStyleBackColor = False
        '
        'TxtMgt
        '
        Me.TxtMgt.AcceptsReturn = True
        Me.TxtMgt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtMgt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtMgt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtMgt.Location = New System.Drawing.Point(590, 171)
        Me.TxtMgt.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtMgt.MaxLength = 0
        Me.TxtMgt.Name = "TxtMgt"
        Me.TxtMgt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtMgt.Size = New System.Drawing.Size(174, 22)
        Me.TxtMgt.TabIndex = 143
        Me.ToolTip1.SetToolTip(Me.TxtMgt, "Select Mgt Personal phone no field" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "on which sms will be sent.")
        '
        'Check8
        '
        Me.Check8.BackColor = System.Drawing.SystemColors.Control
        Me.Check8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check8.Location = New System.Drawing.Point(613, 198)
        Me.Check8.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Check8.Name = "Check8"
        Me.Check8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check8.Size = New System.Drawing.Size(58, 19)
        Me.Check8.TabIndex = 136
        Me.Check8.Text = "DSM"
        Me.ToolTip1.SetToolTip(Me.Check8, "Check to send SMS to DSM " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for all types of invocies")
        Me.Check8.UseVisualStyleBackColor = False
        '
        'Check7
        '
        Me.Check7.BackColor = System.Drawing.SystemColors.Control
        Me.Check7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check7.Location = New System.Drawing.Point(556, 198)
        Me.Check7.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Check7.Name = "Check7"
        Me.Check7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check7.Size = New System.Drawing.Size(58, 19)
        Me.Check7.TabIndex = 135
        Me.Check7.Text = "RSM"
        Me.ToolTip1.SetToolTip(Me.Check7, "Check to send SMS to RSM " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for all types of invocies")
        Me.Check7.UseVisualStyleBackColor = False
        '
        'Check6
        '
        Me.Check6.BackColor = System.Drawing.SystemColors.Control
        Me.Check6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check6.Location = New System.Drawing.Point(494, 198)
        Me.Check6.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Check6.Name = "Check6"
        Me.Check6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check6.Size = New System.Drawing.Size(56, 19)
        Me.Check6.TabIndex = 134
        Me.Check6.Text = "ASM"
        Me.ToolTip1.SetToolTip(Me.Check6, "Check to send SMS to ASM " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for all types of invocies")
        Me.Check6.UseVisualStyleBackColor = False
        '
        'Check5
        '
        Me.Check5.BackColor = System.Drawing.SystemColors.Control
        Me.Check5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check5.Location = New System.Drawing.Point(438, 198)
        Me.Check5.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Check5.Name = "Check5"
        Me.Check5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check5.Size = New System.Drawing.Size(58, 19)
        Me.Check5.TabIndex = 133
        Me.Check5.Text = "MSR"
        Me.ToolTip1.SetToolTip(Me.Check5, "Check to send SMS to MSR" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for all types of invocies")
        Me.Check5.UseVisualStyleBackColor = False
        '
        'Command4
        '
        Me.Command4.BackColor = System.Drawing.Color.Lime
        Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command4.Location = New System.Drawing.Point(682, 449)
        Me.Command4.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Command4.Name = "Command4"
        Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command4.Size = New System.Drawing.Size(86, 25)
        Me.Command4.TabIndex = 79
        Me.Command4.Text = "&Accept"
        Me.ToolTip1.SetToolTip(Me.Command4, "Press Alt+A Or Mouse Click " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "On Accept Button To Save SMS Setting.")
        Me.Command4.UseVisualStyleBackColor = False
        '
        'Text18
        '
        Me.Text18.AcceptsReturn = True
        Me.Text18.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text18.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text18.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text18.Location = New System.Drawing.Point(137, 171)
        Me.Text18.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text18.MaxLength = 0
        Me.Text18.Name = "Text18"
        Me.Text18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text18.Size = New System.Drawing.Size(174, 22)
        Me.Text18.TabIndex = 76
        Me.ToolTip1.SetToolTip(Me.Text18, "Select Party phone no field " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "on which sms will be sent.")
        '
        'txtSMSProviderUrl
        '
        Me.txtSMSProviderUrl.AcceptsReturn = True
        Me.txtSMSProviderUrl.BackColor = System.Drawing.SystemColors.Window
        Me.txtSMSProviderUrl.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSMSProviderUrl.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSMSProviderUrl.Location = New System.Drawing.Point(12, 28)
        Me.txtSMSProviderUrl.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.txtSMSProviderUrl.MaxLength = 0
        Me.txtSMSProviderUrl.Multiline = True
        Me.txtSMSProviderUrl.Name = "txtSMSProviderUrl"
        Me.txtSMSProviderUrl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSMSProviderUrl.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSMSProviderUrl.Size = New System.Drawing.Size(755, 50)
        Me.txtSMSProviderUrl.TabIndex = 75
        Me.ToolTip1.SetToolTip(Me.txtSMSProviderUrl, "Enter SMS Provider Url.")
        '
        'dgSMSMsgSetting
        '
        Me.dgSMSMsgSetting.DataSource = Nothing
        Me.dgSMSMsgSetting.Location = New System.Drawing.Point(12, 219)
        Me.dgSMSMsgSetting.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.dgSMSMsgSetting.Name = "dgSMSMsgSetting"
        Me.dgSMSMsgSetting.OcxState = CType(resources.GetObject("dgSMSMsgSetting.OcxState"), System.Windows.Forms.AxHost.State)
        Me.dgSMSMsgSetting.Size = New System.Drawing.Size(756, 145)
        Me.dgSMSMsgSetting.TabIndex = 81
        Me.ToolTip1.SetToolTip(Me.dgSMSMsgSetting, "-- Option Column --" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press Enter To Select Option." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "-- SMS Me" & _
        "ssage Text Column ." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press Enter And Type Yor Messaege." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "You Can Aslo Drag An" & _
        "d Drop SMS Short Code From Below.")
        '
        'dgSMSTag
        '
        Me.dgSMSTag.DataSource = Nothing
        Me.dgSMSTag.Location = New System.Drawing.Point(12, 366)
        Me.dgSMSTag.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.dgSMSTag.Name = "dgSMSTag"
        Me.dgSMSTag.OcxState = CType(resources.GetObject("dgSMSTag.OcxState"), System.Windows.Forms.AxHost.State)
        Me.dgSMSTag.Size = New System.Drawing.Size(411, 97)
        Me.dgSMSTag.TabIndex = 89
        Me.ToolTip1.SetToolTip(Me.dgSMSTag, "Hold the mouse left button pressed on any item " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "drag it on the SMS Message Setting Text Box.")
        '
        'Txtmgtperson
        '
        Me.Txtmgtperson.AcceptsReturn = True
        Me.Txtmgtperson.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Txtmgtperson.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txtmgtperson.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txtmgtperson.Location = New System.Drawing.Point(564, 384)
        Me.Txtmgtperson.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Txtmgtperson.MaxLength = 0
        Me.Txtmgtperson.Name = "Txtmgtperson"
        Me.Txtmgtperson.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txtmgtperson.Size = New System.Drawing.Size(170, 22)
        Me.Txtmgtperson.TabIndex = 148
        Me.ToolTip1.SetToolTip(Me.Txtmgtperson, "Please Select  The Mgt Name.")
        '
        'Command7
        '
        Me.Command7.BackColor = System.Drawing.Color.Lime
        Me.Command7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command7.Location = New System.Drawing.Point(368, 220)
        Me.Command7.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Command7.Name = "Command7"
        Me.Command7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command7.Size = New System.Drawing.Size(113, 25)
        Me.Command7.TabIndex = 6
        Me.Command7.Text = "Send"
        Me.ToolTip1.SetToolTip(Me.Command7, "Press Enter or Mouse Click " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To Send Mail.")
        Me.Command7.UseVisualStyleBackColor = False
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Text1.Location = New System.Drawing.Point(88, 317)
        Me.Text1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text1.MaxLength = 4
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(57, 22)
        Me.Text1.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.Text1, "Type Mail port for smtp server")
        '
        'Check1
        '
        Me.Check1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check1.Checked = True
        Me.Check1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.ForeColor = System.Drawing.Color.Black
        Me.Check1.Location = New System.Drawing.Point(192, 254)
        Me.Check1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(97, 20)
        Me.Check1.TabIndex = 9
        Me.Check1.Text = " SSL"
        Me.ToolTip1.SetToolTip(Me.Check1, "Select if email send through SSL.")
        Me.Check1.UseVisualStyleBackColor = False
        '
        'Command8
        '
        Me.Command8.BackColor = System.Drawing.Color.Lime
        Me.Command8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command8.Location = New System.Drawing.Point(368, 76)
        Me.Command8.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Command8.Name = "Command8"
        Me.Command8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command8.Size = New System.Drawing.Size(113, 25)
        Me.Command8.TabIndex = 4
        Me.Command8.Text = "&Browse"
        Me.ToolTip1.SetToolTip(Me.Command8, "Alt+B To Browse Attachment.")
        Me.Command8.UseVisualStyleBackColor = False
        '
        'Text12
        '
        Me.Text12.AcceptsReturn = True
        Me.Text12.BackColor = System.Drawing.SystemColors.Window
        Me.Text12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text12.Location = New System.Drawing.Point(88, 285)
        Me.Text12.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text12.MaxLength = 255
        Me.Text12.Name = "Text12"
        Me.Text12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text12.Size = New System.Drawing.Size(201, 22)
        Me.Text12.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.Text12, "Type outgoing mail server name. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(e.g. smtp.gmail.com for gmail id.)")
        '
        'Text4
        '
        Me.Text4.AcceptsReturn = True
        Me.Text4.BackColor = System.Drawing.SystemColors.Window
        Me.Text4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Text4.Location = New System.Drawing.Point(88, 253)
        Me.Text4.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text4.MaxLength = 50
        Me.Text4.Name = "Text4"
        Me.Text4.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.Text4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text4.Size = New System.Drawing.Size(100, 22)
        Me.Text4.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.Text4, "Type the Password of email id.")
        '
        'Text3
        '
        Me.Text3.AcceptsReturn = True
        Me.Text3.BackColor = System.Drawing.SystemColors.Window
        Me.Text3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text3.Location = New System.Drawing.Point(88, 221)
        Me.Text3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text3.MaxLength = 255
        Me.Text3.Name = "Text3"
        Me.Text3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text3.Size = New System.Drawing.Size(201, 22)
        Me.Text3.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.Text3, "Type email account from " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "which mail has to be send")
        '
        'Text10
        '
        Me.Text10.AcceptsReturn = True
        Me.Text10.BackColor = System.Drawing.SystemColors.Window
        Me.Text10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text10.Location = New System.Drawing.Point(88, 112)
        Me.Text10.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text10.MaxLength = 0
        Me.Text10.Multiline = True
        Me.Text10.Name = "Text10"
        Me.Text10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text10.Size = New System.Drawing.Size(672, 104)
        Me.Text10.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.Text10, "Type Content of mail")
        '
        'Text9
        '
        Me.Text9.AcceptsReturn = True
        Me.Text9.BackColor = System.Drawing.SystemColors.Window
        Me.Text9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text9.Location = New System.Drawing.Point(88, 77)
        Me.Text9.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text9.MaxLength = 255
        Me.Text9.Name = "Text9"
        Me.Text9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text9.Size = New System.Drawing.Size(273, 22)
        Me.Text9.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.Text9, "Attachment File Name to send with mail")
        '
        'Text6
        '
        Me.Text6.AcceptsReturn = True
        Me.Text6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text6.Location = New System.Drawing.Point(88, 13)
        Me.Text6.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text6.MaxLength = 0
        Me.Text6.Name = "Text6"
        Me.Text6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text6.Size = New System.Drawing.Size(588, 22)
        Me.Text6.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.Text6, "Type email id to send. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Enter to Select From List." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Acc" & _
        "ount Master List with email defined)")
        '
        'Text20
        '
        Me.Text20.AcceptsReturn = True
        Me.Text20.BackColor = System.Drawing.Color.White
        Me.Text20.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text20.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text20.Location = New System.Drawing.Point(88, 44)
        Me.Text20.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text20.MaxLength = 0
        Me.Text20.Name = "Text20"
        Me.Text20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text20.Size = New System.Drawing.Size(588, 22)
        Me.Text20.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.Text20, "Type Subject of Mail")
        '
        'Check4
        '
        Me.Check4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Check4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Check4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Check4.Location = New System.Drawing.Point(140, 385)
        Me.Check4.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Check4.Name = "Check4"
        Me.Check4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check4.Size = New System.Drawing.Size(100, 19)
        Me.Check4.TabIndex = 23
        Me.Check4.Text = "Send Footer"
        Me.ToolTip1.SetToolTip(Me.Check4, "Select if want to send footer in mail.")
        Me.Check4.UseVisualStyleBackColor = False
        '
        'defaultfooterRichTextBox
        '
        Me.defaultfooterRichTextBox.Location = New System.Drawing.Point(140, 120)
        Me.defaultfooterRichTextBox.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.defaultfooterRichTextBox.Name = "defaultfooterRichTextBox"
        Me.defaultfooterRichTextBox.Size = New System.Drawing.Size(626, 41)
        Me.defaultfooterRichTextBox.TabIndex = 22
        Me.defaultfooterRichTextBox.Text = ""
        Me.ToolTip1.SetToolTip(Me.defaultfooterRichTextBox, "Enter Mail Footer.")
        '
        'defaultmailRichTextBox
        '
        Me.defaultmailRichTextBox.Location = New System.Drawing.Point(140, 50)
        Me.defaultmailRichTextBox.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.defaultmailRichTextBox.Name = "defaultmailRichTextBox"
        Me.defaultmailRichTextBox.Size = New System.Drawing.Size(626, 66)
        Me.defaultmailRichTextBox.TabIndex = 21
        Me.defaultmailRichTextBox.Text = ""
        Me.ToolTip1.SetToolTip(Me.defaultmailRichTextBox, "Enter Mail Body")
        '
        'defaultsubjectRichTextBox
        '
        Me.defaultsubjectRichTextBox.Location = New System.Drawing.Point(140, 18)
        Me.defaultsubjectRichTextBox.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.defaultsubjectRichTextBox.Name = "defaultsubjectRichTextBox"
        Me.defaultsubjectRichTextBox.Size = New System.Drawing.Size(626, 26)
        Me.defaultsubjectRichTextBox.TabIndex = 20
        Me.defaultsubjectRichTextBox.Text = ""
        Me.ToolTip1.SetToolTip(Me.defaultsubjectRichTextBox, "Enter Mail Subject.")
        '
        'Check2
        '
        Me.Check2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check2.Checked = True
        Me.Check2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Check2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check2.ForeColor = System.Drawing.Color.Black
        Me.Check2.Location = New System.Drawing.Point(328, 137)
        Me.Check2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Check2.Name = "Check2"
        Me.Check2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check2.Size = New System.Drawing.Size(104, 21)
        Me.Check2.TabIndex = 17
        Me.Check2.Text = " SSL"
        Me.ToolTip1.SetToolTip(Me.Check2, "Mail Through Secure Server " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Check Your Mail service Providers Setting.")
        Me.Check2.UseVisualStyleBackColor = False
        '
        'Text2
        '
        Me.Text2.AcceptsReturn = True
        Me.Text2.BackColor = System.Drawing.SystemColors.Window
        Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text2.Location = New System.Drawing.Point(144, 137)
        Me.Text2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text2.MaxLength = 4
        Me.Text2.Name = "Text2"
        Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text2.Size = New System.Drawing.Size(65, 22)
        Me.Text2.TabIndex = 16
        Me.ToolTip1.SetToolTip(Me.Text2, "Enter SMTP Mail Server PORT No. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Please check your email service provider i.e for Gmail Po" & _
        "rt No=587)""")
        '
        'Text27
        '
        Me.Text27.AcceptsReturn = True
        Me.Text27.BackColor = System.Drawing.SystemColors.Window
        Me.Text27.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text27.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text27.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Text27.Location = New System.Drawing.Point(144, 46)
        Me.Text27.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text27.MaxLength = 50
        Me.Text27.Name = "Text27"
        Me.Text27.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.Text27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text27.Size = New System.Drawing.Size(288, 22)
        Me.Text27.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.Text27, "Enter Password of email account.")
        '
        'Text28
        '
        Me.Text28.AcceptsReturn = True
        Me.Text28.BackColor = System.Drawing.SystemColors.Window
        Me.Text28.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text28.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text28.Location = New System.Drawing.Point(144, 14)
        Me.Text28.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text28.MaxLength = 255
        Me.Text28.Name = "Text28"
        Me.Text28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text28.Size = New System.Drawing.Size(288, 22)
        Me.Text28.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.Text28, "Enter email account from " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "which email has to be sent")
        '
        'Text25
        '
        Me.Text25.AcceptsReturn = True
        Me.Text25.BackColor = System.Drawing.SystemColors.Window
        Me.Text25.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text25.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text25.Location = New System.Drawing.Point(144, 107)
        Me.Text25.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text25.MaxLength = 255
        Me.Text25.Name = "Text25"
        Me.Text25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text25.Size = New System.Drawing.Size(288, 22)
        Me.Text25.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.Text25, "Enter Incoming Mail Server Address-Optional.  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Please check your email service provider i.e pop" & _
        ".gmail.com for Gmail)""")
        '
        'Frame11
        '
        Me.Frame11.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame11.Controls.Add(Me.Option6)
        Me.Frame11.Controls.Add(Me.Option5)
        Me.Frame11.Location = New System.Drawing.Point(144, 166)
        Me.Frame11.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame11.Name = "Frame11"
        Me.Frame11.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame11.Size = New System.Drawing.Size(195, 43)
        Me.Frame11.TabIndex = 56
        Me.Frame11.TabStop = False
        Me.Frame11.Text = "Attachment Type"
        Me.ToolTip1.SetToolTip(Me.Frame11, "Select Default File Type of Attachment. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Generated During Report) to Send.")
        '
        'Option6
        '
        Me.Option6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Option6.Checked = True
        Me.Option6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option6.Location = New System.Drawing.Point(16, 16)
        Me.Option6.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Option6.Name = "Option6"
        Me.Option6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option6.Size = New System.Drawing.Size(80, 17)
        Me.Option6.TabIndex = 18
        Me.Option6.TabStop = True
        Me.Option6.Text = "XLS"
        Me.Option6.UseVisualStyleBackColor = False
        '
        'Option5
        '
        Me.Option5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Option5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option5.Location = New System.Drawing.Point(112, 16)
        Me.Option5.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Option5.Name = "Option5"
        Me.Option5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option5.Size = New System.Drawing.Size(65, 17)
        Me.Option5.TabIndex = 19
        Me.Option5.TabStop = True
        Me.Option5.Text = "PDF"
        Me.Option5.UseVisualStyleBackColor = False
        '
        'Command6
        '
        Me.Command6.BackColor = System.Drawing.Color.Lime
        Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command6.Location = New System.Drawing.Point(373, 391)
        Me.Command6.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Command6.Name = "Command6"
        Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command6.Size = New System.Drawing.Size(113, 25)
        Me.Command6.TabIndex = 24
        Me.Command6.Text = "Acc&ept"
        Me.ToolTip1.SetToolTip(Me.Command6, "Press Alt+E or click to save data.")
        Me.Command6.UseVisualStyleBackColor = False
        '
        'footerRichTextBox
        '
        Me.footerRichTextBox.AcceptsReturn = True
        Me.footerRichTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.footerRichTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.footerRichTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.footerRichTextBox.Location = New System.Drawing.Point(134, 245)
        Me.footerRichTextBox.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.footerRichTextBox.MaxLength = 0
        Me.footerRichTextBox.Multiline = True
        Me.footerRichTextBox.Name = "footerRichTextBox"
        Me.footerRichTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.footerRichTextBox.Size = New System.Drawing.Size(634, 67)
        Me.footerRichTextBox.TabIndex = 107
        Me.ToolTip1.SetToolTip(Me.footerRichTextBox, "Enter Mail Footer.")
        '
        'matterRichTextBox
        '
        Me.matterRichTextBox.AcceptsReturn = True
        Me.matterRichTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.matterRichTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.matterRichTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.matterRichTextBox.Location = New System.Drawing.Point(134, 123)
        Me.matterRichTextBox.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.matterRichTextBox.MaxLength = 0
        Me.matterRichTextBox.Multiline = True
        Me.matterRichTextBox.Name = "matterRichTextBox"
        Me.matterRichTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.matterRichTextBox.Size = New System.Drawing.Size(634, 118)
        Me.matterRichTextBox.TabIndex = 106
        Me.ToolTip1.SetToolTip(Me.matterRichTextBox, "Enter Mail Body.")
        '
        'subjectRichTextBox
        '
        Me.subjectRichTextBox.AcceptsReturn = True
        Me.subjectRichTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.subjectRichTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.subjectRichTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.subjectRichTextBox.Location = New System.Drawing.Point(134, 72)
        Me.subjectRichTextBox.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.subjectRichTextBox.MaxLength = 0
        Me.subjectRichTextBox.Multiline = True
        Me.subjectRichTextBox.Name = "subjectRichTextBox"
        Me.subjectRichTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.subjectRichTextBox.Size = New System.Drawing.Size(634, 43)
        Me.subjectRichTextBox.TabIndex = 105
        Me.ToolTip1.SetToolTip(Me.subjectRichTextBox, "Enter Mail Subject.")
        '
        'mailAccept
        '
        Me.mailAccept.BackColor = System.Drawing.Color.Lime
        Me.mailAccept.Cursor = System.Windows.Forms.Cursors.Default
        Me.mailAccept.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.mailAccept.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mailAccept.ForeColor = System.Drawing.SystemColors.ControlText
        Me.mailAccept.Location = New System.Drawing.Point(677, 358)
        Me.mailAccept.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.mailAccept.Name = "mailAccept"
        Me.mailAccept.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.mailAccept.Size = New System.Drawing.Size(86, 25)
        Me.mailAccept.TabIndex = 114
        Me.mailAccept.Text = "Accep&t"
        Me.ToolTip1.SetToolTip(Me.mailAccept, "Press Alt+T or click to save data.")
        Me.mailAccept.UseVisualStyleBackColor = False
        '
        'footerCheck
        '
        Me.footerCheck.BackColor = System.Drawing.SystemColors.Control
        Me.footerCheck.Cursor = System.Windows.Forms.Cursors.Default
        Me.footerCheck.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.footerCheck.ForeColor = System.Drawing.SystemColors.WindowText
        Me.footerCheck.Location = New System.Drawing.Point(136, 326)
        Me.footerCheck.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.footerCheck.Name = "footerCheck"
        Me.footerCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.footerCheck.Size = New System.Drawing.Size(100, 18)
        Me.footerCheck.TabIndex = 111
        Me.footerCheck.Text = "Send Footer"
        Me.ToolTip1.SetToolTip(Me.footerCheck, "Select if want to send footer in mail.")
        Me.footerCheck.UseVisualStyleBackColor = False
        '
        'activeCheck
        '
        Me.activeCheck.BackColor = System.Drawing.SystemColors.Control
        Me.activeCheck.Cursor = System.Windows.Forms.Cursors.Default
        Me.activeCheck.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.activeCheck.ForeColor = System.Drawing.SystemColors.WindowText
        Me.activeCheck.Location = New System.Drawing.Point(392, 328)
        Me.activeCheck.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.activeCheck.Name = "activeCheck"
        Me.activeCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.activeCheck.Size = New System.Drawing.Size(68, 20)
        Me.activeCheck.TabIndex = 113
        Me.activeCheck.Text = "Active"
        Me.ToolTip1.SetToolTip(Me.activeCheck, "Select if this will be active setting")
        Me.activeCheck.UseVisualStyleBackColor = False
        '
        'attachmentCheck
        '
        Me.attachmentCheck.BackColor = System.Drawing.SystemColors.Control
        Me.attachmentCheck.Cursor = System.Windows.Forms.Cursors.Default
        Me.attachmentCheck.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.attachmentCheck.ForeColor = System.Drawing.SystemColors.WindowText
        Me.attachmentCheck.Location = New System.Drawing.Point(248, 328)
        Me.attachmentCheck.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.attachmentCheck.Name = "attachmentCheck"
        Me.attachmentCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.attachmentCheck.Size = New System.Drawing.Size(128, 20)
        Me.attachmentCheck.TabIndex = 112
        Me.attachmentCheck.Text = "Attachment Of Bill"
        Me.ToolTip1.SetToolTip(Me.attachmentCheck, "Select if want to add file in mail.")
        Me.attachmentCheck.UseVisualStyleBackColor = False
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.DataSource = Nothing
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(8, 362)
        Me.MSHFlexGrid1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.OcxState = CType(resources.GetObject("MSHFlexGrid1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(513, 97)
        Me.MSHFlexGrid1.TabIndex = 120
        Me.ToolTip1.SetToolTip(Me.MSHFlexGrid1, "Hold the mouse left button pressed " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "on any item and drag it to Text Box.")
        '
        'Command5
        '
        Me.Command5.BackColor = System.Drawing.Color.Lime
        Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command5.Location = New System.Drawing.Point(370, 6)
        Me.Command5.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Command5.Name = "Command5"
        Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command5.Size = New System.Drawing.Size(113, 25)
        Me.Command5.TabIndex = 39
        Me.Command5.Text = "&Close"
        Me.ToolTip1.SetToolTip(Me.Command5, "Press Alt+C Or Mouse Click" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To Close Form.")
        Me.Command5.UseVisualStyleBackColor = False
        '
        'Text26
        '
        Me.Text26.AcceptsReturn = True
        Me.Text26.BackColor = System.Drawing.SystemColors.Window
        Me.Text26.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text26.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text26.Location = New System.Drawing.Point(144, 77)
        Me.Text26.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text26.MaxLength = 255
        Me.Text26.Name = "Text26"
        Me.Text26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text26.Size = New System.Drawing.Size(288, 22)
        Me.Text26.TabIndex = 14
        '
        'Frame12
        '
        Me.Frame12.BackColor = System.Drawing.SystemColors.Control
        Me.Frame12.Controls.Add(Me.Image3)
        Me.Frame12.Controls.Add(Me.Image2)
        Me.Frame12.Location = New System.Drawing.Point(816, 48)
        Me.Frame12.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame12.Name = "Frame12"
        Me.Frame12.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame12.Size = New System.Drawing.Size(77, 117)
        Me.Frame12.TabIndex = 97
        Me.Frame12.TabStop = False
        Me.Frame12.Text = "Frame3"
        Me.Frame12.Visible = False
        '
        'Frame9
        '
        Me.Frame9.BackColor = System.Drawing.SystemColors.Control
        Me.Frame9.Controls.Add(Me.SSTab1)
        Me.Frame9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame9.Location = New System.Drawing.Point(0, 66)
        Me.Frame9.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame9.Name = "Frame9"
        Me.Frame9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame9.Size = New System.Drawing.Size(787, 512)
        Me.Frame9.TabIndex = 0
        '
        'SSTab1
        '
        Me.SSTab1.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage2)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage3)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage4)
        Me.SSTab1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab1.ItemSize = New System.Drawing.Size(42, 22)
        Me.SSTab1.Location = New System.Drawing.Point(-2, 6)
        Me.SSTab1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 1
        Me.SSTab1.Size = New System.Drawing.Size(781, 506)
        Me.SSTab1.TabIndex = 0
        '
        '_SSTab1_TabPage0
        '
        Me._SSTab1_TabPage0.Controls.Add(Me.Picture1)
        Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 26)
        Me._SSTab1_TabPage0.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
        Me._SSTab1_TabPage0.Size = New System.Drawing.Size(773, 476)
        Me._SSTab1_TabPage0.TabIndex = 0
        Me._SSTab1_TabPage0.Text = "SMS"
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.Controls.Add(Me.Command9)
        Me.Picture1.Controls.Add(Me.Frame3)
        Me.Picture1.Controls.Add(Me.Label31)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Location = New System.Drawing.Point(2, -2)
        Me.Picture1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(778, 484)
        Me.Picture1.TabIndex = 53
        '
        'Command9
        '
        Me.Command9.BackColor = System.Drawing.Color.Lime
        Me.Command9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command9.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command9.Location = New System.Drawing.Point(656, 421)
        Me.Command9.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Command9.Name = "Command9"
        Me.Command9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command9.Size = New System.Drawing.Size(113, 25)
        Me.Command9.TabIndex = 98
        Me.Command9.Text = "Send SMS"
        Me.Command9.UseVisualStyleBackColor = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.TxtInvoiceType)
        Me.Frame3.Controls.Add(Me.Frame13)
        Me.Frame3.Controls.Add(Me.Command10)
        Me.Frame3.Controls.Add(Me.Check3)
        Me.Frame3.Controls.Add(Me.Text23)
        Me.Frame3.Controls.Add(Me.Frame4)
        Me.Frame3.Controls.Add(Me.Text21)
        Me.Frame3.Controls.Add(Me.Text15)
        Me.Frame3.Controls.Add(Me.Text14)
        Me.Frame3.Controls.Add(Me.Text13)
        Me.Frame3.Controls.Add(Me.Text11)
        Me.Frame3.Controls.Add(Me.dg)
        Me.Frame3.Controls.Add(Me.Frame1)
        Me.Frame3.Controls.Add(Me.LblInvoicetype)
        Me.Frame3.Controls.Add(Me.Label3)
        Me.Frame3.Controls.Add(Me.Label10)
        Me.Frame3.Controls.Add(Me.Label9)
        Me.Frame3.Controls.Add(Me.Label4)
        Me.Frame3.Location = New System.Drawing.Point(-3, -4)
        Me.Frame3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(773, 424)
        Me.Frame3.TabIndex = 0
        Me.Frame3.TabStop = False
        '
        'Frame13
        '
        Me.Frame13.BackColor = System.Drawing.SystemColors.Control
        Me.Frame13.Controls.Add(Me.cmbTo)
        Me.Frame13.Controls.Add(Me.CmdConvertHindi)
        Me.Frame13.Controls.Add(Me.TxtMessageType)
        Me.Frame13.Controls.Add(Me.txtPMobileNos)
        Me.Frame13.Controls.Add(Me.txtPAcGroup)
        Me.Frame13.Controls.Add(Me.Frame14)
        Me.Frame13.Controls.Add(Me.txtPMessage)
        Me.Frame13.Controls.Add(Me.txtPAcGroupNo)
        Me.Frame13.Controls.Add(Me.lblTo)
        Me.Frame13.Controls.Add(Me.txtPMessage1)
        Me.Frame13.Controls.Add(Me.Label54)
        Me.Frame13.Controls.Add(Me.Label49)
        Me.Frame13.Controls.Add(Me.Label48)
        Me.Frame13.Controls.Add(Me.Label8)
        Me.Frame13.Controls.Add(Me.Label7)
        Me.Frame13.Location = New System.Drawing.Point(4, 41)
        Me.Frame13.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame13.Name = "Frame13"
        Me.Frame13.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame13.Size = New System.Drawing.Size(757, 153)
        Me.Frame13.TabIndex = 137
        Me.Frame13.TabStop = False
        Me.Frame13.Visible = False
        '
        'cmbTo
        '
        Me.cmbTo.BackColor = System.Drawing.SystemColors.Window
        Me.cmbTo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbTo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbTo.Items.AddRange(New Object() {"Bengali", "English", "Gujarati", "Hindi", "Tamil", "Telugu", "Urdu"})
        Me.cmbTo.Location = New System.Drawing.Point(584, 9)
        Me.cmbTo.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.cmbTo.Name = "cmbTo"
        Me.cmbTo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbTo.Size = New System.Drawing.Size(90, 24)
        Me.cmbTo.Sorted = True
        Me.cmbTo.TabIndex = 160
        Me.cmbTo.Text = "-Select-"
        '
        'CmdConvertHindi
        '
        Me.CmdConvertHindi.BackColor = System.Drawing.Color.Lime
        Me.CmdConvertHindi.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdConvertHindi.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdConvertHindi.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdConvertHindi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdConvertHindi.Location = New System.Drawing.Point(676, 9)
        Me.CmdConvertHindi.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.CmdConvertHindi.Name = "CmdConvertHindi"
        Me.CmdConvertHindi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdConvertHindi.Size = New System.Drawing.Size(80, 23)
        Me.CmdConvertHindi.TabIndex = 158
        Me.CmdConvertHindi.Text = "&Translator"
        Me.CmdConvertHindi.UseVisualStyleBackColor = False
        '
        'txtPMobileNos
        '
        Me.txtPMobileNos.AcceptsReturn = True
        Me.txtPMobileNos.BackColor = System.Drawing.SystemColors.Window
        Me.txtPMobileNos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPMobileNos.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPMobileNos.Location = New System.Drawing.Point(8, 33)
        Me.txtPMobileNos.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.txtPMobileNos.MaxLength = 0
        Me.txtPMobileNos.Multiline = True
        Me.txtPMobileNos.Name = "txtPMobileNos"
        Me.txtPMobileNos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPMobileNos.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPMobileNos.Size = New System.Drawing.Size(318, 64)
        Me.txtPMobileNos.TabIndex = 29
        '
        'txtPAcGroup
        '
        Me.txtPAcGroup.AcceptsReturn = True
        Me.txtPAcGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtPAcGroup.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPAcGroup.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPAcGroup.Location = New System.Drawing.Point(8, 123)
        Me.txtPAcGroup.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.txtPAcGroup.MaxLength = 0
        Me.txtPAcGroup.Name = "txtPAcGroup"
        Me.txtPAcGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPAcGroup.Size = New System.Drawing.Size(318, 22)
        Me.txtPAcGroup.TabIndex = 32
        '
        'Frame14
        '
        Me.Frame14.BackColor = System.Drawing.SystemColors.Control
        Me.Frame14.Controls.Add(Me.TxtFromdate)
        Me.Frame14.Controls.Add(Me.txtToDate)
        Me.Frame14.Controls.Add(Me.Label56)
        Me.Frame14.Controls.Add(Me.Label55)
        Me.Frame14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame14.Location = New System.Drawing.Point(8, 126)
        Me.Frame14.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame14.Name = "Frame14"
        Me.Frame14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame14.Size = New System.Drawing.Size(316, 22)
        Me.Frame14.TabIndex = 153
        Me.Frame14.Visible = False
        '
        'TxtFromdate
        '
        Me.TxtFromdate.AllowPromptAsInput = False
        Me.TxtFromdate.Location = New System.Drawing.Point(66, 0)
        Me.TxtFromdate.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TxtFromdate.Mask = "##/##/####"
        Me.TxtFromdate.Name = "TxtFromdate"
        Me.TxtFromdate.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.TxtFromdate.Size = New System.Drawing.Size(96, 22)
        Me.TxtFromdate.TabIndex = 154
        '
        'txtToDate
        '
        Me.txtToDate.AllowPromptAsInput = False
        Me.txtToDate.Location = New System.Drawing.Point(216, 0)
        Me.txtToDate.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.txtToDate.Mask = "##/##/####"
        Me.txtToDate.Name = "txtToDate"
        Me.txtToDate.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtToDate.Size = New System.Drawing.Size(99, 22)
        Me.txtToDate.TabIndex = 155
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.BackColor = System.Drawing.SystemColors.Control
        Me.Label56.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label56.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label56.Location = New System.Drawing.Point(164, 3)
        Me.Label56.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label56.Name = "Label56"
        Me.Label56.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label56.Size = New System.Drawing.Size(57, 16)
        Me.Label56.TabIndex = 157
        Me.Label56.Text = "To Date"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.BackColor = System.Drawing.SystemColors.Control
        Me.Label55.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label55.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label55.Location = New System.Drawing.Point(0, 3)
        Me.Label55.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label55.Name = "Label55"
        Me.Label55.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label55.Size = New System.Drawing.Size(71, 16)
        Me.Label55.TabIndex = 156
        Me.Label55.Text = "From Date"
        '
        'txtPMessage
        '
        Me.txtPMessage.AcceptsReturn = True
        Me.txtPMessage.BackColor = System.Drawing.SystemColors.Window
        Me.txtPMessage.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPMessage.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPMessage.Location = New System.Drawing.Point(332, 33)
        Me.txtPMessage.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.txtPMessage.MaxLength = 0
        Me.txtPMessage.Multiline = True
        Me.txtPMessage.Name = "txtPMessage"
        Me.txtPMessage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPMessage.Size = New System.Drawing.Size(418, 64)
        Me.txtPMessage.TabIndex = 30
        '
        'txtPAcGroupNo
        '
        Me.txtPAcGroupNo.AcceptsReturn = True
        Me.txtPAcGroupNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtPAcGroupNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPAcGroupNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPAcGroupNo.Location = New System.Drawing.Point(470, 144)
        Me.txtPAcGroupNo.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.txtPAcGroupNo.MaxLength = 0
        Me.txtPAcGroupNo.Name = "txtPAcGroupNo"
        Me.txtPAcGroupNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPAcGroupNo.Size = New System.Drawing.Size(32, 22)
        Me.txtPAcGroupNo.TabIndex = 141
        Me.txtPAcGroupNo.TabStop = False
        Me.txtPAcGroupNo.Visible = False
        '
        'lblTo
        '
        Me.lblTo.BackColor = System.Drawing.Color.Transparent
        Me.lblTo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTo.Location = New System.Drawing.Point(432, 12)
        Me.lblTo.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTo.Size = New System.Drawing.Size(155, 17)
        Me.lblTo.TabIndex = 161
        Me.lblTo.Text = "Convert To Language"
        '
        'txtPMessage1
        '
        Me.txtPMessage1.Location = New System.Drawing.Point(333, 99)
        Me.txtPMessage1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.txtPMessage1.Name = "txtPMessage1"
        Me.txtPMessage1.OcxState = CType(resources.GetObject("txtPMessage1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.txtPMessage1.Size = New System.Drawing.Size(418, 37)
        Me.txtPMessage1.TabIndex = 159
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.BackColor = System.Drawing.SystemColors.Control
        Me.Label54.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label54.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label54.Location = New System.Drawing.Point(5, 102)
        Me.Label54.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label54.Name = "Label54"
        Me.Label54.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label54.Size = New System.Drawing.Size(100, 16)
        Me.Label54.TabIndex = 152
        Me.Label54.Text = "Message Type"
        '
        'Label49
        '
        Me.Label49.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label49.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label49.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label49.Location = New System.Drawing.Point(669, 135)
        Me.Label49.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label49.Name = "Label49"
        Me.Label49.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label49.Size = New System.Drawing.Size(67, 16)
        Me.Label49.TabIndex = 142
        Me.Label49.Text = "0/140"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.BackColor = System.Drawing.SystemColors.Control
        Me.Label48.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label48.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label48.Location = New System.Drawing.Point(8, 120)
        Me.Label48.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label48.Name = "Label48"
        Me.Label48.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label48.Size = New System.Drawing.Size(111, 16)
        Me.Label48.TabIndex = 140
        Me.Label48.Text = "Account Group(s)"
        Me.Label48.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(330, 15)
        Me.Label8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(94, 16)
        Me.Label8.TabIndex = 139
        Me.Label8.Text = "Message Text"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(8, 15)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(199, 16)
        Me.Label7.TabIndex = 138
        Me.Label7.Text = "Mobile Nos(Comma Separeted)"
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame4.Controls.Add(Me.Option4)
        Me.Frame4.Controls.Add(Me.Option3)
        Me.Frame4.Location = New System.Drawing.Point(751, 336)
        Me.Frame4.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(26, 27)
        Me.Frame4.TabIndex = 70
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "SMS Via"
        Me.Frame4.Visible = False
        '
        'Option4
        '
        Me.Option4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Option4.Checked = True
        Me.Option4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option4.Location = New System.Drawing.Point(16, 16)
        Me.Option4.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Option4.Name = "Option4"
        Me.Option4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option4.Size = New System.Drawing.Size(80, 17)
        Me.Option4.TabIndex = 37
        Me.Option4.TabStop = True
        Me.Option4.Text = "Mobile"
        Me.Option4.UseVisualStyleBackColor = False
        '
        'Option3
        '
        Me.Option3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Option3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option3.Location = New System.Drawing.Point(112, 16)
        Me.Option3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Option3.Name = "Option3"
        Me.Option3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option3.Size = New System.Drawing.Size(65, 17)
        Me.Option3.TabIndex = 38
        Me.Option3.Text = "Web"
        Me.Option3.UseVisualStyleBackColor = False
        '
        'Text15
        '
        Me.Text15.AcceptsReturn = True
        Me.Text15.BackColor = System.Drawing.SystemColors.Window
        Me.Text15.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text15.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text15.Location = New System.Drawing.Point(704, 294)
        Me.Text15.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text15.MaxLength = 160
        Me.Text15.Multiline = True
        Me.Text15.Name = "Text15"
        Me.Text15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text15.Size = New System.Drawing.Size(99, 80)
        Me.Text15.TabIndex = 35
        Me.Text15.Visible = False
        '
        'Text14
        '
        Me.Text14.AcceptsReturn = True
        Me.Text14.BackColor = System.Drawing.SystemColors.Window
        Me.Text14.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text14.Location = New System.Drawing.Point(688, 16)
        Me.Text14.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text14.MaxLength = 0
        Me.Text14.Name = "Text14"
        Me.Text14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text14.Size = New System.Drawing.Size(24, 22)
        Me.Text14.TabIndex = 66
        Me.Text14.Visible = False
        '
        'Text13
        '
        Me.Text13.AcceptsReturn = True
        Me.Text13.BackColor = System.Drawing.SystemColors.Window
        Me.Text13.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text13.Location = New System.Drawing.Point(688, 48)
        Me.Text13.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text13.MaxLength = 0
        Me.Text13.Name = "Text13"
        Me.Text13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text13.Size = New System.Drawing.Size(21, 22)
        Me.Text13.TabIndex = 65
        Me.Text13.Visible = False
        '
        'Text11
        '
        Me.Text11.AcceptsReturn = True
        Me.Text11.BackColor = System.Drawing.SystemColors.Window
        Me.Text11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text11.Location = New System.Drawing.Point(164, 141)
        Me.Text11.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text11.MaxLength = 255
        Me.Text11.Name = "Text11"
        Me.Text11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text11.Size = New System.Drawing.Size(48, 22)
        Me.Text11.TabIndex = 36
        Me.Text11.Visible = False
        '
        'dg
        '
        Me.dg.DataSource = Nothing
        Me.dg.Location = New System.Drawing.Point(3, 52)
        Me.dg.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.dg.Name = "dg"
        Me.dg.OcxState = CType(resources.GetObject("dg.OcxState"), System.Windows.Forms.AxHost.State)
        Me.dg.Size = New System.Drawing.Size(769, 363)
        Me.dg.TabIndex = 33
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.Image4)
        Me.Frame1.Controls.Add(Me.Image5)
        Me.Frame1.Controls.Add(Me.Image6)
        Me.Frame1.Controls.Add(Me.Image7)
        Me.Frame1.Location = New System.Drawing.Point(588, 12)
        Me.Frame1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(181, 52)
        Me.Frame1.TabIndex = 99
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Frame3"
        Me.Frame1.Visible = False
        '
        'Image4
        '
        Me.Image4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image4.Image = CType(resources.GetObject("Image4.Image"), System.Drawing.Image)
        Me.Image4.Location = New System.Drawing.Point(32, 40)
        Me.Image4.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Image4.Name = "Image4"
        Me.Image4.Size = New System.Drawing.Size(18, 18)
        Me.Image4.TabIndex = 0
        Me.Image4.TabStop = False
        '
        'Image5
        '
        Me.Image5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image5.Image = CType(resources.GetObject("Image5.Image"), System.Drawing.Image)
        Me.Image5.Location = New System.Drawing.Point(8, 40)
        Me.Image5.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Image5.Name = "Image5"
        Me.Image5.Size = New System.Drawing.Size(18, 18)
        Me.Image5.TabIndex = 1
        Me.Image5.TabStop = False
        '
        'Image6
        '
        Me.Image6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image6.Image = CType(resources.GetObject("Image6.Image"), System.Drawing.Image)
        Me.Image6.Location = New System.Drawing.Point(8, 20)
        Me.Image6.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Image6.Name = "Image6"
        Me.Image6.Size = New System.Drawing.Size(12, 10)
        Me.Image6.TabIndex = 2
        Me.Image6.TabStop = False
        '
        'Image7
        '
        Me.Image7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image7.Image = CType(resources.GetObject("Image7.Image"), System.Drawing.Image)
        Me.Image7.Location = New System.Drawing.Point(24, 20)
        Me.Image7.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Image7.Name = "Image7"
        Me.Image7.Size = New System.Drawing.Size(12, 10)
        Me.Image7.TabIndex = 3
        Me.Image7.TabStop = False
        '
        'LblInvoicetype
        '
        Me.LblInvoicetype.AutoSize = True
        Me.LblInvoicetype.BackColor = System.Drawing.Color.Transparent
        Me.LblInvoicetype.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblInvoicetype.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblInvoicetype.Location = New System.Drawing.Point(342, 18)
        Me.LblInvoicetype.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblInvoicetype.Name = "LblInvoicetype"
        Me.LblInvoicetype.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblInvoicetype.Size = New System.Drawing.Size(86, 16)
        Me.LblInvoicetype.TabIndex = 162
        Me.LblInvoicetype.Text = "Invoice Type"
        Me.LblInvoicetype.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(3, 19)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(72, 16)
        Me.Label3.TabIndex = 73
        Me.Label3.Text = "SMS Type"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(644, 315)
        Me.Label10.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(80, 17)
        Me.Label10.TabIndex = 69
        Me.Label10.Text = "Message"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label10.Visible = False
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(576, 234)
        Me.Label9.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(80, 17)
        Me.Label9.TabIndex = 68
        Me.Label9.Text = "Mobile No"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label9.Visible = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(354, 231)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(80, 17)
        Me.Label4.TabIndex = 67
        Me.Label4.Text = "COM Port"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label4.Visible = False
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Blue
        Me.Label31.Location = New System.Drawing.Point(2, 420)
        Me.Label31.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label31.Size = New System.Drawing.Size(400, 16)
        Me.Label31.TabIndex = 100
        Me.Label31.Text = "Note: SMS will be applicable/sent to selected items only."
        '
        '_SSTab1_TabPage1
        '
        Me._SSTab1_TabPage1.Controls.Add(Me.Frame5)
        Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 26)
        Me._SSTab1_TabPage1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
        Me._SSTab1_TabPage1.Size = New System.Drawing.Size(773, 476)
        Me._SSTab1_TabPage1.TabIndex = 1
        Me._SSTab1_TabPage1.Text = "SMS Setting"
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.txtMover)
        Me.Frame5.Controls.Add(Me.CmdOk)
        Me.Frame5.Controls.Add(Me.txtmgtPersonNo)
        Me.Frame5.Controls.Add(Me.TxtMgt)
        Me.Frame5.Controls.Add(Me.Check8)
        Me.Frame5.Controls.Add(Me.Check7)
        Me.Frame5.Controls.Add(Me.Check6)
        Me.Frame5.Controls.Add(Me.Check5)
        Me.Frame5.Controls.Add(Me.Command4)
        Me.Frame5.Controls.Add(Me.Text18)
        Me.Frame5.Controls.Add(Me.txtSMSProviderUrl)
        Me.Frame5.Controls.Add(Me.dgSMSMsgSetting)
        Me.Frame5.Controls.Add(Me.dgSMSTag)
        Me.Frame5.Controls.Add(Me.dgSmsMgtPhNoSetting)
        Me.Frame5.Controls.Add(Me.Label53)
        Me.Frame5.Controls.Add(Me.Label51)
        Me.Frame5.Controls.Add(Me.Label50)
        Me.Frame5.Controls.Add(Me.Label47)
        Me.Frame5.Controls.Add(Me.Label27)
        Me.Frame5.Controls.Add(Me.Line2)
        Me.Frame5.Controls.Add(Me.Line1)
        Me.Frame5.Controls.Add(Me.Label26)
        Me.Frame5.Controls.Add(Me.Label25)
        Me.Frame5.Controls.Add(Me.lblSMSSettingCharCount)
        Me.Frame5.Controls.Add(Me.Label24)
        Me.Frame5.Controls.Add(Me.Label23)
        Me.Frame5.Controls.Add(Me.Label5)
        Me.Frame5.Controls.Add(Me.Label22)
        Me.Frame5.Controls.Add(Me.Label21)
        Me.Frame5.Controls.Add(Me.Label19)
        Me.Frame5.Controls.Add(Me.Label18)
        Me.Frame5.Controls.Add(Me.Label16)
        Me.Frame5.Controls.Add(Me.Label28)
        Me.Frame5.Controls.Add(Me.Label6)
        Me.Frame5.Controls.Add(Me.Label30)
        Me.Frame5.Controls.Add(Me.Txtmgtperson)
        Me.Frame5.Controls.Add(Me.Label52)
        Me.Frame5.Location = New System.Drawing.Point(0, -5)
        Me.Frame5.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(770, 482)
        Me.Frame5.TabIndex = 0
        Me.Frame5.TabStop = False
        '
        'txtMover
        '
        Me.txtMover.AcceptsReturn = True
        Me.txtMover.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtMover.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtMover.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMover.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMover.Location = New System.Drawing.Point(125, 200)
        Me.txtMover.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.txtMover.MaxLength = 0
        Me.txtMover.Name = "txtMover"
        Me.txtMover.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMover.Size = New System.Drawing.Size(229, 15)
        Me.txtMover.TabIndex = 90
        Me.txtMover.Text = "txtMover"
        Me.txtMover.Visible = False
        '
        'txtmgtPersonNo
        '
        Me.txtmgtPersonNo.AcceptsReturn = True
        Me.txtmgtPersonNo.BackColor = System.Drawing.SystemColors.Window
        Me.txtmgtPersonNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtmgtPersonNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtmgtPersonNo.Location = New System.Drawing.Point(710, 411)
        Me.txtmgtPersonNo.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.txtmgtPersonNo.MaxLength = 4
        Me.txtmgtPersonNo.Name = "txtmgtPersonNo"
        Me.txtmgtPersonNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtmgtPersonNo.Size = New System.Drawing.Size(24, 22)
        Me.txtmgtPersonNo.TabIndex = 146
        Me.txtmgtPersonNo.Visible = False
        '
        'dgSmsMgtPhNoSetting
        '
        Me.dgSmsMgtPhNoSetting.DataSource = Nothing
        Me.dgSmsMgtPhNoSetting.Location = New System.Drawing.Point(564, 405)
        Me.dgSmsMgtPhNoSetting.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.dgSmsMgtPhNoSetting.Name = "dgSmsMgtPhNoSetting"
        Me.dgSmsMgtPhNoSetting.OcxState = CType(resources.GetObject("dgSmsMgtPhNoSetting.OcxState"), System.Windows.Forms.AxHost.State)
        Me.dgSmsMgtPhNoSetting.Size = New System.Drawing.Size(204, 42)
        Me.dgSmsMgtPhNoSetting.TabIndex = 149
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.BackColor = System.Drawing.Color.Transparent
        Me.Label53.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label53.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label53.Location = New System.Drawing.Point(582, 366)
        Me.Label53.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label53.Name = "Label53"
        Me.Label53.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label53.Size = New System.Drawing.Size(161, 16)
        Me.Label53.TabIndex = 151
        Me.Label53.Text = "Mgt Name To Send SMS"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.BackColor = System.Drawing.Color.Transparent
        Me.Label51.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label51.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label51.Location = New System.Drawing.Point(386, 174)
        Me.Label51.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label51.Name = "Label51"
        Me.Label51.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label51.Size = New System.Drawing.Size(205, 16)
        Me.Label51.TabIndex = 145
        Me.Label51.Text = "Phone/Mob No(For Mgt Person)"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label50.Font = New System.Drawing.Font("Wingdings 3", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label50.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label50.Location = New System.Drawing.Point(368, 171)
        Me.Label50.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label50.Name = "Label50"
        Me.Label50.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label50.Size = New System.Drawing.Size(27, 23)
        Me.Label50.TabIndex = 144
        Me.Label50.Text = "u"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.BackColor = System.Drawing.SystemColors.Control
        Me.Label47.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label47.Location = New System.Drawing.Point(378, 198)
        Me.Label47.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label47.Name = "Label47"
        Me.Label47.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label47.Size = New System.Drawing.Size(60, 16)
        Me.Label47.TabIndex = 132
        Me.Label47.Text = "SMS To:"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label27.Location = New System.Drawing.Point(302, 12)
        Me.Label27.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(467, 16)
        Me.Label27.TabIndex = 94
        Me.Label27.Text = "If you do not have SMS Url provider, please contact to software provider."
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Line2
        '
        Me.Line2.BackColor = System.Drawing.SystemColors.Highlight
        Me.Line2.Location = New System.Drawing.Point(426, 462)
        Me.Line2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Line2.Name = "Line2"
        Me.Line2.Size = New System.Drawing.Size(128, 1)
        Me.Line2.TabIndex = 152
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.SystemColors.Highlight
        Me.Line1.Location = New System.Drawing.Point(554, 369)
        Me.Line1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(1, 93)
        Me.Line1.TabIndex = 153
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.Font = New System.Drawing.Font("Wingdings 3", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label26.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label26.Location = New System.Drawing.Point(426, 363)
        Me.Label26.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(27, 23)
        Me.Label26.TabIndex = 93
        Me.Label26.Text = "t"
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label25.Location = New System.Drawing.Point(428, 366)
        Me.Label25.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(130, 97)
        Me.Label25.TabIndex = 92
        Me.Label25.Text = "       Press left button of mouse and keep hold and drag-drop over the SMS Message " & _
    "Setting Grid Message Editor."
        '
        'lblSMSSettingCharCount
        '
        Me.lblSMSSettingCharCount.AutoSize = True
        Me.lblSMSSettingCharCount.BackColor = System.Drawing.SystemColors.Control
        Me.lblSMSSettingCharCount.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSMSSettingCharCount.ForeColor = System.Drawing.Color.Blue
        Me.lblSMSSettingCharCount.Location = New System.Drawing.Point(702, 204)
        Me.lblSMSSettingCharCount.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblSMSSettingCharCount.Name = "lblSMSSettingCharCount"
        Me.lblSMSSettingCharCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSMSSettingCharCount.Size = New System.Drawing.Size(0, 16)
        Me.lblSMSSettingCharCount.TabIndex = 91
        Me.lblSMSSettingCharCount.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Font = New System.Drawing.Font("Wingdings 3", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label24.Location = New System.Drawing.Point(12, 198)
        Me.Label24.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(27, 23)
        Me.Label24.TabIndex = 88
        Me.Label24.Text = "u"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Wingdings 3", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label23.Location = New System.Drawing.Point(12, 171)
        Me.Label23.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(27, 23)
        Me.Label23.TabIndex = 87
        Me.Label23.Text = "u"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Wingdings 3", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label5.Location = New System.Drawing.Point(12, 9)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(27, 23)
        Me.Label5.TabIndex = 86
        Me.Label5.Text = "u"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label22.Location = New System.Drawing.Point(12, 114)
        Me.Label22.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(40, 16)
        Me.Label22.TabIndex = 85
        Me.Label22.Text = "Note:"
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label21.Location = New System.Drawing.Point(12, 116)
        Me.Label21.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(750, 52)
        Me.Label21.TabIndex = 84
        Me.Label21.Text = resources.GetString("Label21.Text")
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label19.Location = New System.Drawing.Point(12, 81)
        Me.Label19.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(158, 15)
        Me.Label19.TabIndex = 83
        Me.Label19.Text = "SMS Provider Url Example:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(12, 96)
        Me.Label18.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(714, 16)
        Me.Label18.TabIndex = 82
        Me.Label18.Text = "http://www.abcd.com/sendsms.aspx?userid=xxxx&&pwd=xxxx&&senderid=xxxx&&mobileno=" & _
    "PMSMOB&&message=PMSMES"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label16.Location = New System.Drawing.Point(35, 201)
        Me.Label16.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(176, 16)
        Me.Label16.TabIndex = 80
        Me.Label16.Text = "SMS Message Text Setting"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label28.Location = New System.Drawing.Point(35, 12)
        Me.Label28.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(117, 16)
        Me.Label28.TabIndex = 78
        Me.Label28.Text = "SMS Provider Url"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label6.Location = New System.Drawing.Point(36, 174)
        Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(101, 16)
        Me.Label6.TabIndex = 77
        Me.Label6.Text = "Phone/Mob No"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label30.Font = New System.Drawing.Font("Webdings", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Red
        Me.Label30.Location = New System.Drawing.Point(275, 6)
        Me.Label30.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label30.Name = "Label30"
        Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label30.Size = New System.Drawing.Size(31, 24)
        Me.Label30.TabIndex = 95
        Me.Label30.Text = "i"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.BackColor = System.Drawing.Color.Transparent
        Me.Label52.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label52.Font = New System.Drawing.Font("Wingdings 3", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label52.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label52.Location = New System.Drawing.Point(560, 363)
        Me.Label52.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label52.Name = "Label52"
        Me.Label52.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label52.Size = New System.Drawing.Size(27, 23)
        Me.Label52.TabIndex = 150
        Me.Label52.Text = "u"
        '
        '_SSTab1_TabPage2
        '
        Me._SSTab1_TabPage2.Controls.Add(Me.Picture3)
        Me._SSTab1_TabPage2.Location = New System.Drawing.Point(4, 26)
        Me._SSTab1_TabPage2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._SSTab1_TabPage2.Name = "_SSTab1_TabPage2"
        Me._SSTab1_TabPage2.Size = New System.Drawing.Size(773, 476)
        Me._SSTab1_TabPage2.TabIndex = 2
        Me._SSTab1_TabPage2.Text = "Mail"
        '
        'Picture3
        '
        Me.Picture3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Picture3.Controls.Add(Me.Frame7)
        Me.Picture3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture3.Location = New System.Drawing.Point(-6, -9)
        Me.Picture3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Picture3.Name = "Picture3"
        Me.Picture3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture3.Size = New System.Drawing.Size(781, 489)
        Me.Picture3.TabIndex = 45
        '
        'Frame7
        '
        Me.Frame7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame7.Controls.Add(Me.Command7)
        Me.Frame7.Controls.Add(Me.Text1)
        Me.Frame7.Controls.Add(Me.Check1)
        Me.Frame7.Controls.Add(Me.Command8)
        Me.Frame7.Controls.Add(Me.Text12)
        Me.Frame7.Controls.Add(Me.Text4)
        Me.Frame7.Controls.Add(Me.Text3)
        Me.Frame7.Controls.Add(Me.Text19)
        Me.Frame7.Controls.Add(Me.Text5)
        Me.Frame7.Controls.Add(Me.Text10)
        Me.Frame7.Controls.Add(Me.Text9)
        Me.Frame7.Controls.Add(Me.Text6)
        Me.Frame7.Controls.Add(Me.Text20)
        Me.Frame7.Controls.Add(Me.Label2)
        Me.Frame7.Controls.Add(Me.Label17)
        Me.Frame7.Controls.Add(Me.Label15)
        Me.Frame7.Controls.Add(Me.Label13)
        Me.Frame7.Controls.Add(Me.Label1)
        Me.Frame7.Controls.Add(Me.Label11)
        Me.Frame7.Controls.Add(Me.Label12)
        Me.Frame7.Controls.Add(Me.Label20)
        Me.Frame7.Location = New System.Drawing.Point(6, 6)
        Me.Frame7.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame7.Size = New System.Drawing.Size(773, 478)
        Me.Frame7.TabIndex = 46
        Me.Frame7.TabStop = False
        '
        'Text19
        '
        Me.Text19.AcceptsReturn = True
        Me.Text19.BackColor = System.Drawing.SystemColors.Window
        Me.Text19.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text19.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text19.Location = New System.Drawing.Point(688, 48)
        Me.Text19.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text19.MaxLength = 0
        Me.Text19.Name = "Text19"
        Me.Text19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text19.Size = New System.Drawing.Size(21, 22)
        Me.Text19.TabIndex = 48
        Me.Text19.Visible = False
        '
        'Text5
        '
        Me.Text5.AcceptsReturn = True
        Me.Text5.BackColor = System.Drawing.SystemColors.Window
        Me.Text5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text5.Location = New System.Drawing.Point(688, 16)
        Me.Text5.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Text5.MaxLength = 0
        Me.Text5.Name = "Text5"
        Me.Text5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text5.Size = New System.Drawing.Size(24, 22)
        Me.Text5.TabIndex = 47
        Me.Text5.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 318)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(73, 20)
        Me.Label2.TabIndex = 71
        Me.Label2.Text = "Port"
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(8, 287)
        Me.Label17.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(73, 19)
        Me.Label17.TabIndex = 63
        Me.Label17.Text = "SMTP"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(8, 255)
        Me.Label15.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(73, 19)
        Me.Label15.TabIndex = 62
        Me.Label15.Text = "Password"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(8, 222)
        Me.Label13.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(73, 20)
        Me.Label13.TabIndex = 61
        Me.Label13.Text = "Sender Id"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(73, 18)
        Me.Label1.TabIndex = 52
        Me.Label1.Text = "Email Id"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(8, 113)
        Me.Label11.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(73, 18)
        Me.Label11.TabIndex = 51
        Me.Label11.Text = "Message"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(8, 47)
        Me.Label12.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(73, 18)
        Me.Label12.TabIndex = 50
        Me.Label12.Text = "Subject"
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(8, 80)
        Me.Label20.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(74, 18)
        Me.Label20.TabIndex = 49
        Me.Label20.Text = "Attachment"
        '
        '_SSTab1_TabPage3
        '
        Me._SSTab1_TabPage3.Controls.Add(Me.Picture5)
        Me._SSTab1_TabPage3.Location = New System.Drawing.Point(4, 26)
        Me._SSTab1_TabPage3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._SSTab1_TabPage3.Name = "_SSTab1_TabPage3"
        Me._SSTab1_TabPage3.Size = New System.Drawing.Size(773, 476)
        Me._SSTab1_TabPage3.TabIndex = 3
        Me._SSTab1_TabPage3.Text = "Mail Setting"
        '
        'Picture5
        '
        Me.Picture5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Picture5.Controls.Add(Me.Check4)
        Me.Picture5.Controls.Add(Me.Frame8)
        Me.Picture5.Controls.Add(Me.Frame10)
        Me.Picture5.Controls.Add(Me.Command6)
        Me.Picture5.Controls.Add(Me.Label42)
        Me.Picture5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture5.Location = New System.Drawing.Point(-3, -1)
        Me.Picture5.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Picture5.Name = "Picture5"
        Me.Picture5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture5.Size = New System.Drawing.Size(781, 481)
        Me.Picture5.TabIndex = 54
        '
        'Frame8
        '
        Me.Frame8.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame8.Controls.Add(Me.defaultfooterRichTextBox)
        Me.Frame8.Controls.Add(Me.defaultmailRichTextBox)
        Me.Frame8.Controls.Add(Me.defaultsubjectRichTextBox)
        Me.Frame8.Controls.Add(Me.Label45)
        Me.Frame8.Controls.Add(Me.Label44)
        Me.Frame8.Controls.Add(Me.Label43)
        Me.Frame8.Location = New System.Drawing.Point(4, 219)
        Me.Frame8.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame8.Size = New System.Drawing.Size(770, 166)
        Me.Frame8.TabIndex = 1
        Me.Frame8.TabStop = False
        Me.Frame8.Text = "Default Mail Text Setting"
        '
        'Label45
        '
        Me.Label45.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label45.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label45.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label45.Location = New System.Drawing.Point(5, 120)
        Me.Label45.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label45.Name = "Label45"
        Me.Label45.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label45.Size = New System.Drawing.Size(133, 20)
        Me.Label45.TabIndex = 130
        Me.Label45.Text = "Footer"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label44
        '
        Me.Label44.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label44.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label44.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label44.Location = New System.Drawing.Point(5, 52)
        Me.Label44.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label44.Name = "Label44"
        Me.Label44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label44.Size = New System.Drawing.Size(133, 19)
        Me.Label44.TabIndex = 129
        Me.Label44.Text = "Mail"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label43
        '
        Me.Label43.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label43.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label43.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label43.Location = New System.Drawing.Point(5, 20)
        Me.Label43.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label43.Name = "Label43"
        Me.Label43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label43.Size = New System.Drawing.Size(133, 21)
        Me.Label43.TabIndex = 128
        Me.Label43.Text = "Subject"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Frame10
        '
        Me.Frame10.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame10.Controls.Add(Me.Check2)
        Me.Frame10.Controls.Add(Me.Text2)
        Me.Frame10.Controls.Add(Me.Text27)
        Me.Frame10.Controls.Add(Me.Text28)
        Me.Frame10.Controls.Add(Me.Text26)
        Me.Frame10.Controls.Add(Me.Text25)
        Me.Frame10.Controls.Add(Me.Frame11)
        Me.Frame10.Controls.Add(Me.Label14)
        Me.Frame10.Controls.Add(Me.Label36)
        Me.Frame10.Controls.Add(Me.Label40)
        Me.Frame10.Controls.Add(Me.Label39)
        Me.Frame10.Controls.Add(Me.Label29)
        Me.Frame10.Location = New System.Drawing.Point(2, 0)
        Me.Frame10.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame10.Name = "Frame10"
        Me.Frame10.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame10.Size = New System.Drawing.Size(773, 217)
        Me.Frame10.TabIndex = 0
        Me.Frame10.TabStop = False
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(8, 139)
        Me.Label14.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(133, 19)
        Me.Label14.TabIndex = 72
        Me.Label14.Text = "SMTP PORT No."
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label36.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label36.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label36.Location = New System.Drawing.Point(8, 47)
        Me.Label36.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label36.Name = "Label36"
        Me.Label36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label36.Size = New System.Drawing.Size(133, 21)
        Me.Label36.TabIndex = 60
        Me.Label36.Text = "Password"
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label40.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label40.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label40.Location = New System.Drawing.Point(8, 78)
        Me.Label40.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label40.Name = "Label40"
        Me.Label40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label40.Size = New System.Drawing.Size(133, 20)
        Me.Label40.TabIndex = 59
        Me.Label40.Text = "SMPT Server"
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label39.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label39.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label39.Location = New System.Drawing.Point(8, 16)
        Me.Label39.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label39.Name = "Label39"
        Me.Label39.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label39.Size = New System.Drawing.Size(133, 20)
        Me.Label39.TabIndex = 58
        Me.Label39.Text = "Email - Id"
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.Location = New System.Drawing.Point(8, 109)
        Me.Label29.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label29.Size = New System.Drawing.Size(133, 19)
        Me.Label29.TabIndex = 57
        Me.Label29.Text = "POP Server"
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(20, 245)
        Me.Label42.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Label42.Name = "Label42"
        Me.Label42.OcxState = CType(resources.GetObject("Label42.OcxState"), System.Windows.Forms.AxHost.State)
        Me.Label42.Size = New System.Drawing.Size(81, 46)
        Me.Label42.TabIndex = 126
        '
        '_SSTab1_TabPage4
        '
        Me._SSTab1_TabPage4.Controls.Add(Me.Frame2)
        Me._SSTab1_TabPage4.Location = New System.Drawing.Point(4, 26)
        Me._SSTab1_TabPage4.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me._SSTab1_TabPage4.Name = "_SSTab1_TabPage4"
        Me._SSTab1_TabPage4.Size = New System.Drawing.Size(773, 476)
        Me._SSTab1_TabPage4.TabIndex = 4
        Me._SSTab1_TabPage4.Text = "Invoice Mail Setting "
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.recordNameCombo)
        Me.Frame2.Controls.Add(Me.footerRichTextBox)
        Me.Frame2.Controls.Add(Me.matterRichTextBox)
        Me.Frame2.Controls.Add(Me.subjectRichTextBox)
        Me.Frame2.Controls.Add(Me.mailAccept)
        Me.Frame2.Controls.Add(Me.footerCheck)
        Me.Frame2.Controls.Add(Me.activeCheck)
        Me.Frame2.Controls.Add(Me.attachmentCheck)
        Me.Frame2.Controls.Add(Me.footerRichTextBox1)
        Me.Frame2.Controls.Add(Me.matterRichTextBox1)
        Me.Frame2.Controls.Add(Me.subjectRichTextBox1)
        Me.Frame2.Controls.Add(Me.mailoptionComboBox)
        Me.Frame2.Controls.Add(Me.invoicetypeComboBox)
        Me.Frame2.Controls.Add(Me.MSHFlexGrid1)
        Me.Frame2.Controls.Add(Me.Label46)
        Me.Frame2.Controls.Add(Me.Line4)
        Me.Frame2.Controls.Add(Me.Line3)
        Me.Frame2.Controls.Add(Me.Label41)
        Me.Frame2.Controls.Add(Me.Label38)
        Me.Frame2.Controls.Add(Me.Label37)
        Me.Frame2.Controls.Add(Me.Label35)
        Me.Frame2.Controls.Add(Me.Label34)
        Me.Frame2.Controls.Add(Me.Label33)
        Me.Frame2.Controls.Add(Me.Label32)
        Me.Frame2.Location = New System.Drawing.Point(-2, -2)
        Me.Frame2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(776, 484)
        Me.Frame2.TabIndex = 101
        Me.Frame2.TabStop = False
        '
        'footerRichTextBox1
        '
        Me.footerRichTextBox1.Location = New System.Drawing.Point(750, 327)
        Me.footerRichTextBox1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.footerRichTextBox1.Name = "footerRichTextBox1"
        Me.footerRichTextBox1.Size = New System.Drawing.Size(21, 25)
        Me.footerRichTextBox1.TabIndex = 110
        Me.footerRichTextBox1.Text = ""
        Me.footerRichTextBox1.Visible = False
        '
        'matterRichTextBox1
        '
        Me.matterRichTextBox1.Location = New System.Drawing.Point(728, 330)
        Me.matterRichTextBox1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.matterRichTextBox1.Name = "matterRichTextBox1"
        Me.matterRichTextBox1.Size = New System.Drawing.Size(18, 28)
        Me.matterRichTextBox1.TabIndex = 109
        Me.matterRichTextBox1.Text = ""
        Me.matterRichTextBox1.Visible = False
        '
        'subjectRichTextBox1
        '
        Me.subjectRichTextBox1.Location = New System.Drawing.Point(672, 330)
        Me.subjectRichTextBox1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.subjectRichTextBox1.Name = "subjectRichTextBox1"
        Me.subjectRichTextBox1.Size = New System.Drawing.Size(15, 22)
        Me.subjectRichTextBox1.TabIndex = 108
        Me.subjectRichTextBox1.Text = ""
        Me.subjectRichTextBox1.Visible = False
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        Me.Label46.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label46.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label46.Location = New System.Drawing.Point(430, 46)
        Me.Label46.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label46.Name = "Label46"
        Me.Label46.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label46.Size = New System.Drawing.Size(122, 17)
        Me.Label46.TabIndex = 131
        Me.Label46.Text = "Print Record Name"
        '
        'Line4
        '
        Me.Line4.BackColor = System.Drawing.SystemColors.Highlight
        Me.Line4.Location = New System.Drawing.Point(528, 448)
        Me.Line4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Line4.Name = "Line4"
        Me.Line4.Size = New System.Drawing.Size(128, 1)
        Me.Line4.TabIndex = 132
        '
        'Line3
        '
        Me.Line3.BackColor = System.Drawing.SystemColors.Highlight
        Me.Line3.Location = New System.Drawing.Point(656, 363)
        Me.Line3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Line3.Name = "Line3"
        Me.Line3.Size = New System.Drawing.Size(1, 85)
        Me.Line3.TabIndex = 133
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label41.Font = New System.Drawing.Font("Wingdings 3", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label41.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label41.Location = New System.Drawing.Point(524, 357)
        Me.Label41.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label41.Name = "Label41"
        Me.Label41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label41.Size = New System.Drawing.Size(27, 23)
        Me.Label41.TabIndex = 122
        Me.Label41.Text = "t"
        '
        'Label38
        '
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label38.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label38.Location = New System.Drawing.Point(527, 360)
        Me.Label38.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label38.Name = "Label38"
        Me.Label38.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label38.Size = New System.Drawing.Size(130, 97)
        Me.Label38.TabIndex = 121
        Me.Label38.Text = "       Press left button of mouse and keep hold and drag-drop over the subject, Mai" & _
    "l or footer Editor."
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label37.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label37.Location = New System.Drawing.Point(8, 249)
        Me.Label37.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label37.Name = "Label37"
        Me.Label37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label37.Size = New System.Drawing.Size(113, 17)
        Me.Label37.TabIndex = 119
        Me.Label37.Text = "Footer"
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label35.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label35.Location = New System.Drawing.Point(8, 127)
        Me.Label35.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label35.Size = New System.Drawing.Size(113, 17)
        Me.Label35.TabIndex = 118
        Me.Label35.Text = "Mail"
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label34.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label34.Location = New System.Drawing.Point(8, 75)
        Me.Label34.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label34.Name = "Label34"
        Me.Label34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label34.Size = New System.Drawing.Size(121, 17)
        Me.Label34.TabIndex = 117
        Me.Label34.Text = "Subject"
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label33.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label33.Location = New System.Drawing.Point(8, 48)
        Me.Label33.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label33.Size = New System.Drawing.Size(128, 17)
        Me.Label33.TabIndex = 116
        Me.Label33.Text = "Mail Sending Option"
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label32.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label32.Location = New System.Drawing.Point(8, 15)
        Me.Label32.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label32.Size = New System.Drawing.Size(113, 17)
        Me.Label32.TabIndex = 115
        Me.Label32.Text = "Invoice Type"
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame6.Controls.Add(Me.Command2)
        Me.Frame6.Controls.Add(Me.Command1)
        Me.Frame6.Controls.Add(Me.Command3)
        Me.Frame6.Controls.Add(Me.Command5)
        Me.Frame6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame6.Location = New System.Drawing.Point(5, 578)
        Me.Frame6.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(782, 33)
        Me.Frame6.TabIndex = 43
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.Color.Lime
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(72, 4)
        Me.Command2.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(118, 25)
        Me.Command2.TabIndex = 41
        Me.Command2.Text = "&Print Preview"
        Me.Command2.UseVisualStyleBackColor = False
        Me.Command2.Visible = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.Color.Lime
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(282, 6)
        Me.Command1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(60, 25)
        Me.Command1.TabIndex = 42
        Me.Command1.Text = "&Delete"
        Me.Command1.UseVisualStyleBackColor = False
        Me.Command1.Visible = False
        '
        'Command3
        '
        Me.Command3.BackColor = System.Drawing.Color.Lime
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Location = New System.Drawing.Point(2, 4)
        Me.Command3.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(65, 25)
        Me.Command3.TabIndex = 40
        Me.Command3.Text = "&Accept"
        Me.Command3.UseVisualStyleBackColor = False
        Me.Command3.Visible = False
        '
        'MSComm1
        '
        Me.MSComm1.BackColor = System.Drawing.SystemColors.Control
        Me.MSComm1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.MSComm1.Cursor = System.Windows.Forms.Cursors.Default
        Me.MSComm1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MSComm1.Location = New System.Drawing.Point(684, 599)
        Me.MSComm1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.MSComm1.Name = "MSComm1"
        Me.MSComm1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MSComm1.Size = New System.Drawing.Size(80, 32)
        Me.MSComm1.TabIndex = 96
        Me.MSComm1.TabStop = False
        Me.MSComm1.Visible = False
        '
        'RichTextBox13
        '
        Me.RichTextBox13.Location = New System.Drawing.Point(434, 245)
        Me.RichTextBox13.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.RichTextBox13.Name = "RichTextBox13"
        Me.RichTextBox13.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.RichTextBox13.Size = New System.Drawing.Size(86, 26)
        Me.RichTextBox13.TabIndex = 124
        Me.RichTextBox13.TabStop = False
        Me.RichTextBox13.Text = ""
        '
        'copyRichTextBox
        '
        Me.copyRichTextBox.Location = New System.Drawing.Point(640, 250)
        Me.copyRichTextBox.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.copyRichTextBox.Name = "copyRichTextBox"
        Me.copyRichTextBox.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.copyRichTextBox.Size = New System.Drawing.Size(86, 26)
        Me.copyRichTextBox.TabIndex = 125
        Me.copyRichTextBox.TabStop = False
        Me.copyRichTextBox.Text = ""
        '
        'RichTextBox12
        '
        Me.RichTextBox12.Location = New System.Drawing.Point(224, 245)
        Me.RichTextBox12.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.RichTextBox12.Name = "RichTextBox12"
        Me.RichTextBox12.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.RichTextBox12.Size = New System.Drawing.Size(86, 26)
        Me.RichTextBox12.TabIndex = 123
        Me.RichTextBox12.TabStop = False
        Me.RichTextBox12.Text = ""
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(-2, -3)
        Me.Image1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(788, 73)
        Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Image1.TabIndex = 126
        Me.Image1.TabStop = False
        '
        'DorlelioFrmMailSms
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(780, 609)
        Me.ControlBox = False
        Me.Controls.Add(Me.Frame12)
        Me.Controls.Add(Me.Frame9)
        Me.Controls.Add(Me.Frame6)
        Me.Controls.Add(Me.MSComm1)
        Me.Controls.Add(Me.RichTextBox13)
        Me.Controls.Add(Me.copyRichTextBox)
        Me.Controls.Add(Me.RichTextBox12)
        Me.Controls.Add(Me.Image1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 29)
        Me.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DorlelioFrmMailSms"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mail / SMS"
        CType(Me.Image3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Image2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgSMSMsgSetting, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgSMSTag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame11.ResumeLayout(False)
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame12.ResumeLayout(False)
        Me.Frame9.ResumeLayout(False)
        Me.SSTab1.ResumeLayout(False)
        Me._SSTab1_TabPage0.ResumeLayout(False)
        Me.Picture1.ResumeLayout(False)
        Me.Picture1.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.Frame13.ResumeLayout(False)
        Me.Frame13.PerformLayout()
        Me.Frame14.ResumeLayout(False)
        Me.Frame14.PerformLayout()
        CType(Me.txtPMessage1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame4.ResumeLayout(False)
        CType(Me.dg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        CType(Me.Image4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Image5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Image6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Image7, System.ComponentModel.ISupportInitialize).EndInit()
        Me._SSTab1_TabPage1.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Frame5.PerformLayout()
        CType(Me.dgSmsMgtPhNoSetting, System.ComponentModel.ISupportInitialize).EndInit()
        Me._SSTab1_TabPage2.ResumeLayout(False)
        Me.Picture3.ResumeLayout(False)
        Me.Frame7.ResumeLayout(False)
        Me.Frame7.PerformLayout()
        Me._SSTab1_TabPage3.ResumeLayout(False)
        Me.Picture5.ResumeLayout(False)
        Me.Frame8.ResumeLayout(False)
        Me.Frame10.ResumeLayout(False)
        Me.Frame10.PerformLayout()
        CType(Me.Label42, System.ComponentModel.ISupportInitialize).EndInit()
        Me._SSTab1_TabPage4.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame6.ResumeLayout(False)
        CType(Me.MSComm1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
    Friend WithEvents dgSMSTag As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Friend WithEvents dgSmsMgtPhNoSetting As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
End Class
