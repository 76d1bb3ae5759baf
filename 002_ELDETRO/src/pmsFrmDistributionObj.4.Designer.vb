Partial Class pmsFrmDistributionObj
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Label1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(pmsFrmDistributionObj))
        Me._Label1_0 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Command5 = New System.Windows.Forms.Button()
        Me.txtOrderDate = New System.Windows.Forms.MaskedTextBox()
        Me.txtChallanDate = New System.Windows.Forms.MaskedTextBox()
        Me.txtRMTime = New System.Windows.Forms.MaskedTextBox()
        Me.txtRMDate = New System.Windows.Forms.MaskedTextBox()
        Me.Text30 = New System.Windows.Forms.MaskedTextBox()
        Me.cbHide = New System.Windows.Forms.CheckBox()
        Me.btnDocumtTransPort = New System.Windows.Forms.Button()
        Me.txtGrd = New System.Windows.Forms.TextBox()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.txtGridno = New System.Windows.Forms.TextBox()
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblContactPer = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblHeadQtr = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me._txtLabel_21 = New System.Windows.Forms.TextBox()
        Me.txtDeliveryGSTIN = New System.Windows.Forms.TextBox()
        Me.txtDeliveryParty = New System.Windows.Forms.TextBox()
        Me._txtLabel_20 = New System.Windows.Forms.TextBox()
        Me.txtDeliveryPartyCode = New System.Windows.Forms.TextBox()
        Me.Frame6 = New System.Windows.Forms.GroupBox()
        Me.txtStatePincode = New System.Windows.Forms.TextBox()
        Me.lblStateCode = New System.Windows.Forms.Label()
        Me._txtLabel_18 = New System.Windows.Forms.TextBox()
        Me.txtDeliveryStateCode = New System.Windows.Forms.TextBox()
        Me.txtDeliveryState = New System.Windows.Forms.TextBox()
        Me.txtDeliveryAddress = New System.Windows.Forms.TextBox()
        Me.txtPlaceOfDeliveryDiff = New System.Windows.Forms.TextBox()
        Me._txtLabel_27 = New System.Windows.Forms.TextBox()
        Me._txtLabel_28 = New System.Windows.Forms.TextBox()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me._txtLabel_19 = New System.Windows.Forms.TextBox()
        Me.txtSupplyState = New System.Windows.Forms.TextBox()
        Me.txtPlaceOfSupply = New System.Windows.Forms.TextBox()
        Me._txtLabel_16 = New System.Windows.Forms.TextBox()
        Me.txtSupplyStateCode = New System.Windows.Forms.TextBox()
        Me.txtAddressOfSupply = New System.Windows.Forms.TextBox()
        Me._txtLabel_22 = New System.Windows.Forms.TextBox()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.lblInterState = New System.Windows.Forms.Label()
        Me.lblReg = New System.Windows.Forms.Label()
        Me.btnAccept = New System.Windows.Forms.Button()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.txtDistance = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.txtTransMode = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.txtVehicleNO = New System.Windows.Forms.TextBox()
        Me.lblDsrting2 = New System.Windows.Forms.TextBox()
        Me.txtDstring2 = New System.Windows.Forms.TextBox()
        Me.lblDsrting1 = New System.Windows.Forms.TextBox()
        Me.txtDstring1 = New System.Windows.Forms.TextBox()
        Me._txtLabel_15 = New System.Windows.Forms.TextBox()
        Me._txtLabel_14 = New System.Windows.Forms.TextBox()
        Me._txtLabel_13 = New System.Windows.Forms.TextBox()
        Me._txtLabel_12 = New System.Windows.Forms.TextBox()
        Me._txtLabel_11 = New System.Windows.Forms.TextBox()
        Me._txtLabel_0 = New System.Windows.Forms.TextBox()
        Me._txtLabel_10 = New System.Windows.Forms.TextBox()
        Me._txtLabel_9 = New System.Windows.Forms.TextBox()
        Me._txtLabel_7 = New System.Windows.Forms.TextBox()
        Me._txtLabel_8 = New System.Windows.Forms.TextBox()
        Me._txtLabel_6 = New System.Windows.Forms.TextBox()
        Me._txtLabel_5 = New System.Windows.Forms.TextBox()
        Me._txtLabel_4 = New System.Windows.Forms.TextBox()
        Me._txtLabel_3 = New System.Windows.Forms.TextBox()
        Me._txtLabel_2 = New System.Windows.Forms.TextBox()
        Me._txtLabel_1 = New System.Windows.Forms.TextBox()
        Me.Text25 = New System.Windows.Forms.TextBox()
        Me.Text29 = New System.Windows.Forms.TextBox()
        Me.Text26 = New System.Windows.Forms.TextBox()
        Me.txtBank = New System.Windows.Forms.TextBox()
        Me.txtRDPermit = New System.Windows.Forms.TextBox()
        Me.txtChallanNo = New System.Windows.Forms.TextBox()
        Me.txtOrderNo = New System.Windows.Forms.TextBox()
        Me.txtPrivateMark = New System.Windows.Forms.TextBox()
        Me.txtLoose = New System.Windows.Forms.TextBox()
        Me.txtCaseIntact = New System.Windows.Forms.TextBox()
        Me.txtOrderBy = New System.Windows.Forms.TextBox()
        Me.lblFocusObjIndex = New System.Windows.Forms.Label()
        Me.lblCallerForm = New System.Windows.Forms.Label()
        Me.txtLabel = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.chkModify = New System.Windows.Forms.CheckBox()
        Me.lblFlag = New System.Windows.Forms.Label()
        Label1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        CType(Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3.SuspendLayout()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame2.SuspendLayout()
        CType(Me.txtLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_Label1_0
        '
        Me._Label1_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Label1.SetIndex(Me._Label1_0, CType(0, Short))
        Me._Label1_0.Location = New System.Drawing.Point(33, 0)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(178, 18)
        Me._Label1_0.TabIndex = 49
        Me._Label1_0.Text = "Document Information"
        '
        'Command5
        '
        Me.Command5.BackColor = System.Drawing.Color.Lime
        Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command5.Font = New System.Drawing.Font("Wingdings", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command5.Location = New System.Drawing.Point(639, 162)
        Me.Command5.Name = "Command5"
        Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command5.Size = New System.Drawing.Size(34, 22)
        Me.Command5.TabIndex = 45
        Me.Command5.TabStop = False
        Me.Command5.Text = "!"
        Me.ToolTip1.SetToolTip(Me.Command5, "To Edit Lable Caption.")
        Me.Command5.UseVisualStyleBackColor = False
        '
        'txtOrderDate
        '
        Me.txtOrderDate.AllowPromptAsInput = False
        Me.txtOrderDate.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOrderDate.Location = New System.Drawing.Point(333, 91)
        Me.txtOrderDate.Name = "txtOrderDate"
        Me.txtOrderDate.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtOrderDate.Size = New System.Drawing.Size(90, 21)
        Me.txtOrderDate.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.txtOrderDate, "Enter Order Date[DD/MM/YYYY Format]")
        '
        'txtChallanDate
        '
        Me.txtChallanDate.AllowPromptAsInput = False
        Me.txtChallanDate.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtChallanDate.Location = New System.Drawing.Point(333, 69)
        Me.txtChallanDate.Name = "txtChallanDate"
        Me.txtChallanDate.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtChallanDate.Size = New System.Drawing.Size(90, 21)
        Me.txtChallanDate.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.txtChallanDate, "Enter Challan Date[DD/MM/YYYY Format]")
        '
        'txtRMTime
        '
        Me.txtRMTime.AllowPromptAsInput = False
        Me.txtRMTime.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRMTime.Location = New System.Drawing.Point(333, 17)
        Me.txtRMTime.Name = "txtRMTime"
        Me.txtRMTime.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtRMTime.Size = New System.Drawing.Size(90, 21)
        Me.txtRMTime.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtRMTime, "Enter LR/TR/RR Date")
        '
        'txtRMDate
        '
        Me.txtRMDate.AllowPromptAsInput = False
        Me.txtRMDate.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRMDate.Location = New System.Drawing.Point(120, 17)
        Me.txtRMDate.Name = "txtRMDate"
        Me.txtRMDate.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtRMDate.Size = New System.Drawing.Size(94, 21)
        Me.txtRMDate.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtRMDate, "Enter LR/TR/RR Date")
        '
        'Text30
        '
        Me.Text30.AllowPromptAsInput = False
        Me.Text30.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text30.Location = New System.Drawing.Point(333, 43)
        Me.Text30.Name = "Text30"
        Me.Text30.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.Text30.Size = New System.Drawing.Size(90, 21)
        Me.Text30.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.Text30, "Enter LR/TR/RR Date")
        '
        'cbHide
        '
        Me.cbHide.AutoSize = True
        Me.cbHide.Location = New System.Drawing.Point(4, 423)
        Me.cbHide.Name = "cbHide"
        Me.cbHide.Size = New System.Drawing.Size(227, 20)
        Me.cbHide.TabIndex = 65
        Me.cbHide.Text = "&Do Not Show Auto While Invoicing."
        Me.ToolTip1.SetToolTip(Me.cbHide, "If you Checked True (TICK), it will never apear while Accept/Modify Invoice." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Note: It will " &
        "only apear when you click on Document Info Button.")
        Me.cbHide.UseVisualStyleBackColor = True
        '
        'btnDocumtTransPort
        '
        Me.btnDocumtTransPort.BackColor = System.Drawing.Color.Lime
        Me.btnDocumtTransPort.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnDocumtTransPort.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnDocumtTransPort.Font = New System.Drawing.Font("Webdings", 9.0!)
        Me.btnDocumtTransPort.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDocumtTransPort.Location = New System.Drawing.Point(651, 16)
        Me.btnDocumtTransPort.Name = "btnDocumtTransPort"
        Me.btnDocumtTransPort.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnDocumtTransPort.Size = New System.Drawing.Size(23, 21)
        Me.btnDocumtTransPort.TabIndex = 176
        Me.btnDocumtTransPort.TabStop = False
        Me.btnDocumtTransPort.Text = "2"
        Me.ToolTip1.SetToolTip(Me.btnDocumtTransPort, "Click Here To Create Msr Info.")
        Me.btnDocumtTransPort.UseVisualStyleBackColor = False
        '
        'txtGrd
        '
        Me.txtGrd.AcceptsReturn = True
        Me.txtGrd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtGrd.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtGrd.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGrd.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtGrd.Location = New System.Drawing.Point(350, 189)
        Me.txtGrd.MaxLength = 30
        Me.txtGrd.Name = "txtGrd"
        Me.txtGrd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtGrd.Size = New System.Drawing.Size(219, 20)
        Me.txtGrd.TabIndex = 65
        Me.txtGrd.Visible = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame3.Controls.Add(Me.txtGridno)
        Me.Frame3.Controls.Add(Me.txtGrd)
        Me.Frame3.Controls.Add(Me.Picture1)
        Me.Frame3.Controls.Add(Me.MSHFlexGrid1)
        Me.Frame3.Location = New System.Drawing.Point(9, 457)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(678, 232)
        Me.Frame3.TabIndex = 63
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Purchase Labour Detail"
        '
        'txtGridno
        '
        Me.txtGridno.AcceptsReturn = True
        Me.txtGridno.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtGridno.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtGridno.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGridno.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtGridno.Location = New System.Drawing.Point(581, 191)
        Me.txtGridno.MaxLength = 30
        Me.txtGridno.Name = "txtGridno"
        Me.txtGridno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtGridno.Size = New System.Drawing.Size(83, 20)
        Me.txtGridno.TabIndex = 67
        Me.txtGridno.Visible = False
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Location = New System.Drawing.Point(348, 190)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(217, 21)
        Me.Picture1.TabIndex = 66
        Me.Picture1.TabStop = False
        Me.Picture1.Visible = False
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.DataSource = Nothing
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(4, 15)
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.OcxState = CType(resources.GetObject("MSHFlexGrid1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(670, 211)
        Me.MSHFlexGrid1.TabIndex = 64
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame1.Controls.Add(Me.GroupBox1)
        Me.Frame1.Controls.Add(Me._txtLabel_21)
        Me.Frame1.Controls.Add(Me.txtDeliveryGSTIN)
        Me.Frame1.Controls.Add(Me.txtDeliveryParty)
        Me.Frame1.Controls.Add(Me._txtLabel_20)
        Me.Frame1.Controls.Add(Me.txtDeliveryPartyCode)
        Me.Frame1.Controls.Add(Me.Frame6)
        Me.Frame1.Controls.Add(Me.Frame4)
        Me.Frame1.Controls.Add(Me.Check1)
        Me.Frame1.Controls.Add(Me.lblInterState)
        Me.Frame1.Controls.Add(Me.lblReg)
        Me.Frame1.Location = New System.Drawing.Point(3, 197)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(680, 184)
        Me.Frame1.TabIndex = 1
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Supply Information"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblContactPer)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.lblHeadQtr)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 116)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(369, 62)
        Me.GroupBox1.TabIndex = 55
        Me.GroupBox1.TabStop = False
        '
        'lblContactPer
        '
        Me.lblContactPer.AutoSize = True
        Me.lblContactPer.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContactPer.Location = New System.Drawing.Point(107, 37)
        Me.lblContactPer.Name = "lblContactPer"
        Me.lblContactPer.Size = New System.Drawing.Size(0, 16)
        Me.lblContactPer.TabIndex = 61
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(2, 37)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(99, 16)
        Me.Label4.TabIndex = 60
        Me.Label4.Text = "Contact Person"
        '
        'lblHeadQtr
        '
        Me.lblHeadQtr.AutoSize = True
        Me.lblHeadQtr.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeadQtr.Location = New System.Drawing.Point(106, 13)
        Me.lblHeadQtr.Name = "lblHeadQtr"
        Me.lblHeadQtr.Size = New System.Drawing.Size(0, 16)
        Me.lblHeadQtr.TabIndex = 59
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(2, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 16)
        Me.Label2.TabIndex = 58
        Me.Label2.Text = "Head Qtr"
        '
        '_txtLabel_21
        '
        Me._txtLabel_21.AcceptsReturn = True
        Me._txtLabel_21.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._txtLabel_21.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtLabel_21.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLabel_21.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLabel_21.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtLabel_21.Location = New System.Drawing.Point(10, 329)
        Me._txtLabel_21.MaxLength = 15
        Me._txtLabel_21.Name = "_txtLabel_21"
        Me._txtLabel_21.ReadOnly = True
        Me._txtLabel_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLabel_21.Size = New System.Drawing.Size(121, 15)
        Me._txtLabel_21.TabIndex = 48
        Me._txtLabel_21.TabStop = False
        Me._txtLabel_21.Tag = "Private Mark"
        Me._txtLabel_21.Text = "GSTIN"
        Me._txtLabel_21.Visible = False
        '
        'txtDeliveryGSTIN
        '
        Me.txtDeliveryGSTIN.AcceptsReturn = True
        Me.txtDeliveryGSTIN.BackColor = System.Drawing.SystemColors.Window
        Me.txtDeliveryGSTIN.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDeliveryGSTIN.Enabled = False
        Me.txtDeliveryGSTIN.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDeliveryGSTIN.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDeliveryGSTIN.Location = New System.Drawing.Point(140, 329)
        Me.txtDeliveryGSTIN.MaxLength = 50
        Me.txtDeliveryGSTIN.Name = "txtDeliveryGSTIN"
        Me.txtDeliveryGSTIN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDeliveryGSTIN.Size = New System.Drawing.Size(221, 20)
        Me.txtDeliveryGSTIN.TabIndex = 26
        Me.txtDeliveryGSTIN.Visible = False
        '
        'txtDeliveryParty
        '
        Me.txtDeliveryParty.AcceptsReturn = True
        Me.txtDeliveryParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtDeliveryParty.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDeliveryParty.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDeliveryParty.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDeliveryParty.Location = New System.Drawing.Point(140, 305)
        Me.txtDeliveryParty.MaxLength = 30
        Me.txtDeliveryParty.Name = "txtDeliveryParty"
        Me.txtDeliveryParty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDeliveryParty.Size = New System.Drawing.Size(221, 20)
        Me.txtDeliveryParty.TabIndex = 25
        Me.txtDeliveryParty.Visible = False
        '
        '_txtLabel_20
        '
        Me._txtLabel_20.AcceptsReturn = True
        Me._txtLabel_20.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._txtLabel_20.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtLabel_20.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLabel_20.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLabel_20.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtLabel_20.Location = New System.Drawing.Point(10, 305)
        Me._txtLabel_20.MaxLength = 0
        Me._txtLabel_20.Name = "_txtLabel_20"
        Me._txtLabel_20.ReadOnly = True
        Me._txtLabel_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLabel_20.Size = New System.Drawing.Size(114, 15)
        Me._txtLabel_20.TabIndex = 46
        Me._txtLabel_20.TabStop = False
        Me._txtLabel_20.Tag = "Private Mark"
        Me._txtLabel_20.Text = "Delivery Party"
        Me._txtLabel_20.Visible = False
        '
        'txtDeliveryPartyCode
        '
        Me.txtDeliveryPartyCode.AcceptsReturn = True
        Me.txtDeliveryPartyCode.BackColor = System.Drawing.SystemColors.Window
        Me.txtDeliveryPartyCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDeliveryPartyCode.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDeliveryPartyCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDeliveryPartyCode.Location = New System.Drawing.Point(413, 333)
        Me.txtDeliveryPartyCode.MaxLength = 30
        Me.txtDeliveryPartyCode.Name = "txtDeliveryPartyCode"
        Me.txtDeliveryPartyCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDeliveryPartyCode.Size = New System.Drawing.Size(84, 20)
        Me.txtDeliveryPartyCode.TabIndex = 47
        Me.txtDeliveryPartyCode.TabStop = False
        Me.txtDeliveryPartyCode.Visible = False
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame6.Controls.Add(Me.txtStatePincode)
        Me.Frame6.Controls.Add(Me.lblStateCode)
        Me.Frame6.Controls.Add(Me._txtLabel_18)
        Me.Frame6.Controls.Add(Me.txtDeliveryStateCode)
        Me.Frame6.Controls.Add(Me.txtDeliveryState)
        Me.Frame6.Controls.Add(Me.txtDeliveryAddress)
        Me.Frame6.Controls.Add(Me.txtPlaceOfDeliveryDiff)
        Me.Frame6.Controls.Add(Me._txtLabel_27)
        Me.Frame6.Controls.Add(Me._txtLabel_28)
        Me.Frame6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(374, 36)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(302, 142)
        Me.Frame6.TabIndex = 2
        Me.Frame6.TabStop = False
        '
        'txtStatePincode
        '
        Me.txtStatePincode.AcceptsReturn = True
        Me.txtStatePincode.BackColor = System.Drawing.SystemColors.Window
        Me.txtStatePincode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtStatePincode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtStatePincode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtStatePincode.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStatePincode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtStatePincode.Location = New System.Drawing.Point(193, 117)
        Me.txtStatePincode.MaxLength = 6
        Me.txtStatePincode.Name = "txtStatePincode"
        Me.txtStatePincode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStatePincode.Size = New System.Drawing.Size(103, 20)
        Me.txtStatePincode.TabIndex = 58
        '
        'lblStateCode
        '
        Me.lblStateCode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStateCode.Location = New System.Drawing.Point(193, 97)
        Me.lblStateCode.Name = "lblStateCode"
        Me.lblStateCode.Size = New System.Drawing.Size(104, 16)
        Me.lblStateCode.TabIndex = 57
        Me.lblStateCode.Text = "Delivery Pincode"
        '
        '_txtLabel_18
        '
        Me._txtLabel_18.AcceptsReturn = True
        Me._txtLabel_18.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._txtLabel_18.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtLabel_18.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLabel_18.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLabel_18.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtLabel_18.Location = New System.Drawing.Point(7, 93)
        Me._txtLabel_18.MaxLength = 0
        Me._txtLabel_18.Name = "_txtLabel_18"
        Me._txtLabel_18.ReadOnly = True
        Me._txtLabel_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLabel_18.Size = New System.Drawing.Size(128, 15)
        Me._txtLabel_18.TabIndex = 56
        Me._txtLabel_18.TabStop = False
        Me._txtLabel_18.Tag = "Private Mark"
        Me._txtLabel_18.Text = "Delivery State"
        '
        'txtDeliveryStateCode
        '
        Me.txtDeliveryStateCode.AcceptsReturn = True
        Me.txtDeliveryStateCode.BackColor = System.Drawing.SystemColors.Window
        Me.txtDeliveryStateCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDeliveryStateCode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDeliveryStateCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDeliveryStateCode.Location = New System.Drawing.Point(106, 117)
        Me.txtDeliveryStateCode.MaxLength = 6
        Me.txtDeliveryStateCode.Name = "txtDeliveryStateCode"
        Me.txtDeliveryStateCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDeliveryStateCode.Size = New System.Drawing.Size(84, 21)
        Me.txtDeliveryStateCode.TabIndex = 55
        Me.txtDeliveryStateCode.TabStop = False
        Me.txtDeliveryStateCode.Visible = False
        '
        'txtDeliveryState
        '
        Me.txtDeliveryState.AcceptsReturn = True
        Me.txtDeliveryState.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtDeliveryState.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDeliveryState.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDeliveryState.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDeliveryState.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDeliveryState.Location = New System.Drawing.Point(7, 117)
        Me.txtDeliveryState.MaxLength = 30
        Me.txtDeliveryState.Name = "txtDeliveryState"
        Me.txtDeliveryState.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDeliveryState.Size = New System.Drawing.Size(184, 21)
        Me.txtDeliveryState.TabIndex = 22
        '
        'txtDeliveryAddress
        '
        Me.txtDeliveryAddress.AcceptsReturn = True
        Me.txtDeliveryAddress.BackColor = System.Drawing.SystemColors.Window
        Me.txtDeliveryAddress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDeliveryAddress.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDeliveryAddress.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDeliveryAddress.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDeliveryAddress.Location = New System.Drawing.Point(7, 69)
        Me.txtDeliveryAddress.MaxLength = 100
        Me.txtDeliveryAddress.Name = "txtDeliveryAddress"
        Me.txtDeliveryAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDeliveryAddress.Size = New System.Drawing.Size(291, 21)
        Me.txtDeliveryAddress.TabIndex = 21
        '
        'txtPlaceOfDeliveryDiff
        '
        Me.txtPlaceOfDeliveryDiff.AcceptsReturn = True
        Me.txtPlaceOfDeliveryDiff.BackColor = System.Drawing.SystemColors.Window
        Me.txtPlaceOfDeliveryDiff.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPlaceOfDeliveryDiff.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPlaceOfDeliveryDiff.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPlaceOfDeliveryDiff.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPlaceOfDeliveryDiff.Location = New System.Drawing.Point(7, 27)
        Me.txtPlaceOfDeliveryDiff.MaxLength = 50
        Me.txtPlaceOfDeliveryDiff.Name = "txtPlaceOfDeliveryDiff"
        Me.txtPlaceOfDeliveryDiff.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPlaceOfDeliveryDiff.Size = New System.Drawing.Size(291, 21)
        Me.txtPlaceOfDeliveryDiff.TabIndex = 20
        '
        '_txtLabel_27
        '
        Me._txtLabel_27.AcceptsReturn = True
        Me._txtLabel_27.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._txtLabel_27.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtLabel_27.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLabel_27.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLabel_27.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtLabel_27.Location = New System.Drawing.Point(7, 10)
        Me._txtLabel_27.MaxLength = 30
        Me._txtLabel_27.Name = "_txtLabel_27"
        Me._txtLabel_27.ReadOnly = True
        Me._txtLabel_27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLabel_27.Size = New System.Drawing.Size(164, 13)
        Me._txtLabel_27.TabIndex = 51
        Me._txtLabel_27.TabStop = False
        Me._txtLabel_27.Tag = "Private Mark"
        Me._txtLabel_27.Text = "Delivery Place"
        '
        '_txtLabel_28
        '
        Me._txtLabel_28.AcceptsReturn = True
        Me._txtLabel_28.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._txtLabel_28.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtLabel_28.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLabel_28.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLabel_28.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtLabel_28.Location = New System.Drawing.Point(7, 51)
        Me._txtLabel_28.MaxLength = 0
        Me._txtLabel_28.Name = "_txtLabel_28"
        Me._txtLabel_28.ReadOnly = True
        Me._txtLabel_28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLabel_28.Size = New System.Drawing.Size(212, 13)
        Me._txtLabel_28.TabIndex = 52
        Me._txtLabel_28.TabStop = False
        Me._txtLabel_28.Tag = "Private Mark"
        Me._txtLabel_28.Text = "Delivery Address"
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame4.Controls.Add(Me._txtLabel_19)
        Me.Frame4.Controls.Add(Me.txtSupplyState)
        Me.Frame4.Controls.Add(Me.txtPlaceOfSupply)
        Me.Frame4.Controls.Add(Me._txtLabel_16)
        Me.Frame4.Controls.Add(Me.txtSupplyStateCode)
        Me.Frame4.Controls.Add(Me.txtAddressOfSupply)
        Me.Frame4.Controls.Add(Me._txtLabel_22)
        Me.Frame4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(3, 22)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(369, 88)
        Me.Frame4.TabIndex = 0
        Me.Frame4.TabStop = False
        '
        '_txtLabel_19
        '
        Me._txtLabel_19.AcceptsReturn = True
        Me._txtLabel_19.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._txtLabel_19.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtLabel_19.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLabel_19.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLabel_19.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtLabel_19.Location = New System.Drawing.Point(3, 62)
        Me._txtLabel_19.MaxLength = 0
        Me._txtLabel_19.Name = "_txtLabel_19"
        Me._txtLabel_19.ReadOnly = True
        Me._txtLabel_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLabel_19.Size = New System.Drawing.Size(114, 15)
        Me._txtLabel_19.TabIndex = 61
        Me._txtLabel_19.TabStop = False
        Me._txtLabel_19.Tag = "Private Mark"
        Me._txtLabel_19.Text = "Supply State"
        '
        'txtSupplyState
        '
        Me.txtSupplyState.AcceptsReturn = True
        Me.txtSupplyState.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtSupplyState.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSupplyState.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSupplyState.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSupplyState.Location = New System.Drawing.Point(143, 62)
        Me.txtSupplyState.MaxLength = 30
        Me.txtSupplyState.Name = "txtSupplyState"
        Me.txtSupplyState.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSupplyState.Size = New System.Drawing.Size(221, 21)
        Me.txtSupplyState.TabIndex = 18
        '
        'txtPlaceOfSupply
        '
        Me.txtPlaceOfSupply.AcceptsReturn = True
        Me.txtPlaceOfSupply.BackColor = System.Drawing.SystemColors.Window
        Me.txtPlaceOfSupply.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPlaceOfSupply.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPlaceOfSupply.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPlaceOfSupply.Location = New System.Drawing.Point(143, 14)
        Me.txtPlaceOfSupply.MaxLength = 50
        Me.txtPlaceOfSupply.Name = "txtPlaceOfSupply"
        Me.txtPlaceOfSupply.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPlaceOfSupply.Size = New System.Drawing.Size(221, 21)
        Me.txtPlaceOfSupply.TabIndex = 16
        '
        '_txtLabel_16
        '
        Me._txtLabel_16.AcceptsReturn = True
        Me._txtLabel_16.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._txtLabel_16.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtLabel_16.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLabel_16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLabel_16.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtLabel_16.Location = New System.Drawing.Point(3, 14)
        Me._txtLabel_16.MaxLength = 15
        Me._txtLabel_16.Name = "_txtLabel_16"
        Me._txtLabel_16.ReadOnly = True
        Me._txtLabel_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLabel_16.Size = New System.Drawing.Size(121, 15)
        Me._txtLabel_16.TabIndex = 60
        Me._txtLabel_16.TabStop = False
        Me._txtLabel_16.Tag = "Private Mark"
        Me._txtLabel_16.Text = "Place Of Supply"
        '
        'txtSupplyStateCode
        '
        Me.txtSupplyStateCode.AcceptsReturn = True
        Me.txtSupplyStateCode.BackColor = System.Drawing.SystemColors.Window
        Me.txtSupplyStateCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSupplyStateCode.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSupplyStateCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSupplyStateCode.Location = New System.Drawing.Point(255, 62)
        Me.txtSupplyStateCode.MaxLength = 30
        Me.txtSupplyStateCode.Name = "txtSupplyStateCode"
        Me.txtSupplyStateCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSupplyStateCode.Size = New System.Drawing.Size(84, 20)
        Me.txtSupplyStateCode.TabIndex = 59
        Me.txtSupplyStateCode.TabStop = False
        Me.txtSupplyStateCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSupplyStateCode.Visible = False
        '
        'txtAddressOfSupply
        '
        Me.txtAddressOfSupply.AcceptsReturn = True
        Me.txtAddressOfSupply.BackColor = System.Drawing.SystemColors.Window
        Me.txtAddressOfSupply.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAddressOfSupply.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddressOfSupply.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAddressOfSupply.Location = New System.Drawing.Point(143, 38)
        Me.txtAddressOfSupply.MaxLength = 50
        Me.txtAddressOfSupply.Name = "txtAddressOfSupply"
        Me.txtAddressOfSupply.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAddressOfSupply.Size = New System.Drawing.Size(221, 21)
        Me.txtAddressOfSupply.TabIndex = 17
        '
        '_txtLabel_22
        '
        Me._txtLabel_22.AcceptsReturn = True
        Me._txtLabel_22.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._txtLabel_22.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtLabel_22.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLabel_22.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLabel_22.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtLabel_22.Location = New System.Drawing.Point(3, 38)
        Me._txtLabel_22.MaxLength = 30
        Me._txtLabel_22.Name = "_txtLabel_22"
        Me._txtLabel_22.ReadOnly = True
        Me._txtLabel_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLabel_22.Size = New System.Drawing.Size(135, 15)
        Me._txtLabel_22.TabIndex = 58
        Me._txtLabel_22.TabStop = False
        Me._txtLabel_22.Tag = "Private Mark"
        Me._txtLabel_22.Text = "Address Of Supply"
        '
        'Check1
        '
        Me.Check1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Check1.Checked = True
        Me.Check1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.Location = New System.Drawing.Point(374, 16)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(304, 18)
        Me.Check1.TabIndex = 1
        Me.Check1.Text = "&Place Of Supply And Address Of Delivery Is Same"
        Me.Check1.UseVisualStyleBackColor = False
        '
        'lblInterState
        '
        Me.lblInterState.BackColor = System.Drawing.SystemColors.Control
        Me.lblInterState.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblInterState.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInterState.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInterState.Location = New System.Drawing.Point(234, 21)
        Me.lblInterState.Name = "lblInterState"
        Me.lblInterState.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInterState.Size = New System.Drawing.Size(85, 18)
        Me.lblInterState.TabIndex = 54
        Me.lblInterState.Text = "lblInterState"
        Me.lblInterState.Visible = False
        '
        'lblReg
        '
        Me.lblReg.BackColor = System.Drawing.SystemColors.Control
        Me.lblReg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblReg.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblReg.Location = New System.Drawing.Point(14, 21)
        Me.lblReg.Name = "lblReg"
        Me.lblReg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblReg.Size = New System.Drawing.Size(85, 18)
        Me.lblReg.TabIndex = 53
        Me.lblReg.Text = "lblReg"
        Me.lblReg.Visible = False
        '
        'btnAccept
        '
        Me.btnAccept.BackColor = System.Drawing.Color.Lime
        Me.btnAccept.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAccept.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAccept.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAccept.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAccept.Location = New System.Drawing.Point(526, 387)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAccept.Size = New System.Drawing.Size(157, 30)
        Me.btnAccept.TabIndex = 2
        Me.btnAccept.Text = "&Close"
        Me.btnAccept.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame2.Controls.Add(Me.btnDocumtTransPort)
        Me.Frame2.Controls.Add(Me.TextBox4)
        Me.Frame2.Controls.Add(Me.txtDistance)
        Me.Frame2.Controls.Add(Me.TextBox2)
        Me.Frame2.Controls.Add(Me.txtTransMode)
        Me.Frame2.Controls.Add(Me.TextBox1)
        Me.Frame2.Controls.Add(Me.txtVehicleNO)
        Me.Frame2.Controls.Add(Me.lblDsrting2)
        Me.Frame2.Controls.Add(Me.txtDstring2)
        Me.Frame2.Controls.Add(Me.lblDsrting1)
        Me.Frame2.Controls.Add(Me.txtDstring1)
        Me.Frame2.Controls.Add(Me.Command5)
        Me.Frame2.Controls.Add(Me._txtLabel_15)
        Me.Frame2.Controls.Add(Me._txtLabel_14)
        Me.Frame2.Controls.Add(Me._txtLabel_13)
        Me.Frame2.Controls.Add(Me._txtLabel_12)
        Me.Frame2.Controls.Add(Me._txtLabel_11)
        Me.Frame2.Controls.Add(Me._txtLabel_0)
        Me.Frame2.Controls.Add(Me._txtLabel_10)
        Me.Frame2.Controls.Add(Me._txtLabel_9)
        Me.Frame2.Controls.Add(Me._txtLabel_7)
        Me.Frame2.Controls.Add(Me._txtLabel_8)
        Me.Frame2.Controls.Add(Me._txtLabel_6)
        Me.Frame2.Controls.Add(Me._txtLabel_5)
        Me.Frame2.Controls.Add(Me._txtLabel_4)
        Me.Frame2.Controls.Add(Me._txtLabel_3)
        Me.Frame2.Controls.Add(Me._txtLabel_2)
        Me.Frame2.Controls.Add(Me._txtLabel_1)
        Me.Frame2.Controls.Add(Me.Text25)
        Me.Frame2.Controls.Add(Me.Text29)
        Me.Frame2.Controls.Add(Me.Text26)
        Me.Frame2.Controls.Add(Me.txtBank)
        Me.Frame2.Controls.Add(Me.txtRDPermit)
        Me.Frame2.Controls.Add(Me.txtChallanNo)
        Me.Frame2.Controls.Add(Me.txtOrderNo)
        Me.Frame2.Controls.Add(Me.txtPrivateMark)
        Me.Frame2.Controls.Add(Me.txtLoose)
        Me.Frame2.Controls.Add(Me.txtCaseIntact)
        Me.Frame2.Controls.Add(Me.txtOrderBy)
        Me.Frame2.Controls.Add(Me.txtOrderDate)
        Me.Frame2.Controls.Add(Me.txtChallanDate)
        Me.Frame2.Controls.Add(Me.txtRMTime)
        Me.Frame2.Controls.Add(Me.txtRMDate)
        Me.Frame2.Controls.Add(Me.Text30)
        Me.Frame2.Controls.Add(Me._Label1_0)
        Me.Frame2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(3, 0)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(680, 192)
        Me.Frame2.TabIndex = 0
        Me.Frame2.TabStop = False
        '
        'TextBox4
        '
        Me.TextBox4.AcceptsReturn = True
        Me.TextBox4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox4.Location = New System.Drawing.Point(429, 164)
        Me.TextBox4.MaxLength = 15
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.ReadOnly = True
        Me.TextBox4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox4.Size = New System.Drawing.Size(90, 15)
        Me.TextBox4.TabIndex = 55
        Me.TextBox4.TabStop = False
        Me.TextBox4.Tag = "Vehicle No"
        Me.TextBox4.Text = "Distance In KM"
        '
        'txtDistance
        '
        Me.txtDistance.AcceptsReturn = True
        Me.txtDistance.BackColor = System.Drawing.SystemColors.Window
        Me.txtDistance.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDistance.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDistance.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDistance.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDistance.Location = New System.Drawing.Point(524, 161)
        Me.txtDistance.MaxLength = 50
        Me.txtDistance.Name = "txtDistance"
        Me.txtDistance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDistance.Size = New System.Drawing.Size(72, 20)
        Me.txtDistance.TabIndex = 54
        '
        'TextBox2
        '
        Me.TextBox2.AcceptsReturn = True
        Me.TextBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox2.Location = New System.Drawing.Point(218, 165)
        Me.TextBox2.MaxLength = 15
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox2.Size = New System.Drawing.Size(110, 15)
        Me.TextBox2.TabIndex = 53
        Me.TextBox2.TabStop = False
        Me.TextBox2.Tag = "Vehicle No"
        Me.TextBox2.Text = "Mode Of Transport"
        '
        'txtTransMode
        '
        Me.txtTransMode.AcceptsReturn = True
        Me.txtTransMode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtTransMode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTransMode.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTransMode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTransMode.Location = New System.Drawing.Point(333, 161)
        Me.txtTransMode.MaxLength = 50
        Me.txtTransMode.Name = "txtTransMode"
        Me.txtTransMode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTransMode.Size = New System.Drawing.Size(90, 20)
        Me.txtTransMode.TabIndex = 52
        '
        'TextBox1
        '
        Me.TextBox1.AcceptsReturn = True
        Me.TextBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox1.Location = New System.Drawing.Point(7, 165)
        Me.TextBox1.MaxLength = 15
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox1.Size = New System.Drawing.Size(89, 15)
        Me.TextBox1.TabIndex = 51
        Me.TextBox1.TabStop = False
        Me.TextBox1.Tag = "Vehicle No"
        Me.TextBox1.Text = "Vehicle No"
        '
        'txtVehicleNO
        '
        Me.txtVehicleNO.AcceptsReturn = True
        Me.txtVehicleNO.BackColor = System.Drawing.SystemColors.Window
        Me.txtVehicleNO.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtVehicleNO.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtVehicleNO.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVehicleNO.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtVehicleNO.Location = New System.Drawing.Point(119, 164)
        Me.txtVehicleNO.MaxLength = 50
        Me.txtVehicleNO.Name = "txtVehicleNO"
        Me.txtVehicleNO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtVehicleNO.Size = New System.Drawing.Size(95, 20)
        Me.txtVehicleNO.TabIndex = 50
        '
        'lblDsrting2
        '
        Me.lblDsrting2.AcceptsReturn = True
        Me.lblDsrting2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblDsrting2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblDsrting2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblDsrting2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDsrting2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblDsrting2.Location = New System.Drawing.Point(429, 140)
        Me.lblDsrting2.MaxLength = 15
        Me.lblDsrting2.Name = "lblDsrting2"
        Me.lblDsrting2.ReadOnly = True
        Me.lblDsrting2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDsrting2.Size = New System.Drawing.Size(62, 15)
        Me.lblDsrting2.TabIndex = 45
        Me.lblDsrting2.TabStop = False
        Me.lblDsrting2.Tag = "Sample 2"
        Me.lblDsrting2.Text = "Sample 2"
        '
        'txtDstring2
        '
        Me.txtDstring2.AcceptsReturn = True
        Me.txtDstring2.BackColor = System.Drawing.SystemColors.Window
        Me.txtDstring2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDstring2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDstring2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDstring2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDstring2.Location = New System.Drawing.Point(523, 139)
        Me.txtDstring2.MaxLength = 20
        Me.txtDstring2.Name = "txtDstring2"
        Me.txtDstring2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDstring2.Size = New System.Drawing.Size(150, 20)
        Me.txtDstring2.TabIndex = 17
        '
        'lblDsrting1
        '
        Me.lblDsrting1.AcceptsReturn = True
        Me.lblDsrting1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblDsrting1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblDsrting1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblDsrting1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDsrting1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblDsrting1.Location = New System.Drawing.Point(217, 140)
        Me.lblDsrting1.MaxLength = 15
        Me.lblDsrting1.Name = "lblDsrting1"
        Me.lblDsrting1.ReadOnly = True
        Me.lblDsrting1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDsrting1.Size = New System.Drawing.Size(89, 15)
        Me.lblDsrting1.TabIndex = 39
        Me.lblDsrting1.TabStop = False
        Me.lblDsrting1.Tag = "Sample 1"
        Me.lblDsrting1.Text = "Sample 1"
        '
        'txtDstring1
        '
        Me.txtDstring1.AcceptsReturn = True
        Me.txtDstring1.BackColor = System.Drawing.SystemColors.Window
        Me.txtDstring1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDstring1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDstring1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDstring1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDstring1.Location = New System.Drawing.Point(333, 138)
        Me.txtDstring1.MaxLength = 20
        Me.txtDstring1.Name = "txtDstring1"
        Me.txtDstring1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDstring1.Size = New System.Drawing.Size(90, 20)
        Me.txtDstring1.TabIndex = 16
        '
        '_txtLabel_15
        '
        Me._txtLabel_15.AcceptsReturn = True
        Me._txtLabel_15.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._txtLabel_15.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtLabel_15.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLabel_15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLabel_15.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtLabel_15.Location = New System.Drawing.Point(429, 113)
        Me._txtLabel_15.MaxLength = 15
        Me._txtLabel_15.Name = "_txtLabel_15"
        Me._txtLabel_15.ReadOnly = True
        Me._txtLabel_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLabel_15.Size = New System.Drawing.Size(80, 15)
        Me._txtLabel_15.TabIndex = 44
        Me._txtLabel_15.TabStop = False
        Me._txtLabel_15.Tag = "Rd. Permit"
        Me._txtLabel_15.Text = "Rd. Permit"
        '
        '_txtLabel_14
        '
        Me._txtLabel_14.AcceptsReturn = True
        Me._txtLabel_14.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._txtLabel_14.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtLabel_14.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLabel_14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLabel_14.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtLabel_14.Location = New System.Drawing.Point(429, 89)
        Me._txtLabel_14.MaxLength = 15
        Me._txtLabel_14.Name = "_txtLabel_14"
        Me._txtLabel_14.ReadOnly = True
        Me._txtLabel_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLabel_14.Size = New System.Drawing.Size(80, 15)
        Me._txtLabel_14.TabIndex = 43
        Me._txtLabel_14.TabStop = False
        Me._txtLabel_14.Tag = "Order By"
        Me._txtLabel_14.Text = "Order By"
        '
        '_txtLabel_13
        '
        Me._txtLabel_13.AcceptsReturn = True
        Me._txtLabel_13.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._txtLabel_13.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtLabel_13.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLabel_13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLabel_13.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtLabel_13.Location = New System.Drawing.Point(429, 65)
        Me._txtLabel_13.MaxLength = 15
        Me._txtLabel_13.Name = "_txtLabel_13"
        Me._txtLabel_13.ReadOnly = True
        Me._txtLabel_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLabel_13.Size = New System.Drawing.Size(80, 15)
        Me._txtLabel_13.TabIndex = 42
        Me._txtLabel_13.TabStop = False
        Me._txtLabel_13.Tag = "Bank"
        Me._txtLabel_13.Text = "Bank"
        '
        '_txtLabel_12
        '
        Me._txtLabel_12.AcceptsReturn = True
        Me._txtLabel_12.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._txtLabel_12.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtLabel_12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLabel_12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLabel_12.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtLabel_12.Location = New System.Drawing.Point(429, 41)
        Me._txtLabel_12.MaxLength = 15
        Me._txtLabel_12.Name = "_txtLabel_12"
        Me._txtLabel_12.ReadOnly = True
        Me._txtLabel_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLabel_12.Size = New System.Drawing.Size(80, 15)
        Me._txtLabel_12.TabIndex = 41
        Me._txtLabel_12.TabStop = False
        Me._txtLabel_12.Tag = "Cases"
        Me._txtLabel_12.Text = "Cases"
        '
        '_txtLabel_11
        '
        Me._txtLabel_11.AcceptsReturn = True
        Me._txtLabel_11.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._txtLabel_11.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtLabel_11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLabel_11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLabel_11.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtLabel_11.Location = New System.Drawing.Point(429, 17)
        Me._txtLabel_11.MaxLength = 15
        Me._txtLabel_11.Name = "_txtLabel_11"
        Me._txtLabel_11.ReadOnly = True
        Me._txtLabel_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLabel_11.Size = New System.Drawing.Size(80, 15)
        Me._txtLabel_11.TabIndex = 40
        Me._txtLabel_11.TabStop = False
        Me._txtLabel_11.Tag = "Transport"
        Me._txtLabel_11.Text = "Transport"
        '
        '_txtLabel_0
        '
        Me._txtLabel_0.AcceptsReturn = True
        Me._txtLabel_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._txtLabel_0.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtLabel_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLabel_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLabel_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtLabel_0.Location = New System.Drawing.Point(7, 17)
        Me._txtLabel_0.MaxLength = 15
        Me._txtLabel_0.Name = "_txtLabel_0"
        Me._txtLabel_0.ReadOnly = True
        Me._txtLabel_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLabel_0.Size = New System.Drawing.Size(107, 15)
        Me._txtLabel_0.TabIndex = 28
        Me._txtLabel_0.TabStop = False
        Me._txtLabel_0.Tag = "Removal Date"
        Me._txtLabel_0.Text = "Removal Date"
        '
        '_txtLabel_10
        '
        Me._txtLabel_10.AcceptsReturn = True
        Me._txtLabel_10.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._txtLabel_10.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtLabel_10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLabel_10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLabel_10.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtLabel_10.Location = New System.Drawing.Point(217, 113)
        Me._txtLabel_10.MaxLength = 15
        Me._txtLabel_10.Name = "_txtLabel_10"
        Me._txtLabel_10.ReadOnly = True
        Me._txtLabel_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLabel_10.Size = New System.Drawing.Size(89, 15)
        Me._txtLabel_10.TabIndex = 38
        Me._txtLabel_10.TabStop = False
        Me._txtLabel_10.Tag = "Loose"
        Me._txtLabel_10.Text = "Loose"
        '
        '_txtLabel_9
        '
        Me._txtLabel_9.AcceptsReturn = True
        Me._txtLabel_9.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._txtLabel_9.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtLabel_9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLabel_9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLabel_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtLabel_9.Location = New System.Drawing.Point(217, 89)
        Me._txtLabel_9.MaxLength = 15
        Me._txtLabel_9.Name = "_txtLabel_9"
        Me._txtLabel_9.ReadOnly = True
        Me._txtLabel_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLabel_9.Size = New System.Drawing.Size(89, 15)
        Me._txtLabel_9.TabIndex = 37
        Me._txtLabel_9.TabStop = False
        Me._txtLabel_9.Tag = "Date"
        Me._txtLabel_9.Text = "Date"
        '
        '_txtLabel_7
        '
        Me._txtLabel_7.AcceptsReturn = True
        Me._txtLabel_7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._txtLabel_7.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtLabel_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLabel_7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLabel_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtLabel_7.Location = New System.Drawing.Point(217, 41)
        Me._txtLabel_7.MaxLength = 15
        Me._txtLabel_7.Name = "_txtLabel_7"
        Me._txtLabel_7.ReadOnly = True
        Me._txtLabel_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLabel_7.Size = New System.Drawing.Size(89, 15)
        Me._txtLabel_7.TabIndex = 35
        Me._txtLabel_7.TabStop = False
        Me._txtLabel_7.Tag = "Date"
        Me._txtLabel_7.Text = "Date"
        '
        '_txtLabel_8
        '
        Me._txtLabel_8.AcceptsReturn = True
        Me._txtLabel_8.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._txtLabel_8.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtLabel_8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLabel_8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLabel_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtLabel_8.Location = New System.Drawing.Point(217, 65)
        Me._txtLabel_8.MaxLength = 15
        Me._txtLabel_8.Name = "_txtLabel_8"
        Me._txtLabel_8.ReadOnly = True
        Me._txtLabel_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLabel_8.Size = New System.Drawing.Size(89, 15)
        Me._txtLabel_8.TabIndex = 36
        Me._txtLabel_8.TabStop = False
        Me._txtLabel_8.Tag = "Date"
        Me._txtLabel_8.Text = "Date"
        '
        '_txtLabel_6
        '
        Me._txtLabel_6.AcceptsReturn = True
        Me._txtLabel_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._txtLabel_6.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtLabel_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLabel_6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLabel_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtLabel_6.Location = New System.Drawing.Point(217, 17)
        Me._txtLabel_6.MaxLength = 15
        Me._txtLabel_6.Name = "_txtLabel_6"
        Me._txtLabel_6.ReadOnly = True
        Me._txtLabel_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLabel_6.Size = New System.Drawing.Size(89, 15)
        Me._txtLabel_6.TabIndex = 34
        Me._txtLabel_6.TabStop = False
        Me._txtLabel_6.Tag = "RM Time"
        Me._txtLabel_6.Text = "RM Time"
        '
        '_txtLabel_5
        '
        Me._txtLabel_5.AcceptsReturn = True
        Me._txtLabel_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._txtLabel_5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtLabel_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLabel_5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLabel_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtLabel_5.Location = New System.Drawing.Point(7, 137)
        Me._txtLabel_5.MaxLength = 15
        Me._txtLabel_5.Name = "_txtLabel_5"
        Me._txtLabel_5.ReadOnly = True
        Me._txtLabel_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLabel_5.Size = New System.Drawing.Size(107, 15)
        Me._txtLabel_5.TabIndex = 33
        Me._txtLabel_5.TabStop = False
        Me._txtLabel_5.Tag = "Private Mark"
        Me._txtLabel_5.Text = "Private Mark"
        '
        '_txtLabel_4
        '
        Me._txtLabel_4.AcceptsReturn = True
        Me._txtLabel_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._txtLabel_4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtLabel_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLabel_4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLabel_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtLabel_4.Location = New System.Drawing.Point(7, 113)
        Me._txtLabel_4.MaxLength = 15
        Me._txtLabel_4.Name = "_txtLabel_4"
        Me._txtLabel_4.ReadOnly = True
        Me._txtLabel_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLabel_4.Size = New System.Drawing.Size(107, 15)
        Me._txtLabel_4.TabIndex = 32
        Me._txtLabel_4.TabStop = False
        Me._txtLabel_4.Tag = "Cases-Intact"
        Me._txtLabel_4.Text = "Cases-Intact"
        '
        '_txtLabel_3
        '
        Me._txtLabel_3.AcceptsReturn = True
        Me._txtLabel_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._txtLabel_3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtLabel_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLabel_3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLabel_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtLabel_3.Location = New System.Drawing.Point(7, 89)
        Me._txtLabel_3.MaxLength = 15
        Me._txtLabel_3.Name = "_txtLabel_3"
        Me._txtLabel_3.ReadOnly = True
        Me._txtLabel_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLabel_3.Size = New System.Drawing.Size(107, 15)
        Me._txtLabel_3.TabIndex = 31
        Me._txtLabel_3.TabStop = False
        Me._txtLabel_3.Tag = "Order No"
        Me._txtLabel_3.Text = "Order No"
        '
        '_txtLabel_2
        '
        Me._txtLabel_2.AcceptsReturn = True
        Me._txtLabel_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._txtLabel_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtLabel_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLabel_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLabel_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtLabel_2.Location = New System.Drawing.Point(7, 65)
        Me._txtLabel_2.MaxLength = 15
        Me._txtLabel_2.Name = "_txtLabel_2"
        Me._txtLabel_2.ReadOnly = True
        Me._txtLabel_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLabel_2.Size = New System.Drawing.Size(107, 15)
        Me._txtLabel_2.TabIndex = 30
        Me._txtLabel_2.TabStop = False
        Me._txtLabel_2.Tag = "Challan No"
        Me._txtLabel_2.Text = "Challan No"
        '
        '_txtLabel_1
        '
        Me._txtLabel_1.AcceptsReturn = True
        Me._txtLabel_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._txtLabel_1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._txtLabel_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLabel_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtLabel_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtLabel_1.Location = New System.Drawing.Point(7, 41)
        Me._txtLabel_1.MaxLength = 15
        Me._txtLabel_1.Name = "_txtLabel_1"
        Me._txtLabel_1.ReadOnly = True
        Me._txtLabel_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtLabel_1.Size = New System.Drawing.Size(107, 15)
        Me._txtLabel_1.TabIndex = 29
        Me._txtLabel_1.TabStop = False
        Me._txtLabel_1.Tag = "LR No"
        Me._txtLabel_1.Text = "LR No"
        '
        'Text25
        '
        Me.Text25.AcceptsReturn = True
        Me.Text25.BackColor = System.Drawing.Color.White
        Me.Text25.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text25.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text25.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text25.Location = New System.Drawing.Point(523, 43)
        Me.Text25.MaxLength = 0
        Me.Text25.Name = "Text25"
        Me.Text25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text25.Size = New System.Drawing.Size(150, 21)
        Me.Text25.TabIndex = 5
        '
        'Text29
        '
        Me.Text29.AcceptsReturn = True
        Me.Text29.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text29.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text29.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text29.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text29.Location = New System.Drawing.Point(523, 17)
        Me.Text29.MaxLength = 0
        Me.Text29.Name = "Text29"
        Me.Text29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text29.Size = New System.Drawing.Size(150, 21)
        Me.Text29.TabIndex = 2
        '
        'Text26
        '
        Me.Text26.AcceptsReturn = True
        Me.Text26.BackColor = System.Drawing.SystemColors.Window
        Me.Text26.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text26.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text26.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text26.Location = New System.Drawing.Point(120, 41)
        Me.Text26.MaxLength = 0
        Me.Text26.Name = "Text26"
        Me.Text26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text26.Size = New System.Drawing.Size(94, 21)
        Me.Text26.TabIndex = 3
        '
        'txtBank
        '
        Me.txtBank.AcceptsReturn = True
        Me.txtBank.BackColor = System.Drawing.SystemColors.Window
        Me.txtBank.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBank.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBank.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBank.Location = New System.Drawing.Point(523, 69)
        Me.txtBank.MaxLength = 30
        Me.txtBank.Name = "txtBank"
        Me.txtBank.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBank.Size = New System.Drawing.Size(150, 21)
        Me.txtBank.TabIndex = 8
        '
        'txtRDPermit
        '
        Me.txtRDPermit.AcceptsReturn = True
        Me.txtRDPermit.BackColor = System.Drawing.SystemColors.Window
        Me.txtRDPermit.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRDPermit.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRDPermit.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRDPermit.Location = New System.Drawing.Point(523, 115)
        Me.txtRDPermit.MaxLength = 30
        Me.txtRDPermit.Name = "txtRDPermit"
        Me.txtRDPermit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRDPermit.Size = New System.Drawing.Size(150, 21)
        Me.txtRDPermit.TabIndex = 14
        '
        'txtChallanNo
        '
        Me.txtChallanNo.AcceptsReturn = True
        Me.txtChallanNo.BackColor = System.Drawing.SystemColors.Window
        Me.txtChallanNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtChallanNo.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtChallanNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtChallanNo.Location = New System.Drawing.Point(120, 65)
        Me.txtChallanNo.MaxLength = 15
        Me.txtChallanNo.Name = "txtChallanNo"
        Me.txtChallanNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtChallanNo.Size = New System.Drawing.Size(94, 21)
        Me.txtChallanNo.TabIndex = 6
        '
        'txtOrderNo
        '
        Me.txtOrderNo.AcceptsReturn = True
        Me.txtOrderNo.BackColor = System.Drawing.SystemColors.Window
        Me.txtOrderNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOrderNo.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOrderNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOrderNo.Location = New System.Drawing.Point(120, 89)
        Me.txtOrderNo.MaxLength = 45
        Me.txtOrderNo.Name = "txtOrderNo"
        Me.txtOrderNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOrderNo.Size = New System.Drawing.Size(94, 21)
        Me.txtOrderNo.TabIndex = 9
        '
        'txtPrivateMark
        '
        Me.txtPrivateMark.AcceptsReturn = True
        Me.txtPrivateMark.BackColor = System.Drawing.SystemColors.Window
        Me.txtPrivateMark.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPrivateMark.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrivateMark.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPrivateMark.Location = New System.Drawing.Point(119, 137)
        Me.txtPrivateMark.MaxLength = 30
        Me.txtPrivateMark.Name = "txtPrivateMark"
        Me.txtPrivateMark.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPrivateMark.Size = New System.Drawing.Size(95, 21)
        Me.txtPrivateMark.TabIndex = 15
        '
        'txtLoose
        '
        Me.txtLoose.AcceptsReturn = True
        Me.txtLoose.BackColor = System.Drawing.SystemColors.Window
        Me.txtLoose.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLoose.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLoose.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLoose.Location = New System.Drawing.Point(333, 115)
        Me.txtLoose.MaxLength = 20
        Me.txtLoose.Name = "txtLoose"
        Me.txtLoose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLoose.Size = New System.Drawing.Size(90, 20)
        Me.txtLoose.TabIndex = 13
        '
        'txtCaseIntact
        '
        Me.txtCaseIntact.AcceptsReturn = True
        Me.txtCaseIntact.BackColor = System.Drawing.SystemColors.Window
        Me.txtCaseIntact.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCaseIntact.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCaseIntact.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCaseIntact.Location = New System.Drawing.Point(120, 113)
        Me.txtCaseIntact.MaxLength = 20
        Me.txtCaseIntact.Name = "txtCaseIntact"
        Me.txtCaseIntact.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCaseIntact.Size = New System.Drawing.Size(94, 21)
        Me.txtCaseIntact.TabIndex = 12
        '
        'txtOrderBy
        '
        Me.txtOrderBy.AcceptsReturn = True
        Me.txtOrderBy.BackColor = System.Drawing.SystemColors.Window
        Me.txtOrderBy.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOrderBy.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOrderBy.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOrderBy.Location = New System.Drawing.Point(523, 91)
        Me.txtOrderBy.MaxLength = 30
        Me.txtOrderBy.Name = "txtOrderBy"
        Me.txtOrderBy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOrderBy.Size = New System.Drawing.Size(150, 21)
        Me.txtOrderBy.TabIndex = 11
        '
        'lblFocusObjIndex
        '
        Me.lblFocusObjIndex.BackColor = System.Drawing.SystemColors.Control
        Me.lblFocusObjIndex.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFocusObjIndex.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFocusObjIndex.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFocusObjIndex.Location = New System.Drawing.Point(3, 353)
        Me.lblFocusObjIndex.Name = "lblFocusObjIndex"
        Me.lblFocusObjIndex.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFocusObjIndex.Size = New System.Drawing.Size(85, 18)
        Me.lblFocusObjIndex.TabIndex = 62
        Me.lblFocusObjIndex.Text = "0"
        Me.lblFocusObjIndex.Visible = False
        '
        'lblCallerForm
        '
        Me.lblCallerForm.BackColor = System.Drawing.SystemColors.Control
        Me.lblCallerForm.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCallerForm.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCallerForm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCallerForm.Location = New System.Drawing.Point(793, 146)
        Me.lblCallerForm.Name = "lblCallerForm"
        Me.lblCallerForm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCallerForm.Size = New System.Drawing.Size(54, 18)
        Me.lblCallerForm.TabIndex = 24
        Me.lblCallerForm.Text = "Label1"
        Me.lblCallerForm.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'Timer2
        '
        Me.Timer2.Enabled = True
        Me.Timer2.Interval = 1000
        '
        'chkModify
        '
        Me.chkModify.AutoSize = True
        Me.chkModify.Location = New System.Drawing.Point(13, 418)
        Me.chkModify.Name = "chkModify"
        Me.chkModify.Size = New System.Drawing.Size(15, 14)
        Me.chkModify.TabIndex = 64
        Me.chkModify.UseVisualStyleBackColor = True
        Me.chkModify.Visible = False
        '
        'lblFlag
        '
        Me.lblFlag.AutoSize = True
        Me.lblFlag.Location = New System.Drawing.Point(475, 437)
        Me.lblFlag.Name = "lblFlag"
        Me.lblFlag.Size = New System.Drawing.Size(46, 16)
        Me.lblFlag.TabIndex = 66
        Me.lblFlag.Text = "Label2"
        Me.lblFlag.Visible = False
        '
        'pmsFrmDistributionObj
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(688, 459)
        Me.Controls.Add(Me.lblFlag)
        Me.Controls.Add(Me.cbHide)
        Me.Controls.Add(Me.chkModify)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.btnAccept)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.lblFocusObjIndex)
        Me.Controls.Add(Me.lblCallerForm)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Location = New System.Drawing.Point(3, 21)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "pmsFrmDistributionObj"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Document Information"
        CType(Label1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Frame6.ResumeLayout(False)
        Me.Frame6.PerformLayout()
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.txtLabel.SetIndex(Me._txtLabel_0, CType(0, Short))
        Me.txtLabel.SetIndex(Me._txtLabel_1, CType(1, Short))
        Me.txtLabel.SetIndex(Me._txtLabel_2, CType(2, Short))
        Me.txtLabel.SetIndex(Me._txtLabel_3, CType(3, Short))
        Me.txtLabel.SetIndex(Me._txtLabel_4, CType(4, Short))
        Me.txtLabel.SetIndex(Me._txtLabel_5, CType(5, Short))
        Me.txtLabel.SetIndex(Me._txtLabel_6, CType(6, Short))
        Me.txtLabel.SetIndex(Me._txtLabel_7, CType(7, Short))
        Me.txtLabel.SetIndex(Me._txtLabel_8, CType(8, Short))
        Me.txtLabel.SetIndex(Me._txtLabel_9, CType(9, Short))
        Me.txtLabel.SetIndex(Me._txtLabel_10, CType(10, Short))
        Me.txtLabel.SetIndex(Me._txtLabel_11, CType(11, Short))
        Me.txtLabel.SetIndex(Me._txtLabel_12, CType(12, Short))
        Me.txtLabel.SetIndex(Me._txtLabel_13, CType(13, Short))
        Me.txtLabel.SetIndex(Me._txtLabel_14, CType(14, Short))
        Me.txtLabel.SetIndex(Me._txtLabel_15, CType(15, Short))
        Me.txtLabel.SetIndex(Me._txtLabel_16, CType(16, Short))
        Me.txtLabel.SetIndex(Me._txtLabel_18, CType(18, Short))
        Me.txtLabel.SetIndex(Me._txtLabel_19, CType(19, Short))
        Me.txtLabel.SetIndex(Me._txtLabel_20, CType(20, Short))
        Me.txtLabel.SetIndex(Me._txtLabel_21, CType(21, Short))
        Me.txtLabel.SetIndex(Me._txtLabel_22, CType(22, Short))
        Me.txtLabel.SetIndex(Me._txtLabel_27, CType(27, Short))
        Me.txtLabel.SetIndex(Me._txtLabel_28, CType(28, Short))
        CType(Me.txtLabel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
