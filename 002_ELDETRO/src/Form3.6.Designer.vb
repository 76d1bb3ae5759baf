Partial Friend Class Form3
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me._txtDiscCommon_0 = New System.Windows.Forms.TextBox
		Me._txtDiscCommon_1 = New System.Windows.Forms.TextBox
		Me._txtDiscCommon_2 = New System.Windows.Forms.TextBox
		Me._txtDiscCommon_3 = New System.Windows.Forms.TextBox
		Me._LabelShow_44 = New System.Windows.Forms.Label
		Me._Command22_2 = New System.Windows.Forms.Button
		Me._Command22_1 = New System.Windows.Forms.Button
		Me.TextOrd = New System.Windows.Forms.TextBox
		Me._txtDiscCommon_16 = New System.Windows.Forms.TextBox
		Me.Text3 = New System.Windows.Forms.TextBox
		Me.cbShift = New System.Windows.Forms.CheckBox
		Me._txtCommon_4 = New System.Windows.Forms.TextBox
		Me.chSendSMS = New System.Windows.Forms.CheckBox
		Me._Command22_0 = New System.Windows.Forms.Button
		Me.Text2 = New System.Windows.Forms.TextBox
		Me._txtCommon_5 = New System.Windows.Forms.TextBox
		Me.Label43 = New System.Windows.Forms.Label
		Me.Label65 = New System.Windows.Forms.Label
		Me.Label42 = New System.Windows.Forms.Label
		Me._txtCommon_6 = New System.Windows.Forms.TextBox
		Me._txtCommon_3 = New System.Windows.Forms.TextBox
		Me._txtCommon_2 = New System.Windows.Forms.TextBox
		Me._txtCommon_1 = New System.Windows.Forms.TextBox
		Me._txtCommon_0 = New System.Windows.Forms.TextBox
		Me.Text34 = New System.Windows.Forms.TextBox
		Me.Command10 = New System.Windows.Forms.Button
		Me.Command7 = New System.Windows.Forms.Button
		Me.Command17 = New System.Windows.Forms.Button
		Me.Command18 = New System.Windows.Forms.Button
		Me.Command3 = New System.Windows.Forms.Button
		Me.Command4 = New System.Windows.Forms.Button
		Me.Command2 = New System.Windows.Forms.Button
		Me._txtDiscCommon_15 = New System.Windows.Forms.TextBox
		Me._txtDiscCommon_14 = New System.Windows.Forms.TextBox
		Me._txtDiscCommon_13 = New System.Windows.Forms.TextBox
		Me._txtDiscCommon_12 = New System.Windows.Forms.TextBox
		Me._txtDiscCommon_11 = New System.Windows.Forms.TextBox
		Me._txtDiscCommon_10 = New System.Windows.Forms.TextBox
		Me._txtDiscCommon_9 = New System.Windows.Forms.TextBox
		Me._txtDiscCommon_8 = New System.Windows.Forms.TextBox
		Me.txtDoInclusiveDiscount = New System.Windows.Forms.TextBox
		Me.Command21 = New System.Windows.Forms.Button
		Me.Command20 = New System.Windows.Forms.Button
		Me.Command19 = New System.Windows.Forms.Button
		Me.Text27 = New System.Windows.Forms.TextBox
		Me.ExAText = New System.Windows.Forms.TextBox
		Me.Text223 = New System.Windows.Forms.TextBox
		Me.Text222 = New System.Windows.Forms.TextBox
		Me.Text79 = New System.Windows.Forms.TextBox
		Me.Text53 = New System.Windows.Forms.TextBox
		Me.Text44 = New System.Windows.Forms.TextBox
		Me.Text24 = New System.Windows.Forms.TextBox
		Me.Combo16 = New System.Windows.Forms.ComboBox
		Me.Text59 = New System.Windows.Forms.TextBox
		Me.Text7 = New System.Windows.Forms.TextBox
		Me.Text20 = New System.Windows.Forms.TextBox
		Me.Combo10 = New System.Windows.Forms.ComboBox
		Me.Text1 = New System.Windows.Forms.TextBox
		Me.Text40 = New System.Windows.Forms.TextBox
		Me.Text52 = New System.Windows.Forms.TextBox
		Me.Text51 = New System.Windows.Forms.TextBox
		Me.Text14 = New System.Windows.Forms.TextBox
		Me.Text10 = New System.Windows.Forms.TextBox
		Me.Text11 = New System.Windows.Forms.TextBox
		Me.Text31 = New System.Windows.Forms.TextBox
		Me.Text4 = New System.Windows.Forms.TextBox
		Me.Text12 = New System.Windows.Forms.TextBox
		Me.Text9 = New System.Windows.Forms.TextBox
		Me.Text33 = New System.Windows.Forms.TextBox
		Me.Text32 = New System.Windows.Forms.TextBox
		Me.Text45 = New System.Windows.Forms.TextBox
		Me.Text43 = New System.Windows.Forms.TextBox
		Me.Text19 = New System.Windows.Forms.TextBox
		Me.Text13 = New System.Windows.Forms.TextBox
		Me.Command1 = New System.Windows.Forms.Button
		Me.Text54 = New System.Windows.Forms.TextBox
		Me.Text15 = New System.Windows.Forms.TextBox
		Me.Text224 = New System.Windows.Forms.TextBox
		Me.Text35 = New System.Windows.Forms.TextBox
		Me.Text225 = New System.Windows.Forms.TextBox
		Me.lblWeight = New System.Windows.Forms.Label
		Me._lblTotCases_2 = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.btnExpressPrint = New System.Windows.Forms.Button
		Me.txtSalePlan = New System.Windows.Forms.TextBox
		Me.Command8 = New System.Windows.Forms.Button
		Me.Command6 = New System.Windows.Forms.Button
		Me.Text28 = New System.Windows.Forms.TextBox
		Me.Combo25 = New System.Windows.Forms.ComboBox
		Me.Text21 = New System.Windows.Forms.TextBox
		Me.Combo18 = New System.Windows.Forms.ComboBox
		Me.Text42 = New System.Windows.Forms.TextBox
		Me.Text18 = New System.Windows.Forms.MaskedTextBox
		Me.Combo14 = New System.Windows.Forms.ComboBox
		Me.Text41 = New System.Windows.Forms.TextBox
		Me.Text57 = New System.Windows.Forms.TextBox
		Me.Text37 = New System.Windows.Forms.TextBox
		Me.Combo9 = New System.Windows.Forms.ComboBox
		Me.Command5 = New System.Windows.Forms.Button
		Me.Text707 = New System.Windows.Forms.TextBox
		Me.Combo17 = New System.Windows.Forms.ComboBox
		Me.Text5 = New System.Windows.Forms.TextBox
		Me.Text6 = New System.Windows.Forms.MaskedTextBox
		Me.Text56 = New System.Windows.Forms.TextBox
		Me.txtTime = New System.Windows.Forms.MaskedTextBox
		Me.Label4 = New System.Windows.Forms.Label
		Me.Button1 = New System.Windows.Forms.Button
		Me._LabelShow_28 = New System.Windows.Forms.Label
		Me.Label35 = New System.Windows.Forms.Label
		Me.Label37 = New System.Windows.Forms.Label
		Me.lblMfpCommunityUpload = New System.Windows.Forms.Label
		Me.lblMfpWhatsapp = New System.Windows.Forms.Label
		Me.Label41 = New System.Windows.Forms.Label
		Me.Label11 = New System.Windows.Forms.Label
		Me.Label12 = New System.Windows.Forms.Label
		Me.Label27 = New System.Windows.Forms.Label
		Me.Text55 = New System.Windows.Forms.TextBox
		Me.Text8 = New System.Windows.Forms.TextBox
		Me.TextPrd = New System.Windows.Forms.TextBox
		Me.txtBatchToPrint2 = New System.Windows.Forms.TextBox
		Me.TextParty = New System.Windows.Forms.TextBox
		Me.txtStripBoxLocation = New System.Windows.Forms.TextBox
		Me.Text23 = New System.Windows.Forms.TextBox
		Me.txtExpPrint = New System.Windows.Forms.MaskedTextBox
		Me.txtDiscCode = New System.Windows.Forms.TextBox
		Me.Textprddetail = New System.Windows.Forms.TextBox
		Me.Label51 = New System.Windows.Forms.Label
		Me.btnViewCurrencyBox = New System.Windows.Forms.Button
		Me.BtnSearchText2 = New System.Windows.Forms.Button
		Me.FLX3 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
		Me.Text17 = New System.Windows.Forms.TextBox
		Me.Text16 = New System.Windows.Forms.TextBox
		Me._txtDiscCommon_7 = New System.Windows.Forms.TextBox
		Me._txtDiscCommon_6 = New System.Windows.Forms.TextBox
		Me._txtDiscCommon_5 = New System.Windows.Forms.TextBox
		Me._txtDiscCommon_4 = New System.Windows.Forms.TextBox
		Me._Frame1_3 = New System.Windows.Forms.GroupBox
		Me._LabelShow_40 = New System.Windows.Forms.Label
		Me._Frame1_2 = New System.Windows.Forms.GroupBox
		Me._LabelShow_41 = New System.Windows.Forms.Label
		Me._LabelShow_42 = New System.Windows.Forms.Label
		Me._LabelShow_48 = New System.Windows.Forms.Label
		Me._LabelShow_43 = New System.Windows.Forms.Label
		Me._LabelShow_47 = New System.Windows.Forms.Label
		Me._LabelShow_46 = New System.Windows.Forms.Label
		Me._LabelShow_45 = New System.Windows.Forms.Label
		Me.Frame7 = New System.Windows.Forms.GroupBox
		Me.txtEditText = New System.Windows.Forms.TextBox
		Me.Frame4 = New System.Windows.Forms.GroupBox
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.PmsUCPatient1 = New ELDETRO.pmsUCPatientDetail
		Me.Label2 = New System.Windows.Forms.Label
		Me.Text78 = New System.Windows.Forms.TextBox
		Me.txtPcode = New System.Windows.Forms.TextBox
		Me.txtMobileNo = New System.Windows.Forms.TextBox
		Me.btn_biometric = New System.Windows.Forms.Button
		Me.Text99 = New System.Windows.Forms.TextBox
		Me._LabelShow_36 = New System.Windows.Forms.Label
		Me._LabelShow_35 = New System.Windows.Forms.Label
		Me._LabelShow_34 = New System.Windows.Forms.Label
		Me._LabelShow_33 = New System.Windows.Forms.Label
		Me._LabelShow_32 = New System.Windows.Forms.Label
		Me.txtRefundAmount = New System.Windows.Forms.TextBox
		Me.asFrameF2 = New System.Windows.Forms.Panel
		Me.asGridQtyF2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
		Me.lblTitle = New System.Windows.Forms.Label
		Me.Label45 = New System.Windows.Forms.Label
		Me.lblLogo = New System.Windows.Forms.Label
		Me.Shape2 = New System.Windows.Forms.Label
		Me.Picture1 = New System.Windows.Forms.Panel
		Me.lblPartyPendingInfo = New System.Windows.Forms.Label
		Me.Check3 = New System.Windows.Forms.CheckBox
		Me.ConvGrid = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
		Me.Check2 = New System.Windows.Forms.CheckBox
		Me.Frame2 = New System.Windows.Forms.Panel
		Me.Label16 = New System.Windows.Forms.Label
		Me.Label54 = New System.Windows.Forms.Label
		Me.Label40 = New System.Windows.Forms.Label
		Me.Label25 = New System.Windows.Forms.Label
		Me.Label21 = New System.Windows.Forms.Label
		Me.Label76 = New System.Windows.Forms.Label
		Me.Label18 = New System.Windows.Forms.Label
		Me.Label17 = New System.Windows.Forms.Label
		Me.Label15 = New System.Windows.Forms.Label
		Me.Label13 = New System.Windows.Forms.Label
		Me.Label36 = New System.Windows.Forms.Label
		Me.Label63 = New System.Windows.Forms.Label
		Me._Label73_0 = New System.Windows.Forms.Label
		Me._Label73_1 = New System.Windows.Forms.Label
		Me.Label57 = New System.Windows.Forms.Label
		Me.Label60 = New System.Windows.Forms.Label
		Me.Label56 = New System.Windows.Forms.Label
		Me.Label44 = New System.Windows.Forms.Label
		Me.Label26 = New System.Windows.Forms.Label
		Me.Label24 = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me.Label20 = New System.Windows.Forms.Label
		Me.Label59 = New System.Windows.Forms.Label
		Me.Label61 = New System.Windows.Forms.Label
		Me.Label70 = New System.Windows.Forms.Label
		Me._Label72_0 = New System.Windows.Forms.Label
		Me._Label72_1 = New System.Windows.Forms.Label
		Me._lblTotCases_1 = New System.Windows.Forms.Label
		Me.Frame6 = New System.Windows.Forms.Panel
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me.Frame5 = New System.Windows.Forms.GroupBox
		Me.lblExpPrint = New System.Windows.Forms.Label
		Me.PmsUCMultiUnit1 = New ELDETRO.pmsUCMultiUnit
		Me.Frame8 = New System.Windows.Forms.GroupBox
		Me.Label32 = New System.Windows.Forms.Label
		Me.Text22 = New System.Windows.Forms.TextBox
		Me._Label80_5 = New System.Windows.Forms.Label
		Me.pnlLoading = New System.Windows.Forms.Panel
		Me.Label3 = New System.Windows.Forms.Label
		Me._Label1_0 = New System.Windows.Forms.Label
		Me._txtRatelabel_0 = New System.Windows.Forms.TextBox
		Me._Label80_7 = New System.Windows.Forms.Label
		Me._Frame1_0 = New System.Windows.Forms.GroupBox
		Me._LabelShow_31 = New System.Windows.Forms.Label
		Me.ListGrid = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
		Me._Label80_4 = New System.Windows.Forms.Label
		Me._LabelShow_20 = New System.Windows.Forms.Label
		Me._Label80_6 = New System.Windows.Forms.Label
		Me._Label1_1 = New System.Windows.Forms.Label
		Me._LabelShow_30 = New System.Windows.Forms.Label
		Me.Check8 = New System.Windows.Forms.CheckBox
		Me.Text70 = New System.Windows.Forms.TextBox
		Me.Label38 = New System.Windows.Forms.Label
		Me._txtMaskBox_0 = New System.Windows.Forms.MaskedTextBox
		Me.Label300 = New System.Windows.Forms.Label
		Me._LabelShow_5 = New System.Windows.Forms.Label
		Me._Shape6_1 = New System.Windows.Forms.Label
		Me._Shape6_0 = New System.Windows.Forms.Label
		Me._LabelShow_26 = New System.Windows.Forms.Label
		Me._LabelShow_25 = New System.Windows.Forms.Label
		Me._LabelShow_24 = New System.Windows.Forms.Label
		Me._LabelShow_22 = New System.Windows.Forms.Label
		Me._LabelShow_21 = New System.Windows.Forms.Label
		Me._LabelShow_23 = New System.Windows.Forms.Label
		Me._lblTotCases_0 = New System.Windows.Forms.Label
		Me.Label86 = New System.Windows.Forms.Label
		Me._LabelShow_8 = New System.Windows.Forms.Label
		Me._LabelShow_7 = New System.Windows.Forms.Label
		Me._LabelShow_6 = New System.Windows.Forms.Label
		Me._LabelShow_4 = New System.Windows.Forms.Label
		Me._LabelShow_3 = New System.Windows.Forms.Label
		Me._LabelShow_2 = New System.Windows.Forms.Label
		Me.Label49 = New System.Windows.Forms.Label
		Me.Label31 = New System.Windows.Forms.Label
		Me.Label30 = New System.Windows.Forms.Label
		Me.Label64 = New System.Windows.Forms.Label
		Me.Label14 = New System.Windows.Forms.Label
		Me.Label69 = New System.Windows.Forms.Label
		Me.Label87 = New System.Windows.Forms.Label
		Me.Label84 = New System.Windows.Forms.Label
		Me.Label33 = New System.Windows.Forms.Label
		Me.Label29 = New System.Windows.Forms.Label
		Me.Label47 = New System.Windows.Forms.Label
		Me.Label9 = New System.Windows.Forms.Label
		Me.Label23 = New System.Windows.Forms.Label
		Me.Label39 = New System.Windows.Forms.Label
		Me.Shape4 = New System.Windows.Forms.Label
		Me._LabelShow_1 = New System.Windows.Forms.Label
		Me.txtFakeFocus = New System.Windows.Forms.TextBox
		Me.PmsSaleQuantityF2F3 = New ELDETRO.pmsSaleQuantityF2F3Detail
		Me.Combo19 = New System.Windows.Forms.ComboBox
		Me._FLX1_0 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
		Me.topInvMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
		Me.FLX2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
		Me._FLX1_1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
		Me._FLX1_2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
		Me._FLX1_3 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
		Me._FLX1_5 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
		Me.Frame9 = New System.Windows.Forms.GroupBox
		Me.txtTmpInv = New System.Windows.Forms.TextBox
		Me.ListBox1 = New System.Windows.Forms.PictureBox
		Me.lblSno = New System.Windows.Forms.Label
		Me.lblTime = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me._FLX1_6 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
		Me._FLX1_7 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
		Me._LabelShow_49 = New System.Windows.Forms.Label
		Me._LabelShow_38 = New System.Windows.Forms.Label
		Me._LabelShow_39 = New System.Windows.Forms.Label
		Me._LabelShow_37 = New System.Windows.Forms.Label
		Me._LabelShow_29 = New System.Windows.Forms.Label
		Me._LabelShow_27 = New System.Windows.Forms.Label
		Me._LabelShow_19 = New System.Windows.Forms.Label
		Me.lblPackConversion = New System.Windows.Forms.Label
		Me.Label333 = New System.Windows.Forms.Label
		Me.Label22 = New System.Windows.Forms.Label
		Me.Label19 = New System.Windows.Forms.Label
		Me._lblCurRate_19 = New System.Windows.Forms.Label
		Me.lblScheme1 = New System.Windows.Forms.Label
		Me.lblGeneralDiscount = New System.Windows.Forms.Label
		Me._LabelShow_0 = New System.Windows.Forms.Label
		Me.Label34 = New System.Windows.Forms.Label
		Me.LabelAdj = New System.Windows.Forms.Label
		Me.Command22 = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
		Me.FLX1 = New AxMSHFlexGridArray.AxMSHFlexGridArray(Me.components)
		Me._FLX1_4 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
		Me.Frame1 = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
		Me.Label1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label150 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label72 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label73 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label80 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.LabelShow = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Shape6 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.lblCurRate = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.lblPrdName = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.lblSalesReturnClose = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.lblTotCases = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.txtCommon = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.txtDiscCommon = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.txtMaskBox = New Microsoft.VisualBasic.Compatibility.VB6.MaskedTextBoxArray(Me.components)
		Me.txtRatelabel = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.CntxMenuParameter = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.tsmCustInfo = New System.Windows.Forms.ToolStripMenuItem
		Me.tsmCustInfoTopInv = New System.Windows.Forms.ToolStripMenuItem
		Me.tsmCustInfoPrdLifting = New System.Windows.Forms.ToolStripMenuItem
		Me.tsmCustInfoSimilarPrd = New System.Windows.Forms.ToolStripMenuItem
		Me.ParametersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.DoNotClearSalesmanNameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.FirstFocusOnConv1MultiDiscountToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.DoNotResetInvoiceDateAfterAcceptToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
		Me.bgwParty = New System.ComponentModel.BackgroundWorker
		Me.bgwProduct = New System.ComponentModel.BackgroundWorker
		Me.BGPartyChangeWorker1 = New System.ComponentModel.BackgroundWorker
		Me.bgwParty2 = New System.ComponentModel.BackgroundWorker
		Me.txtQuotNo = New System.Windows.Forms.TextBox
		Me.txtQuotNoDe = New System.Windows.Forms.TextBox
		Me.pnlFeaturesInfo = New System.Windows.Forms.Panel
		Me.dgInfo = New System.Windows.Forms.DataGridView
		Me.Label10 = New System.Windows.Forms.Label
		Me.tmrMFP = New System.Windows.Forms.Timer(Me.components)
		Me.bgwMFP = New System.ComponentModel.BackgroundWorker
		Me.pnlTopInv = New System.Windows.Forms.Panel
		Me.Label46 = New System.Windows.Forms.Label
		Me.dgTopInv = New System.Windows.Forms.DataGridView
		Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column8 = New System.Windows.Forms.DataGridViewLinkColumn
		Me.Column9 = New System.Windows.Forms.DataGridViewLinkColumn
		Me.Column10 = New System.Windows.Forms.DataGridViewLinkColumn
		Me.pnlMostFreqPrd = New System.Windows.Forms.Panel
		Me.Label48 = New System.Windows.Forms.Label
		Me.dgMFP = New System.Windows.Forms.DataGridView
		Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.pnlSimilarPrd = New System.Windows.Forms.Panel
		Me.Label50 = New System.Windows.Forms.Label
		Me.dgSimilarPrd = New System.Windows.Forms.DataGridView
		Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.tmrLifting = New System.Windows.Forms.Timer(Me.components)
		Me.tmfQtyF2 = New System.Windows.Forms.Timer(Me.components)
		Me.NotifyIconCommon = New System.Windows.Forms.NotifyIcon(Me.components)
		Me.Button2 = New System.Windows.Forms.Button
		Me.lblDrillDown = New System.Windows.Forms.Label
		Me.txtProdPos = New System.Windows.Forms.TextBox
		Me.lblUnitNo = New System.Windows.Forms.Label
		Me.lblPack = New System.Windows.Forms.Label
		Me.lblOrderQty = New System.Windows.Forms.Label
		Me.pnalTaxClassification = New System.Windows.Forms.Panel
		Me.dg = New System.Windows.Forms.DataGridView
		Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn
		CType(Me.FLX3, System.ComponentModel.ISupportInitialize).BeginInit()
		Me._Frame1_3.SuspendLayout()
		Me._Frame1_2.SuspendLayout()
		Me.Frame7.SuspendLayout()
		Me.Frame4.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.asFrameF2.SuspendLayout()
		CType(Me.asGridQtyF2, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Picture1.SuspendLayout()
		CType(Me.ConvGrid, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Frame2.SuspendLayout()
		Me.Frame6.SuspendLayout()
		Me.Frame5.SuspendLayout()
		Me.Frame8.SuspendLayout()
		Me.pnlLoading.SuspendLayout()
		Me._Frame1_0.SuspendLayout()
		CType(Me.ListGrid, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._FLX1_0, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.topInvMenu.SuspendLayout()
		CType(Me.FLX2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._FLX1_1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._FLX1_2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._FLX1_3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._FLX1_5, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Frame9.SuspendLayout()
		CType(Me.ListBox1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._FLX1_6, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._FLX1_7, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Command22, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.FLX1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._FLX1_4, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Frame1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label150, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label72, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label73, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label80, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.LabelShow, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Shape6, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblCurRate, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblPrdName, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblSalesReturnClose, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lblTotCases, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtCommon, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtDiscCommon, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtMaskBox, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtRatelabel, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.CntxMenuParameter.SuspendLayout()
		Me.pnlFeaturesInfo.SuspendLayout()
		CType(Me.dgInfo, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.pnlTopInv.SuspendLayout()
		CType(Me.dgTopInv, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.pnlMostFreqPrd.SuspendLayout()
		CType(Me.dgMFP, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.pnlSimilarPrd.SuspendLayout()
		CType(Me.dgSimilarPrd, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.pnalTaxClassification.SuspendLayout()
		CType(Me.dg, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'ToolTip1
		'
		Me.ToolTip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.ToolTip1.IsBalloon = True
		Me.ToolTip1.OwnerDraw = True
		Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
		Me.ToolTip1.ToolTipTitle = "SALE"
		'
		'_txtDiscCommon_0
		'
		Me._txtDiscCommon_0.AcceptsReturn = True
		Me._txtDiscCommon_0.BackColor = System.Drawing.SystemColors.Window
		Me._txtDiscCommon_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtDiscCommon_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtDiscCommon_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_0, CType(0, Short))
		Me._txtDiscCommon_0.Location = New System.Drawing.Point(23, 26)
		Me._txtDiscCommon_0.MaxLength = 30
		Me._txtDiscCommon_0.Name = "_txtDiscCommon_0"
		Me._txtDiscCommon_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtDiscCommon_0.Size = New System.Drawing.Size(44, 22)
		Me._txtDiscCommon_0.TabIndex = 1
		Me._txtDiscCommon_0.TabStop = False
		Me._txtDiscCommon_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me._txtDiscCommon_0, "Discount1 Amount")
		'
		'_txtDiscCommon_1
		'
		Me._txtDiscCommon_1.AcceptsReturn = True
		Me._txtDiscCommon_1.BackColor = System.Drawing.SystemColors.Window
		Me._txtDiscCommon_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtDiscCommon_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtDiscCommon_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_1, CType(1, Short))
		Me._txtDiscCommon_1.Location = New System.Drawing.Point(70, 26)
		Me._txtDiscCommon_1.MaxLength = 30
		Me._txtDiscCommon_1.Name = "_txtDiscCommon_1"
		Me._txtDiscCommon_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtDiscCommon_1.Size = New System.Drawing.Size(50, 22)
		Me._txtDiscCommon_1.TabIndex = 3
		Me._txtDiscCommon_1.TabStop = False
		Me._txtDiscCommon_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me._txtDiscCommon_1, "Discount2 Amount")
		'
		'_txtDiscCommon_2
		'
		Me._txtDiscCommon_2.AcceptsReturn = True
		Me._txtDiscCommon_2.BackColor = System.Drawing.SystemColors.Window
		Me._txtDiscCommon_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtDiscCommon_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtDiscCommon_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_2, CType(2, Short))
		Me._txtDiscCommon_2.Location = New System.Drawing.Point(123, 26)
		Me._txtDiscCommon_2.MaxLength = 30
		Me._txtDiscCommon_2.Name = "_txtDiscCommon_2"
		Me._txtDiscCommon_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtDiscCommon_2.Size = New System.Drawing.Size(46, 22)
		Me._txtDiscCommon_2.TabIndex = 5
		Me._txtDiscCommon_2.TabStop = False
		Me._txtDiscCommon_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me._txtDiscCommon_2, "Discount3 Amount")
		'
		'_txtDiscCommon_3
		'
		Me._txtDiscCommon_3.AcceptsReturn = True
		Me._txtDiscCommon_3.BackColor = System.Drawing.SystemColors.Window
		Me._txtDiscCommon_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtDiscCommon_3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtDiscCommon_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_3, CType(3, Short))
		Me._txtDiscCommon_3.Location = New System.Drawing.Point(172, 25)
		Me._txtDiscCommon_3.MaxLength = 30
		Me._txtDiscCommon_3.Name = "_txtDiscCommon_3"
		Me._txtDiscCommon_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtDiscCommon_3.Size = New System.Drawing.Size(52, 22)
		Me._txtDiscCommon_3.TabIndex = 7
		Me._txtDiscCommon_3.TabStop = False
		Me._txtDiscCommon_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me._txtDiscCommon_3, "Discount4 Amount")
		'
		'_LabelShow_44
		'
		Me._LabelShow_44.AutoSize = True
		Me._LabelShow_44.BackColor = System.Drawing.Color.Transparent
		Me._LabelShow_44.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._LabelShow_44.ForeColor = System.Drawing.Color.Blue
		Me.LabelShow.SetIndex(Me._LabelShow_44, CType(44, Short))
		Me._LabelShow_44.Location = New System.Drawing.Point(203, -6)
		Me._LabelShow_44.Name = "_LabelShow_44"
		Me._LabelShow_44.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LabelShow_44.Size = New System.Drawing.Size(15, 16)
		Me._LabelShow_44.TabIndex = 0
		Me._LabelShow_44.Text = "x"
		Me.ToolTip1.SetToolTip(Me._LabelShow_44, "Click Here To Hide Amount Section.")
		'
		'_Command22_2
		'
		Me._Command22_2.BackColor = System.Drawing.Color.Lime
		Me._Command22_2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me._Command22_2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Command22_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command22.SetIndex(Me._Command22_2, CType(2, Short))
		Me._Command22_2.Location = New System.Drawing.Point(3, 30)
		Me._Command22_2.Name = "_Command22_2"
		Me._Command22_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command22_2.Size = New System.Drawing.Size(99, 19)
		Me._Command22_2.TabIndex = 14
		Me._Command22_2.TabStop = False
		Me._Command22_2.Text = "Additiona&l Info"
		Me.ToolTip1.SetToolTip(Me._Command22_2, "Click here to enter Addition Information.")
		Me._Command22_2.UseVisualStyleBackColor = False
		'
		'_Command22_1
		'
		Me._Command22_1.BackColor = System.Drawing.Color.Lime
		Me._Command22_1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me._Command22_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Command22_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command22.SetIndex(Me._Command22_1, CType(1, Short))
		Me._Command22_1.Location = New System.Drawing.Point(3, 9)
		Me._Command22_1.Name = "_Command22_1"
		Me._Command22_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command22_1.Size = New System.Drawing.Size(99, 21)
		Me._Command22_1.TabIndex = 13
		Me._Command22_1.TabStop = False
		Me._Command22_1.Text = "Document &Info"
		Me.ToolTip1.SetToolTip(Me._Command22_1, "Click here to enter Document Related informations.")
		Me._Command22_1.UseVisualStyleBackColor = False
		'
		'TextOrd
		'
		Me.TextOrd.AcceptsReturn = True
		Me.TextOrd.BackColor = System.Drawing.SystemColors.Window
		Me.TextOrd.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextOrd.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TextOrd.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TextOrd.Location = New System.Drawing.Point(24, 13)
		Me.TextOrd.MaxLength = 0
		Me.TextOrd.Name = "TextOrd"
		Me.TextOrd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TextOrd.Size = New System.Drawing.Size(38, 20)
		Me.TextOrd.TabIndex = 173
		Me.ToolTip1.SetToolTip(Me.TextOrd, "Enter LR/TR/RR No.")
		Me.TextOrd.Visible = False
		'
		'_txtDiscCommon_16
		'
		Me._txtDiscCommon_16.AcceptsReturn = True
		Me._txtDiscCommon_16.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._txtDiscCommon_16.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtDiscCommon_16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtDiscCommon_16.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_16, CType(16, Short))
		Me._txtDiscCommon_16.Location = New System.Drawing.Point(7, 15)
		Me._txtDiscCommon_16.MaxLength = 30
		Me._txtDiscCommon_16.Name = "_txtDiscCommon_16"
		Me._txtDiscCommon_16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtDiscCommon_16.Size = New System.Drawing.Size(10, 22)
		Me._txtDiscCommon_16.TabIndex = 341
		Me._txtDiscCommon_16.TabStop = False
		Me.ToolTip1.SetToolTip(Me._txtDiscCommon_16, "State Name")
		Me._txtDiscCommon_16.Visible = False
		'
		'Text3
		'
		Me.Text3.AcceptsReturn = True
		Me.Text3.BackColor = System.Drawing.SystemColors.Window
		Me.Text3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text3.Location = New System.Drawing.Point(338, 39)
		Me.Text3.MaxLength = 50
		Me.Text3.Name = "Text3"
		Me.Text3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text3.Size = New System.Drawing.Size(254, 22)
		Me.Text3.TabIndex = 9
		Me.Text3.TabStop = False
		Me.ToolTip1.SetToolTip(Me.Text3, "Shows The Address, City Of The Party.")
		'
		'cbShift
		'
		Me.cbShift.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.cbShift.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cbShift.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cbShift.Location = New System.Drawing.Point(538, 64)
		Me.cbShift.Name = "cbShift"
		Me.cbShift.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbShift.Size = New System.Drawing.Size(54, 20)
		Me.cbShift.TabIndex = 11
		Me.cbShift.Text = "Shift"
		Me.ToolTip1.SetToolTip(Me.cbShift, "Check True/Tick If Want To Make Shift Evening." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " (False=Morning, True=Evening)")
		Me.cbShift.UseVisualStyleBackColor = False
		Me.cbShift.Visible = False
		'
		'_txtCommon_4
		'
		Me._txtCommon_4.AcceptsReturn = True
		Me._txtCommon_4.BackColor = System.Drawing.SystemColors.Window
		Me._txtCommon_4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtCommon_4.Enabled = False
		Me._txtCommon_4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtCommon_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCommon.SetIndex(Me._txtCommon_4, CType(4, Short))
		Me._txtCommon_4.Location = New System.Drawing.Point(399, 15)
		Me._txtCommon_4.MaxLength = 30
		Me._txtCommon_4.Name = "_txtCommon_4"
		Me._txtCommon_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtCommon_4.Size = New System.Drawing.Size(130, 22)
		Me._txtCommon_4.TabIndex = 9
		Me.ToolTip1.SetToolTip(Me._txtCommon_4, "State Name")
		'
		'chSendSMS
		'
		Me.chSendSMS.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.chSendSMS.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chSendSMS.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chSendSMS.Location = New System.Drawing.Point(826, 62)
		Me.chSendSMS.Name = "chSendSMS"
		Me.chSendSMS.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chSendSMS.Size = New System.Drawing.Size(75, 23)
		Me.chSendSMS.TabIndex = 287
		Me.chSendSMS.TabStop = False
		Me.chSendSMS.Text = "USE SMS"
		Me.ToolTip1.SetToolTip(Me.chSendSMS, "Check TRUE if want to Send SMS or Check FALSE if do not want to send sms.")
		Me.chSendSMS.UseVisualStyleBackColor = False
		'
		'_Command22_0
		'
		Me._Command22_0.BackColor = System.Drawing.Color.Lime
		Me._Command22_0.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me._Command22_0.Font = New System.Drawing.Font("Webdings", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
		Me._Command22_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command22.SetIndex(Me._Command22_0, CType(0, Short))
		Me._Command22_0.Location = New System.Drawing.Point(344, 14)
		Me._Command22_0.Name = "_Command22_0"
		Me._Command22_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Command22_0.Size = New System.Drawing.Size(24, 22)
		Me._Command22_0.TabIndex = 12
		Me._Command22_0.TabStop = False
		Me._Command22_0.Text = "2"
		Me.ToolTip1.SetToolTip(Me._Command22_0, "To Add New Party Click Here")
		Me._Command22_0.UseVisualStyleBackColor = False
		'
		'Text2
		'
		Me.Text2.AcceptsReturn = True
		Me.Text2.BackColor = System.Drawing.SystemColors.Window
		Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text2.Location = New System.Drawing.Point(4, 39)
		Me.Text2.MaxLength = 50
		Me.Text2.Name = "Text2"
		Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text2.Size = New System.Drawing.Size(142, 21)
		Me.Text2.TabIndex = 7
		Me.Text2.TabStop = False
		Me.ToolTip1.SetToolTip(Me.Text2, "Shows The DL No.")
		'
		'_txtCommon_5
		'
		Me._txtCommon_5.AcceptsReturn = True
		Me._txtCommon_5.BackColor = System.Drawing.SystemColors.Window
		Me._txtCommon_5.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtCommon_5.Enabled = False
		Me._txtCommon_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtCommon_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCommon.SetIndex(Me._txtCommon_5, CType(5, Short))
		Me._txtCommon_5.Location = New System.Drawing.Point(759, 69)
		Me._txtCommon_5.MaxLength = 0
		Me._txtCommon_5.Name = "_txtCommon_5"
		Me._txtCommon_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtCommon_5.Size = New System.Drawing.Size(63, 20)
		Me._txtCommon_5.TabIndex = 300
		Me._txtCommon_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me._txtCommon_5, "Total Poldari Amount (Sum of all product wise POLDARI amount)")
		Me._txtCommon_5.Visible = False
		'
		'Label43
		'
		Me.Label43.BackColor = System.Drawing.SystemColors.Control
		Me.Label43.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label43.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label43.Location = New System.Drawing.Point(778, 15)
		Me.Label43.Name = "Label43"
		Me.Label43.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label43.Size = New System.Drawing.Size(122, 21)
		Me.Label43.TabIndex = 171
		Me.Label43.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.ToolTip1.SetToolTip(Me.Label43, "Current Balance For Party. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Red Color For  Exceeding The Limit.")
		'
		'Label65
		'
		Me.Label65.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.Label65.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label65.ForeColor = System.Drawing.Color.Black
		Me.Label65.Location = New System.Drawing.Point(584, 15)
		Me.Label65.Name = "Label65"
		Me.Label65.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label65.Size = New System.Drawing.Size(133, 21)
		Me.Label65.TabIndex = 170
		Me.ToolTip1.SetToolTip(Me.Label65, "TIN-VAT number of the party.")
		'
		'Label42
		'
		Me.Label42.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label42.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label42.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label42.Location = New System.Drawing.Point(718, 15)
		Me.Label42.Name = "Label42"
		Me.Label42.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label42.Size = New System.Drawing.Size(58, 21)
		Me.Label42.TabIndex = 102
		Me.Label42.Text = "Cur. Bal."
		Me.ToolTip1.SetToolTip(Me.Label42, "Current Balance For Party")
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
		Me._txtCommon_6.Location = New System.Drawing.Point(1197, 466)
		Me._txtCommon_6.MaxLength = 0
		Me._txtCommon_6.Name = "_txtCommon_6"
		Me._txtCommon_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtCommon_6.Size = New System.Drawing.Size(203, 22)
		Me._txtCommon_6.TabIndex = 304
		Me.ToolTip1.SetToolTip(Me._txtCommon_6, "State Name")
		Me._txtCommon_6.Visible = False
		'
		'_txtCommon_3
		'
		Me._txtCommon_3.AcceptsReturn = True
		Me._txtCommon_3.BackColor = System.Drawing.SystemColors.Window
		Me._txtCommon_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtCommon_3.Enabled = False
		Me._txtCommon_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtCommon_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCommon.SetIndex(Me._txtCommon_3, CType(3, Short))
		Me._txtCommon_3.Location = New System.Drawing.Point(1159, 516)
		Me._txtCommon_3.MaxLength = 0
		Me._txtCommon_3.Name = "_txtCommon_3"
		Me._txtCommon_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtCommon_3.Size = New System.Drawing.Size(74, 20)
		Me._txtCommon_3.TabIndex = 286
		Me._txtCommon_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me._txtCommon_3, "Total Poldari Amount (Sum of all product wise POLDARI amount)")
		Me._txtCommon_3.Visible = False
		'
		'_txtCommon_2
		'
		Me._txtCommon_2.AcceptsReturn = True
		Me._txtCommon_2.BackColor = System.Drawing.SystemColors.Window
		Me._txtCommon_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtCommon_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtCommon_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCommon.SetIndex(Me._txtCommon_2, CType(2, Short))
		Me._txtCommon_2.Location = New System.Drawing.Point(924, 452)
		Me._txtCommon_2.MaxLength = 0
		Me._txtCommon_2.Name = "_txtCommon_2"
		Me._txtCommon_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtCommon_2.Size = New System.Drawing.Size(46, 20)
		Me._txtCommon_2.TabIndex = 282
		Me._txtCommon_2.TabStop = False
		Me.ToolTip1.SetToolTip(Me._txtCommon_2, "Enter Poldari Rate/Pcs")
		Me._txtCommon_2.Visible = False
		'
		'_txtCommon_1
		'
		Me._txtCommon_1.AcceptsReturn = True
		Me._txtCommon_1.BackColor = System.Drawing.SystemColors.Window
		Me._txtCommon_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtCommon_1.Enabled = False
		Me._txtCommon_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtCommon_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCommon.SetIndex(Me._txtCommon_1, CType(1, Short))
		Me._txtCommon_1.Location = New System.Drawing.Point(1083, 516)
		Me._txtCommon_1.MaxLength = 0
		Me._txtCommon_1.Name = "_txtCommon_1"
		Me._txtCommon_1.ReadOnly = True
		Me._txtCommon_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtCommon_1.Size = New System.Drawing.Size(74, 20)
		Me._txtCommon_1.TabIndex = 281
		Me._txtCommon_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me._txtCommon_1, "Total Product Wise Poldari Amount (Poldari Rate X Quantity of Batch)")
		Me._txtCommon_1.Visible = False
		'
		'_txtCommon_0
		'
		Me._txtCommon_0.AcceptsReturn = True
		Me._txtCommon_0.BackColor = System.Drawing.SystemColors.Window
		Me._txtCommon_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtCommon_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtCommon_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtCommon.SetIndex(Me._txtCommon_0, CType(0, Short))
		Me._txtCommon_0.Location = New System.Drawing.Point(1035, 516)
		Me._txtCommon_0.MaxLength = 0
		Me._txtCommon_0.Name = "_txtCommon_0"
		Me._txtCommon_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtCommon_0.Size = New System.Drawing.Size(46, 20)
		Me._txtCommon_0.TabIndex = 55
		Me._txtCommon_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me._txtCommon_0, "Enter Poldari Rate/Pcs")
		Me._txtCommon_0.Visible = False
		'
		'Text34
		'
		Me.Text34.AcceptsReturn = True
		Me.Text34.BackColor = System.Drawing.SystemColors.Window
		Me.Text34.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text34.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text34.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text34.Location = New System.Drawing.Point(603, 340)
		Me.Text34.MaxLength = 20
		Me.Text34.Name = "Text34"
		Me.Text34.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text34.Size = New System.Drawing.Size(38, 20)
		Me.Text34.TabIndex = 183
		Me.ToolTip1.SetToolTip(Me.Text34, "Excise Amount (Charged in Purchase)")
		Me.Text34.Visible = False
		'
		'Command10
		'
		Me.Command10.BackColor = System.Drawing.Color.Lime
		Me.Command10.Enabled = False
		Me.Command10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command10.Location = New System.Drawing.Point(60, 28)
		Me.Command10.Name = "Command10"
		Me.Command10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command10.Size = New System.Drawing.Size(60, 25)
		Me.Command10.TabIndex = 296
		Me.Command10.Text = "Ca&ncel"
		Me.ToolTip1.SetToolTip(Me.Command10, "To Cancel Current Bill(Invoice) No.")
		Me.Command10.UseVisualStyleBackColor = False
		'
		'Command7
		'
		Me.Command7.BackColor = System.Drawing.Color.Lime
		Me.Command7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command7.Location = New System.Drawing.Point(174, 2)
		Me.Command7.Name = "Command7"
		Me.Command7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command7.Size = New System.Drawing.Size(60, 25)
		Me.Command7.TabIndex = 298
		Me.Command7.Text = "Ad&Just"
		Me.ToolTip1.SetToolTip(Me.Command7, "Payment Adjustment Through Invoice (All Outstanding Invoice Will Be Shown).")
		Me.Command7.UseVisualStyleBackColor = False
		Me.Command7.Visible = False
		'
		'Command17
		'
		Me.Command17.BackColor = System.Drawing.Color.Lime
		Me.Command17.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command17.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command17.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command17.Location = New System.Drawing.Point(2, 28)
		Me.Command17.Name = "Command17"
		Me.Command17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command17.Size = New System.Drawing.Size(57, 25)
		Me.Command17.TabIndex = 295
		Me.Command17.Text = "&Delete"
		Me.ToolTip1.SetToolTip(Me.Command17, "Delete Selected Invoice.")
		Me.Command17.UseVisualStyleBackColor = False
		'
		'Command18
		'
		Me.Command18.BackColor = System.Drawing.Color.Lime
		Me.Command18.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command18.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command18.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command18.Location = New System.Drawing.Point(174, 28)
		Me.Command18.Name = "Command18"
		Me.Command18.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command18.Size = New System.Drawing.Size(60, 25)
		Me.Command18.TabIndex = 297
		Me.Command18.Text = "&Q Print"
		Me.ToolTip1.SetToolTip(Me.Command18, "Quick Accept / Modify & Print Selected Invoice. [No. Questions}")
		Me.Command18.UseVisualStyleBackColor = False
		'
		'Command3
		'
		Me.Command3.BackColor = System.Drawing.Color.Lime
		Me.Command3.CausesValidation = False
		Me.Command3.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command3.Location = New System.Drawing.Point(121, 28)
		Me.Command3.Name = "Command3"
		Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command3.Size = New System.Drawing.Size(52, 25)
		Me.Command3.TabIndex = 87
		Me.Command3.Text = "&Close"
		Me.ToolTip1.SetToolTip(Me.Command3, "Close To Invoice Without Accepting Alteration.")
		Me.Command3.UseVisualStyleBackColor = False
		'
		'Command4
		'
		Me.Command4.BackColor = System.Drawing.Color.Lime
		Me.Command4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command4.Location = New System.Drawing.Point(2, 2)
		Me.Command4.Name = "Command4"
		Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command4.Size = New System.Drawing.Size(102, 25)
		Me.Command4.TabIndex = 85
		Me.Command4.Text = "Accept &Print"
		Me.ToolTip1.SetToolTip(Me.Command4, "Accept & Print To Invoice.")
		Me.Command4.UseVisualStyleBackColor = False
		'
		'Command2
		'
		Me.Command2.BackColor = System.Drawing.Color.Lime
		Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command2.Location = New System.Drawing.Point(105, 2)
		Me.Command2.Name = "Command2"
		Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command2.Size = New System.Drawing.Size(68, 25)
		Me.Command2.TabIndex = 86
		Me.Command2.Text = "&Accept"
		Me.ToolTip1.SetToolTip(Me.Command2, "Accept To Invoice.")
		Me.Command2.UseVisualStyleBackColor = False
		'
		'_txtDiscCommon_15
		'
		Me._txtDiscCommon_15.AcceptsReturn = True
		Me._txtDiscCommon_15.BackColor = System.Drawing.SystemColors.Window
		Me._txtDiscCommon_15.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtDiscCommon_15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._txtDiscCommon_15.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_15, CType(15, Short))
		Me._txtDiscCommon_15.Location = New System.Drawing.Point(170, 36)
		Me._txtDiscCommon_15.MaxLength = 30
		Me.InitializeComponentPart2()
		Me.InitializeComponentPart3()
		Me.InitializeComponentPart4()
		Me.InitializeComponentPart5()
		Me.InitializeComponentPart6()
	End Sub

#End Region
    Friend WithEvents _FLX1_4 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
End Class
