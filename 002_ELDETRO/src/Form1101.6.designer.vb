Partial Class Form1101
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me._txtDiscCommon_8 = New System.Windows.Forms.TextBox
		Me._txtDiscCommon_9 = New System.Windows.Forms.TextBox
		Me._txtDiscCommon_10 = New System.Windows.Forms.TextBox
		Me._txtDiscCommon_11 = New System.Windows.Forms.TextBox
		Me._txtDiscCommon_12 = New System.Windows.Forms.TextBox
		Me._txtDiscCommon_13 = New System.Windows.Forms.TextBox
		Me._txtDiscCommon_14 = New System.Windows.Forms.TextBox
		Me._txtDiscCommon_15 = New System.Windows.Forms.TextBox
		Me.txtSalePlan = New System.Windows.Forms.TextBox
		Me.Combo25 = New System.Windows.Forms.ComboBox
		Me.Command8 = New System.Windows.Forms.Button
		Me.Text28 = New System.Windows.Forms.TextBox
		Me.Text57 = New System.Windows.Forms.TextBox
		Me.Text18 = New System.Windows.Forms.MaskedTextBox
		Me.Text42 = New System.Windows.Forms.TextBox
		Me.Text41 = New System.Windows.Forms.TextBox
		Me.Combo7 = New System.Windows.Forms.ComboBox
		Me.Text21 = New System.Windows.Forms.TextBox
		Me.Text37 = New System.Windows.Forms.TextBox
		Me.Combo9 = New System.Windows.Forms.ComboBox
		Me._txtCommon_6 = New System.Windows.Forms.TextBox
		Me._txtCommon_3 = New System.Windows.Forms.TextBox
		Me._txtCommon_2 = New System.Windows.Forms.TextBox
		Me._txtCommon_1 = New System.Windows.Forms.TextBox
		Me._txtCommon_0 = New System.Windows.Forms.TextBox
		Me.cmbSeriesName = New System.Windows.Forms.ComboBox
		Me.txtTime = New System.Windows.Forms.MaskedTextBox
		Me._Label4_4 = New System.Windows.Forms.Label
		Me._Label4_3 = New System.Windows.Forms.Label
		Me._Label4_2 = New System.Windows.Forms.Label
		Me._Label4_1 = New System.Windows.Forms.Label
		Me._Label4_0 = New System.Windows.Forms.Label
		Me.TextOrd = New System.Windows.Forms.TextBox
		Me.Combo16 = New System.Windows.Forms.ComboBox
		Me.Text68 = New System.Windows.Forms.TextBox
		Me.Text58 = New System.Windows.Forms.TextBox
		Me.Text60 = New System.Windows.Forms.TextBox
		Me.Text61 = New System.Windows.Forms.TextBox
		Me.Text62 = New System.Windows.Forms.TextBox
		Me.Text63 = New System.Windows.Forms.TextBox
		Me.Text65 = New System.Windows.Forms.TextBox
		Me.Text66 = New System.Windows.Forms.TextBox
		Me.Command9 = New System.Windows.Forms.Button
		Me.Text67 = New System.Windows.Forms.TextBox
		Me.Combo14 = New System.Windows.Forms.ComboBox
		Me.Text69 = New System.Windows.Forms.TextBox
		Me.Text71 = New System.Windows.Forms.TextBox
		Me.Text72 = New System.Windows.Forms.TextBox
		Me.Text73 = New System.Windows.Forms.TextBox
		Me.Text74 = New System.Windows.Forms.TextBox
		Me.Text75 = New System.Windows.Forms.TextBox
		Me.Text76 = New System.Windows.Forms.TextBox
		Me.Text77 = New System.Windows.Forms.TextBox
		Me.Combo8 = New System.Windows.Forms.ComboBox
		Me.Combo13 = New System.Windows.Forms.ComboBox
		Me.Text64 = New System.Windows.Forms.TextBox
		Me.Text222 = New System.Windows.Forms.TextBox
		Me.Text225 = New System.Windows.Forms.TextBox
		Me.Text223 = New System.Windows.Forms.TextBox
		Me.Text34 = New System.Windows.Forms.TextBox
		Me.Text27 = New System.Windows.Forms.TextBox
		Me.Combo15 = New System.Windows.Forms.ComboBox
		Me.Text12 = New System.Windows.Forms.TextBox
		Me.Combo10 = New System.Windows.Forms.ComboBox
		Me.Text33 = New System.Windows.Forms.TextBox
		Me.Command1 = New System.Windows.Forms.Button
		Me.MaskEdBox2 = New System.Windows.Forms.MaskedTextBox
		Me.Text224 = New System.Windows.Forms.TextBox
		Me.txtExciseValue = New System.Windows.Forms.TextBox
		Me.Label65 = New System.Windows.Forms.Label
		Me.Frame7 = New System.Windows.Forms.GroupBox
		Me.Check1 = New System.Windows.Forms.CheckBox
		Me.Check2 = New System.Windows.Forms.CheckBox
		Me._Shape1_0 = New System.Windows.Forms.Label
		Me.Command10 = New System.Windows.Forms.Button
		Me.Command17 = New System.Windows.Forms.Button
		Me.Command18 = New System.Windows.Forms.Button
		Me.Command19 = New System.Windows.Forms.Button
		Me.Command2 = New System.Windows.Forms.Button
		Me.Command20 = New System.Windows.Forms.Button
		Me.Command21 = New System.Windows.Forms.Button
		Me.Command3 = New System.Windows.Forms.Button
		Me.Command5 = New System.Windows.Forms.Button
		Me.Command6 = New System.Windows.Forms.Button
		Me.Command4 = New System.Windows.Forms.Button
		Me.Command7 = New System.Windows.Forms.Button
		Me.Text1 = New System.Windows.Forms.TextBox
		Me.Text10 = New System.Windows.Forms.TextBox
		Me.Text11 = New System.Windows.Forms.TextBox
		Me.Text13 = New System.Windows.Forms.TextBox
		Me.Text14 = New System.Windows.Forms.TextBox
		Me.Text15 = New System.Windows.Forms.TextBox
		Me.Text19 = New System.Windows.Forms.TextBox
		Me.Text2 = New System.Windows.Forms.TextBox
		Me.Text20 = New System.Windows.Forms.TextBox
		Me.Text23 = New System.Windows.Forms.TextBox
		Me.Text3 = New System.Windows.Forms.TextBox
		Me.Text31 = New System.Windows.Forms.TextBox
		Me.Text32 = New System.Windows.Forms.TextBox
		Me.Text4 = New System.Windows.Forms.TextBox
		Me.Text40 = New System.Windows.Forms.TextBox
		Me.Text43 = New System.Windows.Forms.TextBox
		Me.Text45 = New System.Windows.Forms.TextBox
		Me.Text5 = New System.Windows.Forms.TextBox
		Me.Text51 = New System.Windows.Forms.TextBox
		Me.Text52 = New System.Windows.Forms.TextBox
		Me.Text54 = New System.Windows.Forms.TextBox
		Me.Text56 = New System.Windows.Forms.TextBox
		Me.Text55 = New System.Windows.Forms.TextBox
		Me.Text8 = New System.Windows.Forms.TextBox
		Me.Text9 = New System.Windows.Forms.TextBox
		Me.TextParty = New System.Windows.Forms.TextBox
		Me.TextPrd = New System.Windows.Forms.TextBox
		Me.txtExcise = New System.Windows.Forms.TextBox
		Me.txtRsQty = New System.Windows.Forms.TextBox
		Me.txtSalesReturnSalesMan = New System.Windows.Forms.TextBox
		Me.txtBatchToPrint2 = New System.Windows.Forms.TextBox
		Me._txtDiscCommon_3 = New System.Windows.Forms.TextBox
		Me._txtDiscCommon_2 = New System.Windows.Forms.TextBox
		Me._txtDiscCommon_1 = New System.Windows.Forms.TextBox
		Me._txtDiscCommon_0 = New System.Windows.Forms.TextBox
		Me._LabelShow_44 = New System.Windows.Forms.Label
		Me.txtDiscCode = New System.Windows.Forms.TextBox
		Me._Command22_1 = New System.Windows.Forms.Button
		Me.txtStripBoxLocation = New System.Windows.Forms.TextBox
		Me.Label26 = New System.Windows.Forms.Label
		Me._Label78_1 = New System.Windows.Forms.Label
		Me._Frame1_0 = New System.Windows.Forms.GroupBox
		Me.Combo17 = New System.Windows.Forms.ComboBox
		Me._LabelShow_20 = New System.Windows.Forms.Label
		Me._Label3_8 = New System.Windows.Forms.Label
		Me._Label3_26 = New System.Windows.Forms.Label
		Me._Label3_3 = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me.Label14 = New System.Windows.Forms.Label
		Me.Label51 = New System.Windows.Forms.Label
		Me.Label50 = New System.Windows.Forms.Label
		Me.Label44 = New System.Windows.Forms.Label
		Me.Label11 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.Frame9 = New System.Windows.Forms.Panel
		Me.pnlInvno = New System.Windows.Forms.Panel
		Me.Text6 = New System.Windows.Forms.MaskedTextBox
		Me.Text78 = New System.Windows.Forms.TextBox
		Me.TextBox1 = New System.Windows.Forms.TextBox
		Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
		Me.asFrameF2 = New System.Windows.Forms.Panel
		Me.asGridQtyF2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
		Me.lblLogo = New System.Windows.Forms.Label
		Me.Label45 = New System.Windows.Forms.Label
		Me.lblTitle = New System.Windows.Forms.Label
		Me.Frame10 = New System.Windows.Forms.Panel
		Me._Label3_25 = New System.Windows.Forms.Label
		Me._Label3_24 = New System.Windows.Forms.Label
		Me._Shape3_10 = New System.Windows.Forms.Label
		Me.Label93 = New System.Windows.Forms.Label
		Me.Label92 = New System.Windows.Forms.Label
		Me.Label91 = New System.Windows.Forms.Label
		Me.Label90 = New System.Windows.Forms.Label
		Me.Label89 = New System.Windows.Forms.Label
		Me.Label88 = New System.Windows.Forms.Label
		Me.Label87 = New System.Windows.Forms.Label
		Me.Label86 = New System.Windows.Forms.Label
		Me.Label85 = New System.Windows.Forms.Label
		Me.Label84 = New System.Windows.Forms.Label
		Me.Label83 = New System.Windows.Forms.Label
		Me.Label82 = New System.Windows.Forms.Label
		Me.Label81 = New System.Windows.Forms.Label
		Me.Label80 = New System.Windows.Forms.Label
		Me.Label79 = New System.Windows.Forms.Label
		Me.Label78 = New System.Windows.Forms.Label
		Me.Label58 = New System.Windows.Forms.Label
		Me.Label59 = New System.Windows.Forms.Label
		Me.Label60 = New System.Windows.Forms.Label
		Me.Label61 = New System.Windows.Forms.Label
		Me.Label63 = New System.Windows.Forms.Label
		Me.Label70 = New System.Windows.Forms.Label
		Me.Label72 = New System.Windows.Forms.Label
		Me.Label73 = New System.Windows.Forms.Label
		Me.Label74 = New System.Windows.Forms.Label
		Me.Label76 = New System.Windows.Forms.Label
		Me._Shape1_1 = New System.Windows.Forms.Label
		Me.Frame11 = New System.Windows.Forms.GroupBox
		Me.Label20 = New System.Windows.Forms.Label
		Me.ListboxReturnpos = New System.Windows.Forms.ListBox
		Me.Label95 = New System.Windows.Forms.Label
		Me.TxtToutReturnpos = New System.Windows.Forms.TextBox
		Me.Label77 = New System.Windows.Forms.Label
		Me.Label62 = New System.Windows.Forms.Label
		Me.lblSalesPerson = New System.Windows.Forms.Label
		Me._Label64_0 = New System.Windows.Forms.Label
		Me.List26 = New System.Windows.Forms.ListBox
		Me.List28 = New System.Windows.Forms.ListBox
		Me.List31 = New System.Windows.Forms.ListBox
		Me.List32 = New System.Windows.Forms.ListBox
		Me.List34 = New System.Windows.Forms.ListBox
		Me.List35 = New System.Windows.Forms.ListBox
		Me.List36 = New System.Windows.Forms.ListBox
		Me.List37 = New System.Windows.Forms.ListBox
		Me.List38 = New System.Windows.Forms.ListBox
		Me.List40 = New System.Windows.Forms.ListBox
		Me.txtSalesManCode = New System.Windows.Forms.TextBox
		Me.lstSalesMan = New System.Windows.Forms.ListBox
		Me.List30 = New System.Windows.Forms.ListBox
		Me.MaskEdBox1 = New System.Windows.Forms.MaskedTextBox
		Me.List21 = New System.Windows.Forms.ListBox
		Me.List24 = New System.Windows.Forms.ListBox
		Me.List25 = New System.Windows.Forms.ListBox
		Me.List27 = New System.Windows.Forms.ListBox
		Me.List29 = New System.Windows.Forms.ListBox
		Me.List33 = New System.Windows.Forms.ListBox
		Me.List39 = New System.Windows.Forms.ListBox
		Me._Label64_3 = New System.Windows.Forms.Label
		Me._Label64_2 = New System.Windows.Forms.Label
		Me._Label64_1 = New System.Windows.Forms.Label
		Me._Label32_11 = New System.Windows.Forms.Label
		Me._Label32_9 = New System.Windows.Forms.Label
		Me._Label32_8 = New System.Windows.Forms.Label
		Me._Label32_7 = New System.Windows.Forms.Label
		Me._Label32_6 = New System.Windows.Forms.Label
		Me._Label32_4 = New System.Windows.Forms.Label
		Me._Label32_3 = New System.Windows.Forms.Label
		Me._Label32_2 = New System.Windows.Forms.Label
		Me._Label32_1 = New System.Windows.Forms.Label
		Me._Label32_0 = New System.Windows.Forms.Label
		Me.Label57 = New System.Windows.Forms.Label
		Me.Label68 = New System.Windows.Forms.Label
		Me.Label56 = New System.Windows.Forms.Label
		Me.Grid2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
		Me.MSHFlexGrid2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
		Me.Frame6 = New System.Windows.Forms.Panel
		Me._Shape3_8 = New System.Windows.Forms.Label
		Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me.Frame5 = New System.Windows.Forms.Panel
		Me.PmsUCMultiUnit1 = New ELDETRO.pmsUCMultiUnit
		Me.PmsUCPatient1 = New ELDETRO.pmsUCPatientDetail
		Me.txtMobileNo = New System.Windows.Forms.TextBox
		Me.Label25 = New System.Windows.Forms.Label
		Me.Label21 = New System.Windows.Forms.Label
		Me.Label300 = New System.Windows.Forms.Label
		Me.pnlMultiDisc = New System.Windows.Forms.Panel
		Me._txtDiscCommon_4 = New System.Windows.Forms.TextBox
		Me.pnlDiscConv = New System.Windows.Forms.Panel
		Me._LabelShow_40 = New System.Windows.Forms.Label
		Me._LabelShow_41 = New System.Windows.Forms.Label
		Me._LabelShow_42 = New System.Windows.Forms.Label
		Me._LabelShow_43 = New System.Windows.Forms.Label
		Me._txtDiscCommon_5 = New System.Windows.Forms.TextBox
		Me._LabelShow_45 = New System.Windows.Forms.Label
		Me._txtDiscCommon_6 = New System.Windows.Forms.TextBox
		Me._LabelShow_48 = New System.Windows.Forms.Label
		Me._txtDiscCommon_7 = New System.Windows.Forms.TextBox
		Me._LabelShow_47 = New System.Windows.Forms.Label
		Me._LabelShow_46 = New System.Windows.Forms.Label
		Me.Panel2 = New System.Windows.Forms.Panel
		Me.txtMUnitShow = New System.Windows.Forms.TextBox
		Me._Label3_10 = New System.Windows.Forms.Label
		Me.cmdAddlInfo = New System.Windows.Forms.Button
		Me._Label3_9 = New System.Windows.Forms.Label
		Me._txtCommon_4 = New System.Windows.Forms.TextBox
		Me._Label3_27 = New System.Windows.Forms.Label
		Me._txtCommon_5 = New System.Windows.Forms.TextBox
		Me._LabelShow_39 = New System.Windows.Forms.Label
		Me._Label3_13 = New System.Windows.Forms.Label
		Me._Label3_7 = New System.Windows.Forms.Label
		Me._Label3_6 = New System.Windows.Forms.Label
		Me.Label27 = New System.Windows.Forms.Label
		Me._Label3_14 = New System.Windows.Forms.Label
		Me._Label3_0 = New System.Windows.Forms.Label
		Me._Label3_5 = New System.Windows.Forms.Label
		Me.Text99 = New System.Windows.Forms.TextBox
		Me.Label12 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me._Label3_2 = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.Text53 = New System.Windows.Forms.TextBox
		Me._Label29_6 = New System.Windows.Forms.Label
		Me._Label3_4 = New System.Windows.Forms.Label
		Me.txttoutrate1 = New System.Windows.Forms.TextBox
		Me.txtRefundAmount = New System.Windows.Forms.TextBox
		Me.txtDisAmt = New System.Windows.Forms.TextBox
		Me.FText = New System.Windows.Forms.TextBox
		Me.ListPrddetail = New System.Windows.Forms.ListBox
		Me.Frame8 = New System.Windows.Forms.GroupBox
		Me.Textprddetail = New System.Windows.Forms.TextBox
		Me.Check9 = New System.Windows.Forms.CheckBox
		Me.Check8 = New System.Windows.Forms.CheckBox
		Me.Text70 = New System.Windows.Forms.TextBox
		Me.List43 = New System.Windows.Forms.ListBox
		Me.Text35 = New System.Windows.Forms.TextBox
		Me.ListGrid = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
		Me.txtFalseFocus = New System.Windows.Forms.TextBox
		Me._Label29_7 = New System.Windows.Forms.Label
		Me._Label29_4 = New System.Windows.Forms.Label
		Me._Label29_3 = New System.Windows.Forms.Label
		Me.Label9 = New System.Windows.Forms.Label
		Me._Label3_23 = New System.Windows.Forms.Label
		Me._Label3_22 = New System.Windows.Forms.Label
		Me._Label3_21 = New System.Windows.Forms.Label
		Me._Label3_20 = New System.Windows.Forms.Label
		Me._Shape3_6 = New System.Windows.Forms.Label
		Me._Label3_19 = New System.Windows.Forms.Label
		Me._Label3_18 = New System.Windows.Forms.Label
		Me._Label3_17 = New System.Windows.Forms.Label
		Me._Label3_16 = New System.Windows.Forms.Label
		Me._Label3_15 = New System.Windows.Forms.Label
		Me.lblExcise = New System.Windows.Forms.Label
		Me.Label31 = New System.Windows.Forms.Label
		Me.Label24 = New System.Windows.Forms.Label
		Me.Label36 = New System.Windows.Forms.Label
		Me.Label53 = New System.Windows.Forms.Label
		Me.Label10 = New System.Windows.Forms.Label
		Me.Label16 = New System.Windows.Forms.Label
		Me.Label28 = New System.Windows.Forms.Label
		Me.Label18 = New System.Windows.Forms.Label
		Me.Label94 = New System.Windows.Forms.Label
		Me.Label46 = New System.Windows.Forms.Label
		Me.Label47 = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.Label23 = New System.Windows.Forms.Label
		Me.Label37 = New System.Windows.Forms.Label
		Me.Label38 = New System.Windows.Forms.Label
		Me.Label39 = New System.Windows.Forms.Label
		Me.Label54 = New System.Windows.Forms.Label
		Me.Label17 = New System.Windows.Forms.Label
		Me.Label15 = New System.Windows.Forms.Label
		Me.Label13 = New System.Windows.Forms.Label
		Me._Shape3_11 = New System.Windows.Forms.Label
		Me.Grid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
		Me._Shape3_12 = New System.Windows.Forms.Label
		Me.FrameTaxDesc = New System.Windows.Forms.GroupBox
		Me.MSHFlexGrid4 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
		Me._Label76_1 = New System.Windows.Forms.Label
		Me.ConvGrid = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
		Me.MSComm1 = New AxMSCommLib.AxMSComm
		Me._FLX1_1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
		Me._FLX1_2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
		Me.lblGeneralDiscount = New System.Windows.Forms.Label
		Me._Label29_5 = New System.Windows.Forms.Label
		Me.lblPackConversion = New System.Windows.Forms.Label
		Me.lblPackNo = New System.Windows.Forms.Label
		Me.lblProductOrigine = New System.Windows.Forms.Label
		Me.Label22 = New System.Windows.Forms.Label
		Me.Label333 = New System.Windows.Forms.Label
		Me._Shape3_7 = New System.Windows.Forms.Label
		Me._LabelShow_8 = New System.Windows.Forms.Label
		Me.Label34 = New System.Windows.Forms.Label
		Me.LabelAdj = New System.Windows.Forms.Label
		Me.Command22 = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(components)
		Me.FLX1 = New AxMSHFlexGridArray.AxMSHFlexGridArray(components)
		Me.Frame1 = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(components)
		Me.Label29 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(components)
		Me.Label3 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(components)
		Me.Label32 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(components)
		Me.Label4 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(components)
		Me.Label64 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(components)
		Me.LabelShow = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(components)
		Me.Shape1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(components)
		Me.Shape3 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(components)
		Me.txtCommon = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(components)
		Me.txtDiscCommon = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(components)
		Me.txttoutrate = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(components)
		Me.Button1 = New System.Windows.Forms.Button
		Me.Button2 = New System.Windows.Forms.Button
		Me.Label19 = New System.Windows.Forms.Label
		Me.txtProdPos = New System.Windows.Forms.TextBox
		Me.lblUnitNo = New System.Windows.Forms.Label
		Me.lblPack = New System.Windows.Forms.Label
		Me.PmsSaleQuantityF2F3 = New ELDETRO.pmsSaleQuantityF2F3Detail
		Me.btnViewCurrencyBox = New System.Windows.Forms.Button
		Me.Frame7.SuspendLayout()
		Me._Frame1_0.SuspendLayout()
		Me.Frame9.SuspendLayout()
		Me.pnlInvno.SuspendLayout()
		Me.asFrameF2.SuspendLayout()
		CType(Me.asGridQtyF2, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Frame10.SuspendLayout()
		Me.Frame11.SuspendLayout()
		CType(Me.Grid2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Frame6.SuspendLayout()
		Me.Frame5.SuspendLayout()
		Me.pnlMultiDisc.SuspendLayout()
		Me.pnlDiscConv.SuspendLayout()
		Me.Panel2.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.Frame8.SuspendLayout()
		CType(Me.ListGrid, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.FrameTaxDesc.SuspendLayout()
		CType(Me.MSHFlexGrid4, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ConvGrid, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.MSComm1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._FLX1_1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._FLX1_2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Command22, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.FLX1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Frame1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label29, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label32, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label64, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.LabelShow, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Shape1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Shape3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtCommon, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtDiscCommon, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txttoutrate, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'ToolTip1
		'
		Me.ToolTip1.IsBalloon = True
		Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
		Me.ToolTip1.ToolTipTitle = "TRANSFER OUT"
		'
		'_txtDiscCommon_8
		'
		Me._txtDiscCommon_8.AcceptsReturn = True
		Me._txtDiscCommon_8.BackColor = System.Drawing.SystemColors.Window
		Me._txtDiscCommon_8.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtDiscCommon_8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtDiscCommon_8.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_8, CType(8, Short))
		Me._txtDiscCommon_8.Location = New System.Drawing.Point(2, 9)
		Me._txtDiscCommon_8.MaxLength = 30
		Me._txtDiscCommon_8.Name = "_txtDiscCommon_8"
		Me._txtDiscCommon_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtDiscCommon_8.Size = New System.Drawing.Size(46, 22)
		Me._txtDiscCommon_8.TabIndex = 5
		Me._txtDiscCommon_8.TabStop = False
		Me.ToolTip1.SetToolTip(Me._txtDiscCommon_8, "State Name")
		'
		'_txtDiscCommon_9
		'
		Me._txtDiscCommon_9.AcceptsReturn = True
		Me._txtDiscCommon_9.BackColor = System.Drawing.SystemColors.Window
		Me._txtDiscCommon_9.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtDiscCommon_9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtDiscCommon_9.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_9, CType(9, Short))
		Me._txtDiscCommon_9.Location = New System.Drawing.Point(51, 9)
		Me._txtDiscCommon_9.MaxLength = 30
		Me._txtDiscCommon_9.Name = "_txtDiscCommon_9"
		Me._txtDiscCommon_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtDiscCommon_9.Size = New System.Drawing.Size(46, 22)
		Me._txtDiscCommon_9.TabIndex = 6
		Me._txtDiscCommon_9.TabStop = False
		Me.ToolTip1.SetToolTip(Me._txtDiscCommon_9, "State Name")
		'
		'_txtDiscCommon_10
		'
		Me._txtDiscCommon_10.AcceptsReturn = True
		Me._txtDiscCommon_10.BackColor = System.Drawing.SystemColors.Window
		Me._txtDiscCommon_10.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtDiscCommon_10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtDiscCommon_10.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_10, CType(10, Short))
		Me._txtDiscCommon_10.Location = New System.Drawing.Point(99, 9)
		Me._txtDiscCommon_10.MaxLength = 30
		Me._txtDiscCommon_10.Name = "_txtDiscCommon_10"
		Me._txtDiscCommon_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtDiscCommon_10.Size = New System.Drawing.Size(46, 22)
		Me._txtDiscCommon_10.TabIndex = 7
		Me._txtDiscCommon_10.TabStop = False
		Me.ToolTip1.SetToolTip(Me._txtDiscCommon_10, "State Name")
		'
		'_txtDiscCommon_11
		'
		Me._txtDiscCommon_11.AcceptsReturn = True
		Me._txtDiscCommon_11.BackColor = System.Drawing.SystemColors.Window
		Me._txtDiscCommon_11.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtDiscCommon_11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtDiscCommon_11.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_11, CType(11, Short))
		Me._txtDiscCommon_11.Location = New System.Drawing.Point(147, 9)
		Me._txtDiscCommon_11.MaxLength = 30
		Me._txtDiscCommon_11.Name = "_txtDiscCommon_11"
		Me._txtDiscCommon_11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtDiscCommon_11.Size = New System.Drawing.Size(46, 22)
		Me._txtDiscCommon_11.TabIndex = 8
		Me._txtDiscCommon_11.TabStop = False
		Me.ToolTip1.SetToolTip(Me._txtDiscCommon_11, "State Name")
		'
		'_txtDiscCommon_12
		'
		Me._txtDiscCommon_12.AcceptsReturn = True
		Me._txtDiscCommon_12.BackColor = System.Drawing.SystemColors.Window
		Me._txtDiscCommon_12.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtDiscCommon_12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtDiscCommon_12.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_12, CType(12, Short))
		Me._txtDiscCommon_12.Location = New System.Drawing.Point(2, 32)
		Me._txtDiscCommon_12.MaxLength = 30
		Me._txtDiscCommon_12.Name = "_txtDiscCommon_12"
		Me._txtDiscCommon_12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtDiscCommon_12.Size = New System.Drawing.Size(46, 22)
		Me._txtDiscCommon_12.TabIndex = 314
		Me._txtDiscCommon_12.TabStop = False
		Me.ToolTip1.SetToolTip(Me._txtDiscCommon_12, "State Name")
		'
		'_txtDiscCommon_13
		'
		Me._txtDiscCommon_13.AcceptsReturn = True
		Me._txtDiscCommon_13.BackColor = System.Drawing.SystemColors.Window
		Me._txtDiscCommon_13.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtDiscCommon_13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtDiscCommon_13.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_13, CType(13, Short))
		Me._txtDiscCommon_13.Location = New System.Drawing.Point(50, 32)
		Me._txtDiscCommon_13.MaxLength = 30
		Me._txtDiscCommon_13.Name = "_txtDiscCommon_13"
		Me._txtDiscCommon_13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtDiscCommon_13.Size = New System.Drawing.Size(46, 22)
		Me._txtDiscCommon_13.TabIndex = 313
		Me._txtDiscCommon_13.TabStop = False
		Me.ToolTip1.SetToolTip(Me._txtDiscCommon_13, "State Name")
		'
		'_txtDiscCommon_14
		'
		Me._txtDiscCommon_14.AcceptsReturn = True
		Me._txtDiscCommon_14.BackColor = System.Drawing.SystemColors.Window
		Me._txtDiscCommon_14.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtDiscCommon_14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtDiscCommon_14.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_14, CType(14, Short))
		Me._txtDiscCommon_14.Location = New System.Drawing.Point(98, 32)
		Me._txtDiscCommon_14.MaxLength = 30
		Me._txtDiscCommon_14.Name = "_txtDiscCommon_14"
		Me._txtDiscCommon_14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtDiscCommon_14.Size = New System.Drawing.Size(46, 22)
		Me._txtDiscCommon_14.TabIndex = 312
		Me._txtDiscCommon_14.TabStop = False
		Me.ToolTip1.SetToolTip(Me._txtDiscCommon_14, "State Name")
		'
		'_txtDiscCommon_15
		'
		Me._txtDiscCommon_15.AcceptsReturn = True
		Me._txtDiscCommon_15.BackColor = System.Drawing.SystemColors.Window
		Me._txtDiscCommon_15.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtDiscCommon_15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtDiscCommon_15.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_15, CType(15, Short))
		Me._txtDiscCommon_15.Location = New System.Drawing.Point(146, 32)
		Me._txtDiscCommon_15.MaxLength = 30
		Me._txtDiscCommon_15.Name = "_txtDiscCommon_15"
		Me._txtDiscCommon_15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtDiscCommon_15.Size = New System.Drawing.Size(46, 22)
		Me._txtDiscCommon_15.TabIndex = 311
		Me._txtDiscCommon_15.TabStop = False
		Me.ToolTip1.SetToolTip(Me._txtDiscCommon_15, "State Name")
		'
		'txtSalePlan
		'
		Me.txtSalePlan.AcceptsReturn = True
		Me.txtSalePlan.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.txtSalePlan.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtSalePlan.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtSalePlan.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtSalePlan.Location = New System.Drawing.Point(215, 110)
		Me.txtSalePlan.MaxLength = 80
		Me.txtSalePlan.Name = "txtSalePlan"
		Me.txtSalePlan.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtSalePlan.Size = New System.Drawing.Size(69, 22)
		Me.txtSalePlan.TabIndex = 11
		Me.ToolTip1.SetToolTip(Me.txtSalePlan, "Select Sale Plan.")
		Me.txtSalePlan.Visible = False
		'
		'Combo25
		'
		Me.Combo25.BackColor = System.Drawing.SystemColors.Window
		Me.Combo25.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo25.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Combo25.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo25.Location = New System.Drawing.Point(71, 110)
		Me.Combo25.MaxLength = 20
		Me.Combo25.Name = "Combo25"
		Me.Combo25.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo25.Size = New System.Drawing.Size(103, 23)
		Me.Combo25.Sorted = True
		Me.Combo25.TabIndex = 10
		Me.ToolTip1.SetToolTip(Me.Combo25, "Billing i. e. SaleRate / TradeRate / InstRate / Mrp / Purchase Rate")
		'
		'Command8
		'
		Me.Command8.BackColor = System.Drawing.Color.Lime
		Me.Command8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.Command8.Font = New System.Drawing.Font("Webdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
		Me.Command8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command8.Location = New System.Drawing.Point(746, 134)
		Me.Command8.Name = "Command8"
		Me.Command8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command8.Size = New System.Drawing.Size(21, 24)
		Me.Command8.TabIndex = 16
		Me.Command8.TabStop = False
		Me.Command8.Text = "2"
		Me.ToolTip1.SetToolTip(Me.Command8, "To Add New Series Click Here")
		Me.Command8.UseVisualStyleBackColor = False
		Me.Command8.Visible = False
		'
		'Text28
		'
		Me.Text28.AcceptsReturn = True
		Me.Text28.BackColor = System.Drawing.SystemColors.Window
		Me.Text28.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text28.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text28.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text28.Location = New System.Drawing.Point(342, 136)
		Me.Text28.MaxLength = 13
		Me.Text28.Name = "Text28"
		Me.Text28.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text28.Size = New System.Drawing.Size(40, 21)
		Me.Text28.TabIndex = 200
		Me.Text28.TabStop = False
		Me.Text28.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me.Text28, "CTRL - D To Calculate Sale Rate")
		'
		'Text57
		'
		Me.Text57.AcceptsReturn = True
		Me.Text57.BackColor = System.Drawing.SystemColors.Window
		Me.Text57.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text57.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text57.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text57.Location = New System.Drawing.Point(430, 136)
		Me.Text57.MaxLength = 14
		Me.Text57.Name = "Text57"
		Me.Text57.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text57.Size = New System.Drawing.Size(46, 21)
		Me.Text57.TabIndex = 186
		Me.Text57.TabStop = False
		Me.Text57.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me.Text57, "In Trade Rate Calculation (Actual Rate)")
		'
		'Text18
		'
		Me.Text18.AllowPromptAsInput = False
		Me.Text18.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text18.Location = New System.Drawing.Point(484, 110)
		Me.Text18.Mask = "##/##/####"
		Me.Text18.Name = "Text18"
		Me.Text18.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
		Me.Text18.Size = New System.Drawing.Size(89, 22)
		Me.Text18.TabIndex = 13
		Me.ToolTip1.SetToolTip(Me.Text18, "Due Date in DD/MM/YYYY.")
		'
		'Text42
		'
		Me.Text42.AcceptsReturn = True
		Me.Text42.BackColor = System.Drawing.SystemColors.Window
		Me.Text42.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text42.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text42.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text42.Location = New System.Drawing.Point(203, 136)
		Me.Text42.MaxLength = 15
		Me.Text42.Name = "Text42"
		Me.Text42.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text42.Size = New System.Drawing.Size(46, 21)
		Me.Text42.TabIndex = 20
		Me.Text42.TabStop = False
		Me.ToolTip1.SetToolTip(Me.Text42, "CTRL - D To Calculate The Rate By Inclusive Free Quantity.")
		'
		'Text41
		'
		Me.Text41.AcceptsReturn = True
		Me.Text41.BackColor = System.Drawing.SystemColors.Window
		Me.Text41.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text41.Enabled = False
		Me.Text41.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text41.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text41.Location = New System.Drawing.Point(296, 136)
		Me.Text41.MaxLength = 14
		Me.Text41.Name = "Text41"
		Me.Text41.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text41.Size = New System.Drawing.Size(44, 21)
		Me.Text41.TabIndex = 23
		Me.Text41.TabStop = False
		Me.Text41.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me.Text41, "In Trade Rate Calculation (Actual Rate)")
		'
		'Combo7
		'
		Me.Combo7.BackColor = System.Drawing.SystemColors.Window
		Me.Combo7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo7.DropDownHeight = 125
		Me.Combo7.DropDownWidth = 150
		Me.Combo7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Combo7.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo7.IntegralHeight = False
		Me.Combo7.Location = New System.Drawing.Point(109, 134)
		Me.Combo7.MaxLength = 20
		Me.Combo7.Name = "Combo7"
		Me.Combo7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo7.Size = New System.Drawing.Size(65, 23)
		Me.Combo7.TabIndex = 18
		Me.ToolTip1.SetToolTip(Me.Combo7, "Tax Plan ( CTRL - D For Clarifictaion Of Tax Plan).")
		'
		'Text21
		'
		Me.Text21.AcceptsReturn = True
		Me.Text21.BackColor = System.Drawing.SystemColors.Window
		Me.Text21.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text21.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text21.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text21.Location = New System.Drawing.Point(43, 136)
		Me.Text21.MaxLength = 20
		Me.Text21.Name = "Text21"
		Me.Text21.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text21.Size = New System.Drawing.Size(36, 21)
		Me.Text21.TabIndex = 17
		Me.ToolTip1.SetToolTip(Me.Text21, "Batch To Print Is For To Change The Batch No. In Printing Not In DataBase.")
		'
		'Text37
		'
		Me.Text37.AcceptsReturn = True
		Me.Text37.BackColor = System.Drawing.SystemColors.Window
		Me.Text37.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text37.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text37.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text37.Location = New System.Drawing.Point(635, 110)
		Me.Text37.MaxLength = 80
		Me.Text37.Name = "Text37"
		Me.Text37.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text37.Size = New System.Drawing.Size(130, 22)
		Me.Text37.TabIndex = 14
		Me.ToolTip1.SetToolTip(Me.Text37, "Remarks To Print On The Invoice Or To Display In Various Report.")
		'
		'Combo9
		'
		Me.Combo9.BackColor = System.Drawing.SystemColors.Window
		Me.Combo9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Combo9.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo9.Location = New System.Drawing.Point(354, 109)
		Me.Combo9.MaxLength = 6
		Me.Combo9.Name = "Combo9"
		Me.Combo9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo9.Size = New System.Drawing.Size(73, 24)
		Me.Combo9.TabIndex = 12
		Me.ToolTip1.SetToolTip(Me.Combo9, "What Type Of Transfer i. e. Cash / Credit")
		'
		'_txtCommon_6
		'
		Me._txtCommon_6.AcceptsReturn = True
		Me._txtCommon_6.BackColor = System.Drawing.SystemColors.Window
		Me._txtCommon_6.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtCommon_6.Enabled = False
		Me._txtCommon_6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtCommon_6.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCommon.SetIndex(Me._txtCommon_6, CType(6, Short))
		Me._txtCommon_6.Location = New System.Drawing.Point(784, 425)
		Me._txtCommon_6.MaxLength = 0
		Me._txtCommon_6.Name = "_txtCommon_6"
		Me._txtCommon_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtCommon_6.Size = New System.Drawing.Size(175, 22)
		Me._txtCommon_6.TabIndex = 283
		Me.ToolTip1.SetToolTip(Me._txtCommon_6, "HSNCODE")
		Me._txtCommon_6.Visible = False
		'
		'_txtCommon_3
		'
		Me._txtCommon_3.AcceptsReturn = True
		Me._txtCommon_3.BackColor = System.Drawing.SystemColors.Window
		Me._txtCommon_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtCommon_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtCommon_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCommon.SetIndex(Me._txtCommon_3, CType(3, Short))
		Me._txtCommon_3.Location = New System.Drawing.Point(981, 507)
		Me._txtCommon_3.MaxLength = 0
		Me._txtCommon_3.Name = "_txtCommon_3"
		Me._txtCommon_3.ReadOnly = True
		Me._txtCommon_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtCommon_3.Size = New System.Drawing.Size(55, 20)
		Me._txtCommon_3.TabIndex = 281
		Me.ToolTip1.SetToolTip(Me._txtCommon_3, "Total Poldari Amount (Sum of product wise poldari amount)")
		'
		'_txtCommon_2
		'
		Me._txtCommon_2.AcceptsReturn = True
		Me._txtCommon_2.BackColor = System.Drawing.SystemColors.Window
		Me._txtCommon_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtCommon_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtCommon_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCommon.SetIndex(Me._txtCommon_2, CType(2, Short))
		Me._txtCommon_2.Location = New System.Drawing.Point(784, 454)
		Me._txtCommon_2.MaxLength = 0
		Me._txtCommon_2.Name = "_txtCommon_2"
		Me._txtCommon_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtCommon_2.Size = New System.Drawing.Size(43, 20)
		Me._txtCommon_2.TabIndex = 277
		Me._txtCommon_2.TabStop = False
		Me.ToolTip1.SetToolTip(Me._txtCommon_2, "Enter Poldari Rate/Pcs")
		Me._txtCommon_2.Visible = False
		'
		'_txtCommon_1
		'
		Me._txtCommon_1.AcceptsReturn = True
		Me._txtCommon_1.BackColor = System.Drawing.SystemColors.Window
		Me._txtCommon_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtCommon_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtCommon_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCommon.SetIndex(Me._txtCommon_1, CType(1, Short))
		Me._txtCommon_1.Location = New System.Drawing.Point(924, 507)
		Me._txtCommon_1.MaxLength = 0
		Me._txtCommon_1.Name = "_txtCommon_1"
		Me._txtCommon_1.ReadOnly = True
		Me._txtCommon_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtCommon_1.Size = New System.Drawing.Size(55, 20)
		Me._txtCommon_1.TabIndex = 276
		Me.ToolTip1.SetToolTip(Me._txtCommon_1, "Total Poldari Amount (Poldari Rate X Quantity of Batch)")
		'
		'_txtCommon_0
		'
		Me._txtCommon_0.AcceptsReturn = True
		Me._txtCommon_0.BackColor = System.Drawing.SystemColors.Window
		Me._txtCommon_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtCommon_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtCommon_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCommon.SetIndex(Me._txtCommon_0, CType(0, Short))
		Me._txtCommon_0.Location = New System.Drawing.Point(879, 507)
		Me._txtCommon_0.MaxLength = 0
		Me._txtCommon_0.Name = "_txtCommon_0"
		Me._txtCommon_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtCommon_0.Size = New System.Drawing.Size(43, 20)
		Me._txtCommon_0.TabIndex = 50
		Me.ToolTip1.SetToolTip(Me._txtCommon_0, "Enter Poldari Rate/Pcs")
		'
		'cmbSeriesName
		'
		Me.cmbSeriesName.BackColor = System.Drawing.SystemColors.Window
		Me.cmbSeriesName.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbSeriesName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbSeriesName.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbSeriesName.Location = New System.Drawing.Point(54, 9)
		Me.cmbSeriesName.Name = "cmbSeriesName"
		Me.cmbSeriesName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbSeriesName.Size = New System.Drawing.Size(98, 24)
		Me.cmbSeriesName.TabIndex = 2
		Me.ToolTip1.SetToolTip(Me.cmbSeriesName, "Tax Plan ( CTRL - D For Clarifictaion Of Tax Plan).")
		'
		'txtTime
		'
		Me.txtTime.AllowPromptAsInput = False
		Me.txtTime.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtTime.Location = New System.Drawing.Point(334, 1)
		Me.txtTime.Name = "txtTime"
		Me.txtTime.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
		Me.txtTime.Size = New System.Drawing.Size(89, 22)
		Me.txtTime.TabIndex = 3
		Me.txtTime.TabStop = False
		Me.ToolTip1.SetToolTip(Me.txtTime, "Enter Invoice Time [MM:HH AM/PM]")
		'
		'_Label4_4
		'
		Me._Label4_4.AutoSize = True
		Me._Label4_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
		Me._Label4_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._Label4_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label4_4.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label4_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Label4.SetIndex(Me._Label4_4, CType(4, Short))
		Me._Label4_4.Location = New System.Drawing.Point(618, 6)
		Me._Label4_4.Name = "_Label4_4"
		Me._Label4_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label4_4.Size = New System.Drawing.Size(153, 24)
		Me._Label4_4.TabIndex = 266
		Me._Label4_4.Text = "T. SALE ENTRY"
		Me._Label4_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.ToolTip1.SetToolTip(Me._Label4_4, "Distribution Invoice No.")
		'
		'_Label4_3
		'
		Me._Label4_3.AutoSize = True
		Me._Label4_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._Label4_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label4_3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label4_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.SetIndex(Me._Label4_3, CType(3, Short))
		Me._Label4_3.Location = New System.Drawing.Point(3, 11)
		Me._Label4_3.Name = "_Label4_3"
		Me._Label4_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label4_3.Size = New System.Drawing.Size(48, 16)
		Me._Label4_3.TabIndex = 0
		Me._Label4_3.Text = "Series"
		Me.ToolTip1.SetToolTip(Me._Label4_3, "Distribution Invoice No.")
		'
		'_Label4_2
		'
		Me._Label4_2.AutoSize = True
		Me._Label4_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._Label4_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label4_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label4_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.SetIndex(Me._Label4_2, CType(2, Short))
		Me._Label4_2.Location = New System.Drawing.Point(296, 4)
		Me._Label4_2.Name = "_Label4_2"
		Me._Label4_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label4_2.Size = New System.Drawing.Size(40, 16)
		Me._Label4_2.TabIndex = 240
		Me._Label4_2.Text = "Time"
		Me.ToolTip1.SetToolTip(Me._Label4_2, "Distribution Invoice No.")
		'
		'_Label4_1
		'
		Me._Label4_1.AutoSize = True
		Me._Label4_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._Label4_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label4_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label4_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.SetIndex(Me._Label4_1, CType(1, Short))
		Me._Label4_1.Location = New System.Drawing.Point(166, 4)
		Me._Label4_1.Name = "_Label4_1"
		Me._Label4_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label4_1.Size = New System.Drawing.Size(37, 16)
		Me._Label4_1.TabIndex = 239
		Me._Label4_1.Text = "Date"
		Me.ToolTip1.SetToolTip(Me._Label4_1, "Distribution Invoice No.")
		'
		'_Label4_0
		'
		Me._Label4_0.AutoSize = True
		Me._Label4_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._Label4_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label4_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label4_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.SetIndex(Me._Label4_0, CType(0, Short))
		Me._Label4_0.Location = New System.Drawing.Point(4, 4)
		Me._Label4_0.Name = "_Label4_0"
		Me._Label4_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label4_0.Size = New System.Drawing.Size(75, 16)
		Me._Label4_0.TabIndex = 0
		Me._Label4_0.Text = "Invoice No"
		Me.ToolTip1.SetToolTip(Me._Label4_0, "Distribution Invoice No.")
		'
		'TextOrd
		'
		Me.TextOrd.AcceptsReturn = True
		Me.TextOrd.BackColor = System.Drawing.SystemColors.Window
		Me.TextOrd.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextOrd.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TextOrd.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TextOrd.Location = New System.Drawing.Point(732, 14)
		Me.TextOrd.MaxLength = 0
		Me.TextOrd.Name = "TextOrd"
		Me.TextOrd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TextOrd.Size = New System.Drawing.Size(33, 20)
		Me.TextOrd.TabIndex = 213
		Me.ToolTip1.SetToolTip(Me.TextOrd, "Enter LR/TR/RR No.")
		Me.TextOrd.Visible = False
		'
		'Combo16
		'
		Me.Combo16.BackColor = System.Drawing.SystemColors.Window
		Me.Combo16.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Combo16.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo16.Location = New System.Drawing.Point(307, 146)
		Me.Combo16.Name = "Combo16"
		Me.Combo16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo16.Size = New System.Drawing.Size(53, 24)
		Me.Combo16.TabIndex = 118
		Me.ToolTip1.SetToolTip(Me.Combo16, "Tax Plan Should Be Put On Rhis Product.")
		'
		'Text68
		'
		Me.Text68.AcceptsReturn = True
		Me.Text68.BackColor = System.Drawing.SystemColors.Window
		Me.Text68.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text68.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text68.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text68.Location = New System.Drawing.Point(712, 15)
		Me.Text68.MaxLength = 13
		Me.Text68.Name = "Text68"
		Me.Text68.ReadOnly = True
		Me.Text68.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text68.Size = New System.Drawing.Size(63, 22)
		Me.Text68.TabIndex = 113
		Me.ToolTip1.SetToolTip(Me.Text68, "Amount Without Discount.")
		'
		'Text58
		'
		Me.Text58.AcceptsReturn = True
		Me.Text58.BackColor = System.Drawing.SystemColors.Window
		Me.Text58.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text58.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text58.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text58.Location = New System.Drawing.Point(504, 15)
		Me.Text58.MaxLength = 10
		Me.Text58.Name = "Text58"
		Me.Text58.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text58.Size = New System.Drawing.Size(51, 22)
		Me.Text58.TabIndex = 109
		Me.ToolTip1.SetToolTip(Me.Text58, "Returning Free Quantity.")
		'
		'Text60
		'
		Me.Text60.AcceptsReturn = True
		Me.Text60.BackColor = System.Drawing.SystemColors.Window
		Me.Text60.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text60.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text60.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text60.Location = New System.Drawing.Point(64, 250)
		Me.Text60.MaxLength = 10
		Me.Text60.Name = "Text60"
		Me.Text60.ReadOnly = True
		Me.Text60.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text60.Size = New System.Drawing.Size(65, 22)
		Me.Text60.TabIndex = 141
		Me.ToolTip1.SetToolTip(Me.Text60, "Packing Of The Product.")
		'
		'Text61
		'
		Me.Text61.AcceptsReturn = True
		Me.Text61.BackColor = System.Drawing.SystemColors.Window
		Me.Text61.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text61.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text61.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text61.Location = New System.Drawing.Point(215, 146)
		Me.Text61.MaxLength = 12
		Me.Text61.Name = "Text61"
		Me.Text61.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text61.Size = New System.Drawing.Size(89, 22)
		Me.Text61.TabIndex = 117
		Me.ToolTip1.SetToolTip(Me.Text61, "Batch To Print Is To Print On The Invoice Not In The DataBase.")
		'
		'Text62
		'
		Me.Text62.AcceptsReturn = True
		Me.Text62.BackColor = System.Drawing.SystemColors.Window
		Me.Text62.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text62.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text62.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text62.Location = New System.Drawing.Point(368, 15)
		Me.Text62.MaxLength = 13
		Me.Text62.Name = "Text62"
		Me.Text62.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text62.Size = New System.Drawing.Size(67, 22)
		Me.Text62.TabIndex = 107
		Me.Text62.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me.Text62, "CTRL - D To Calculate The Sale Rate.")
		'
		'Text63
		'
		Me.Text63.AcceptsReturn = True
		Me.Text63.BackColor = System.Drawing.SystemColors.Window
		Me.InitializeComponentPart2()
		Me.InitializeComponentPart3()
		Me.InitializeComponentPart4()
		Me.InitializeComponentPart5()
		Me.InitializeComponentPart6()
	End Sub
#End Region
    Friend WithEvents MSHFlexGrid4 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
End Class
