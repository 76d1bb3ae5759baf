Partial Class Sk_FrmPara
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
        <System.Diagnostics.DebuggerStepThrough()>
        Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.txtshowcurrentbal = New System.Windows.Forms.TextBox
		Me._cmbProdOrder_6 = New System.Windows.Forms.ComboBox
		Me._cmbProdOrder_5 = New System.Windows.Forms.ComboBox
		Me._cmbProdOrder_4 = New System.Windows.Forms.ComboBox
		Me._cmbProdOrder_3 = New System.Windows.Forms.ComboBox
		Me._cmbProdOrder_2 = New System.Windows.Forms.ComboBox
		Me._ChkPartyPrintName_4 = New System.Windows.Forms.CheckBox
		Me._ChkPartyPrintName_3 = New System.Windows.Forms.CheckBox
		Me._ChkPartyPrintName_2 = New System.Windows.Forms.CheckBox
		Me._ChkPartyPrintName_1 = New System.Windows.Forms.CheckBox
		Me._cmbProdOrder_1 = New System.Windows.Forms.ComboBox
		Me.TxtProdSelection = New System.Windows.Forms.TextBox
		Me.TxtMedicinecode = New System.Windows.Forms.TextBox
		Me.TxtUsePartydetail = New System.Windows.Forms.TextBox
		Me._ChkPartyPrintName_0 = New System.Windows.Forms.CheckBox
		Me.ChkGodNegative = New System.Windows.Forms.CheckBox
		Me.ChkAutoSelectionVR = New System.Windows.Forms.CheckBox
		Me.ChkAutoAdjustment = New System.Windows.Forms.CheckBox
		Me.ChkAutoSelectionMR = New System.Windows.Forms.CheckBox
		Me.ChkInvoiceFormatSelection = New System.Windows.Forms.CheckBox
		Me.ChkGodown = New System.Windows.Forms.CheckBox
		Me.ChkNonmovingProduct = New System.Windows.Forms.CheckBox
		Me.txtOSDays = New System.Windows.Forms.TextBox
		Me.txtDec = New System.Windows.Forms.TextBox
		Me.txtExpDays = New System.Windows.Forms.TextBox
		Me.txtMarginMsg = New System.Windows.Forms.TextBox
		Me.txtMinMargin = New System.Windows.Forms.TextBox
		Me.txtDrStVal = New System.Windows.Forms.TextBox
		Me.txtOpStVal = New System.Windows.Forms.TextBox
		Me.txtCrStVal = New System.Windows.Forms.TextBox
		Me.txtClStVal = New System.Windows.Forms.TextBox
		Me.cmbRndVal = New System.Windows.Forms.ComboBox
		Me._cmbProdOrder_0 = New System.Windows.Forms.ComboBox
		Me.Chkuseexpdate = New System.Windows.Forms.CheckBox
		Me.Chkscrollexpiry = New System.Windows.Forms.CheckBox
		Me.Chkmasterlock = New System.Windows.Forms.CheckBox
		Me.Chkcomboascdec = New System.Windows.Forms.CheckBox
		Me.Chkdefaultmboxcancel = New System.Windows.Forms.CheckBox
		Me.Chkfreecalculationinfraction = New System.Windows.Forms.CheckBox
		Me.ChkmessageboxonschemeRNI = New System.Windows.Forms.CheckBox
		Me.fraScrlData = New System.Windows.Forms.GroupBox
		Me.optScrlData4 = New System.Windows.Forms.RadioButton
		Me.optScrlData3 = New System.Windows.Forms.RadioButton
		Me.optScrlData2 = New System.Windows.Forms.RadioButton
		Me.optScrlData1 = New System.Windows.Forms.RadioButton
		Me.Txtshowsaleperson = New System.Windows.Forms.TextBox
		Me.Comb3Disc = New System.Windows.Forms.ComboBox
		Me._cmbDistLock_3 = New System.Windows.Forms.ComboBox
		Me._cmbDistLock_2 = New System.Windows.Forms.ComboBox
		Me._cmbDistLock_1 = New System.Windows.Forms.ComboBox
		Me.TxtBookNo = New System.Windows.Forms.TextBox
		Me.TxtPvtMarkAuto = New System.Windows.Forms.TextBox
		Me.TxtSaleDefPcode = New System.Windows.Forms.TextBox
		Me.cmbSpftCtrl = New System.Windows.Forms.ComboBox
		Me.cmbAutoSchemeSale = New System.Windows.Forms.ComboBox
		Me.cmbDistStock = New System.Windows.Forms.ComboBox
		Me._cmbDistLock_0 = New System.Windows.Forms.ComboBox
		Me.cmbSshPurRate = New System.Windows.Forms.ComboBox
		Me.cmbSshNetRate = New System.Windows.Forms.ComboBox
		Me.TxtDis5 = New System.Windows.Forms.TextBox
		Me.TxtDis4 = New System.Windows.Forms.TextBox
		Me.TxtDis3 = New System.Windows.Forms.TextBox
		Me.TxtDis2 = New System.Windows.Forms.TextBox
		Me.TxtDis1 = New System.Windows.Forms.TextBox
		Me.ChkMultiuser = New System.Windows.Forms.CheckBox
		Me.Chkdiffmarginamount = New System.Windows.Forms.CheckBox
		Me.ChkVPurrate = New System.Windows.Forms.CheckBox
		Me.ChkSetfocusoninvno = New System.Windows.Forms.CheckBox
		Me.ChkSalesextrafield = New System.Windows.Forms.CheckBox
		Me.ChkStoponRsDisinsale = New System.Windows.Forms.CheckBox
		Me.ChkStopOnbillingon = New System.Windows.Forms.CheckBox
		Me.ChkStoponPartyAdd = New System.Windows.Forms.CheckBox
		Me.chknegativebilling = New System.Windows.Forms.CheckBox
		Me.chkstopontax = New System.Windows.Forms.CheckBox
		Me.chkDisTotal = New System.Windows.Forms.CheckBox
		Me.chkSautoShQtyF2 = New System.Windows.Forms.CheckBox
		Me.chkHotInfo = New System.Windows.Forms.CheckBox
		Me.chkVPurNet = New System.Windows.Forms.CheckBox
		Me.chkDiffMrpTrade = New System.Windows.Forms.CheckBox
		Me.chkDifSaleNetPurNet = New System.Windows.Forms.CheckBox
		Me.chkVDiffSalePur = New System.Windows.Forms.CheckBox
		Me.chkVDiffMrpSale = New System.Windows.Forms.CheckBox
		Me.chkVPurDis = New System.Windows.Forms.CheckBox
		Me.chkShSPurDetail = New System.Windows.Forms.CheckBox
		Me.chkShSMargin = New System.Windows.Forms.CheckBox
		Me.chkMaster = New System.Windows.Forms.CheckBox
		Me.chkSBatch = New System.Windows.Forms.CheckBox
		Me.chkRate = New System.Windows.Forms.CheckBox
		Me.chkVScheme = New System.Windows.Forms.CheckBox
		Me.chkVMarginPer = New System.Windows.Forms.CheckBox
		Me.chkDefCcredit = New System.Windows.Forms.CheckBox
		Me.chkVPurNetDis = New System.Windows.Forms.CheckBox
		Me.chkVDiffTradeSale = New System.Windows.Forms.CheckBox
		Me.chkVSaleNet = New System.Windows.Forms.CheckBox
		Me.chkFree = New System.Windows.Forms.CheckBox
		Me.chkMstTax = New System.Windows.Forms.CheckBox
		Me.chkCcredit = New System.Windows.Forms.CheckBox
		Me.chkOrderQty = New System.Windows.Forms.CheckBox
		Me.chkReplace = New System.Windows.Forms.CheckBox
		Me.Txtshowtoutsaleperson = New System.Windows.Forms.TextBox
		Me.Chktodefaultcashcredittout = New System.Windows.Forms.CheckBox
		Me.Txttdiststock = New System.Windows.Forms.TextBox
		Me.TxBatchtoPrint = New System.Windows.Forms.TextBox
		Me.TxSaleReportWord = New System.Windows.Forms.TextBox
		Me.TxPurReportWord = New System.Windows.Forms.TextBox
		Me.Chktostoponremarks = New System.Windows.Forms.CheckBox
		Me.Chktoautoshowqtyf2 = New System.Windows.Forms.CheckBox
		Me.Chktohotinfo = New System.Windows.Forms.CheckBox
		Me.Chktoautonetcalculation = New System.Windows.Forms.CheckBox
		Me.Chktoschemeautosale = New System.Windows.Forms.CheckBox
		Me.Chktopostinginreport = New System.Windows.Forms.CheckBox
		Me.Chktopostinginaccount = New System.Windows.Forms.CheckBox
		Me.Chktostoponbatchtoprint = New System.Windows.Forms.CheckBox
		Me.Chktostoponreplace = New System.Windows.Forms.CheckBox
		Me.Chktostoponfree = New System.Windows.Forms.CheckBox
		Me.Chktostoponextrafield = New System.Windows.Forms.CheckBox
		Me.Chktostoponmastertax = New System.Windows.Forms.CheckBox
		Me.Chktostoponcashcredit = New System.Windows.Forms.CheckBox
		Me.Chktostoponbatch = New System.Windows.Forms.CheckBox
		Me.Chktostopontax = New System.Windows.Forms.CheckBox
		Me.Chktostoponrate = New System.Windows.Forms.CheckBox
		Me.Chktostoponmaster = New System.Windows.Forms.CheckBox
		Me.TxtRoundedvaluepur = New System.Windows.Forms.TextBox
		Me.TxtStoponpurexcise = New System.Windows.Forms.TextBox
		Me.TxtPurrateStyle = New System.Windows.Forms.TextBox
		Me.ChkPurMastCheck = New System.Windows.Forms.CheckBox
		Me.ChkPautonetcalculation = New System.Windows.Forms.CheckBox
		Me.ChkstopOncompanypur = New System.Windows.Forms.CheckBox
		Me.ChkshowSalePurDis = New System.Windows.Forms.CheckBox
		Me.ChkShowSalePurNetDis = New System.Windows.Forms.CheckBox
		Me.ChkpurStopOnexp = New System.Windows.Forms.CheckBox
		Me.ChkPurStoponrate = New System.Windows.Forms.CheckBox
		Me.ChkPstopOnPurrate = New System.Windows.Forms.CheckBox
		Me.ChkStopOnPurTax = New System.Windows.Forms.CheckBox
		Me.ChkTAutoNetCalculation = New System.Windows.Forms.CheckBox
		Me.chkStopOnCompanyTin = New System.Windows.Forms.CheckBox
		Me.chkTinStopOnExp = New System.Windows.Forms.CheckBox
		Me.chktStoponTinRate = New System.Windows.Forms.CheckBox
		Me.chkTransferInStop = New System.Windows.Forms.CheckBox
		Me.chkStopOnTransferInTax = New System.Windows.Forms.CheckBox
		Me.chkTinPostingInAccount = New System.Windows.Forms.CheckBox
		Me.chkTinPostingInReport = New System.Windows.Forms.CheckBox
		Me.TxtNoTearSpace = New System.Windows.Forms.TextBox
		Me.ChkPageejectReport = New System.Windows.Forms.CheckBox
		Me.ChktearoffReport = New System.Windows.Forms.CheckBox
		Me.ChkTearOff = New System.Windows.Forms.CheckBox
		Me.ChkShowPrintEditMode = New System.Windows.Forms.CheckBox
		Me.ChkStoponBatchToPrint = New System.Windows.Forms.CheckBox
		Me.ChkCustomHeadReport = New System.Windows.Forms.CheckBox
		Me.txtBatchPname = New System.Windows.Forms.TextBox
		Me.txtTearSpaceReport = New System.Windows.Forms.TextBox
		Me.cmbDefPdestn = New System.Windows.Forms.ComboBox
		Me.cmbDefPmode = New System.Windows.Forms.ComboBox
		Me.txtRptLessDis = New System.Windows.Forms.TextBox
		Me.txTinRptWord = New System.Windows.Forms.TextBox
		Me.txTRptWord = New System.Windows.Forms.TextBox
		Me.txtOSage3 = New System.Windows.Forms.TextBox
		Me.txtOSage2 = New System.Windows.Forms.TextBox
		Me.txtOSage1 = New System.Windows.Forms.TextBox
		Me.TxtAppBatchChar = New System.Windows.Forms.TextBox
		Me.ChkAppBillSlipDeleteafterconv = New System.Windows.Forms.CheckBox
		Me.ChkAppBillSlipMultiWindow = New System.Windows.Forms.CheckBox
		Me.ChkAppShowBillSlipOption = New System.Windows.Forms.CheckBox
		Me.ChkAppShowCashDiscount = New System.Windows.Forms.CheckBox
		Me.ChkAppShowdiscountRs = New System.Windows.Forms.CheckBox
		Me.ChkStopOnAppbillSlip = New System.Windows.Forms.CheckBox
		Me.ChkAppDefBillSlip = New System.Windows.Forms.CheckBox
		Me.ChkApprateshowautoonqty = New System.Windows.Forms.CheckBox
		Me.TxtAppAutoconversion = New System.Windows.Forms.TextBox
		Me.ChkChallanshowbillslipoption = New System.Windows.Forms.CheckBox
		Me.TxtChallanAutoConversion = New System.Windows.Forms.TextBox
		Me.CmbCurrencyBox = New System.Windows.Forms.ComboBox
		Me.TxtReportFilePath = New System.Windows.Forms.TextBox
		Me.TxtDiscountPrintName = New System.Windows.Forms.TextBox
		Me.TxtProdDpackName = New System.Windows.Forms.TextBox
		Me.TxtProdUnitSizeName = New System.Windows.Forms.TextBox
		Me.TxtProdCasesName = New System.Windows.Forms.TextBox
		Me.txtbarcodeactive = New System.Windows.Forms.TextBox
		Me.chkbookmultidiscount = New System.Windows.Forms.CheckBox
		Me.chkdiststoponscheme = New System.Windows.Forms.CheckBox
		Me.chkpartytaxretailconv = New System.Windows.Forms.CheckBox
		Me.chkproductprintname = New System.Windows.Forms.CheckBox
		Me.chkstoponsaleaddress = New System.Windows.Forms.CheckBox
		Me.chkvvisalefalsescheme = New System.Windows.Forms.CheckBox
		Me.txtnonpharma = New System.Windows.Forms.TextBox
		Me.txtbillseriessize = New System.Windows.Forms.TextBox
		Me.txtcentraltaxname = New System.Windows.Forms.TextBox
		Me.txtlocaltaxname = New System.Windows.Forms.TextBox
		Me.txtvat = New System.Windows.Forms.TextBox
		Me.ComboMover = New System.Windows.Forms.ComboBox
		Me.cmdAcptPara = New System.Windows.Forms.Button
		Me.cmdRejPara = New System.Windows.Forms.Button
		Me.Rk_FlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
		Me.Frame16 = New System.Windows.Forms.Panel
		Me.Label5 = New System.Windows.Forms.Label
		Me.Shape1 = New System.Windows.Forms.Label
		Me.Check1 = New System.Windows.Forms.CheckBox
		Me.Frame12 = New System.Windows.Forms.GroupBox
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.SSTab1 = New System.Windows.Forms.TabControl
		Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.Label18 = New System.Windows.Forms.Label
		Me._Label28_6 = New System.Windows.Forms.Label
		Me._Label28_5 = New System.Windows.Forms.Label
		Me._Label28_4 = New System.Windows.Forms.Label
		Me._Label28_3 = New System.Windows.Forms.Label
		Me._Label28_2 = New System.Windows.Forms.Label
		Me._Label28_1 = New System.Windows.Forms.Label
		Me.Label34 = New System.Windows.Forms.Label
		Me.Label33 = New System.Windows.Forms.Label
		Me.Label32 = New System.Windows.Forms.Label
		Me.Label12 = New System.Windows.Forms.Label
		Me.Label11 = New System.Windows.Forms.Label
		Me.Label10 = New System.Windows.Forms.Label
		Me.Label9 = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label13 = New System.Windows.Forms.Label
		Me.Label14 = New System.Windows.Forms.Label
		Me.Label15 = New System.Windows.Forms.Label
		Me.Label16 = New System.Windows.Forms.Label
		Me.Label27 = New System.Windows.Forms.Label
		Me._Label28_0 = New System.Windows.Forms.Label
		Me.Picture1 = New System.Windows.Forms.Panel
		Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage
		Me.Picture2 = New System.Windows.Forms.Panel
		Me.Frame3 = New System.Windows.Forms.GroupBox
		Me._Label1_2 = New System.Windows.Forms.Label
		Me._Label1_1 = New System.Windows.Forms.Label
		Me._Label38_3 = New System.Windows.Forms.Label
		Me._Label38_2 = New System.Windows.Forms.Label
		Me._Label38_1 = New System.Windows.Forms.Label
		Me._Label2_3 = New System.Windows.Forms.Label
		Me._Label2_2 = New System.Windows.Forms.Label
		Me._Label2_1 = New System.Windows.Forms.Label
		Me._Label38_0 = New System.Windows.Forms.Label
		Me.Label35 = New System.Windows.Forms.Label
		Me.Label19 = New System.Windows.Forms.Label
		Me._Label1_0 = New System.Windows.Forms.Label
		Me._Label2_0 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me.Frame4 = New System.Windows.Forms.GroupBox
		Me._txtCommon_0 = New System.Windows.Forms.TextBox
		Me.Label47 = New System.Windows.Forms.Label
		Me.Label46 = New System.Windows.Forms.Label
		Me.Label45 = New System.Windows.Forms.Label
		Me.Label43 = New System.Windows.Forms.Label
		Me.Label42 = New System.Windows.Forms.Label
		Me._SSTab1_TabPage2 = New System.Windows.Forms.TabPage
		Me.Picture3 = New System.Windows.Forms.Panel
		Me.Frame5 = New System.Windows.Forms.GroupBox
		Me._Label29_4 = New System.Windows.Forms.Label
		Me._Label29_3 = New System.Windows.Forms.Label
		Me._Label29_1 = New System.Windows.Forms.Label
		Me._Label29_2 = New System.Windows.Forms.Label
		Me._Label29_0 = New System.Windows.Forms.Label
		Me._SSTab1_TabPage3 = New System.Windows.Forms.TabPage
		Me.Picture4 = New System.Windows.Forms.Panel
		Me.Frame6 = New System.Windows.Forms.GroupBox
		Me._Label39_2 = New System.Windows.Forms.Label
		Me._Label39_1 = New System.Windows.Forms.Label
		Me._Label39_0 = New System.Windows.Forms.Label
		Me._SSTab1_TabPage4 = New System.Windows.Forms.TabPage
		Me.Picture5 = New System.Windows.Forms.Panel
		Me.Frame7 = New System.Windows.Forms.GroupBox
		Me._SSTab1_TabPage5 = New System.Windows.Forms.TabPage
		Me.Picture6 = New System.Windows.Forms.Panel
		Me.Frame8 = New System.Windows.Forms.GroupBox
		Me._Label30_2 = New System.Windows.Forms.Label
		Me._Label30_1 = New System.Windows.Forms.Label
		Me._Label4_1 = New System.Windows.Forms.Label
		Me._Label4_0 = New System.Windows.Forms.Label
		Me._Label30_0 = New System.Windows.Forms.Label
		Me._SSTab1_TabPage6 = New System.Windows.Forms.TabPage
		Me.Frame9 = New System.Windows.Forms.GroupBox
		Me._Label20_2 = New System.Windows.Forms.Label
		Me._Label20_1 = New System.Windows.Forms.Label
		Me._Label20_0 = New System.Windows.Forms.Label
		Me.Picture7 = New System.Windows.Forms.Panel
		Me._SSTab1_TabPage7 = New System.Windows.Forms.TabPage
		Me.Picture8 = New System.Windows.Forms.Panel
		Me.Frame10 = New System.Windows.Forms.GroupBox
		Me._Label22_2 = New System.Windows.Forms.Label
		Me._Label22_1 = New System.Windows.Forms.Label
		Me._Label22_0 = New System.Windows.Forms.Label
		Me._SSTab1_TabPage8 = New System.Windows.Forms.TabPage
		Me.Picture10 = New System.Windows.Forms.Panel
		Me.Frame13 = New System.Windows.Forms.GroupBox
		Me._Label87_4 = New System.Windows.Forms.Label
		Me._Label40_0 = New System.Windows.Forms.Label
		Me._SSTab1_TabPage9 = New System.Windows.Forms.TabPage
		Me.Picture11 = New System.Windows.Forms.Panel
		Me.Frame14 = New System.Windows.Forms.GroupBox
		Me._Label87_1 = New System.Windows.Forms.Label
		Me._SSTab1_TabPage10 = New System.Windows.Forms.TabPage
		Me.Picture9 = New System.Windows.Forms.Panel
		Me.Frame11 = New System.Windows.Forms.GroupBox
		Me._Label87_5 = New System.Windows.Forms.Label
		Me._Label88_4 = New System.Windows.Forms.Label
		Me._Label88_3 = New System.Windows.Forms.Label
		Me._Label88_2 = New System.Windows.Forms.Label
		Me._Label88_1 = New System.Windows.Forms.Label
		Me._Label90_3 = New System.Windows.Forms.Label
		Me._Label90_2 = New System.Windows.Forms.Label
		Me._Label90_0 = New System.Windows.Forms.Label
		Me._Label86_0 = New System.Windows.Forms.Label
		Me._Label90_1 = New System.Windows.Forms.Label
		Me._Label87_0 = New System.Windows.Forms.Label
		Me._Label88_0 = New System.Windows.Forms.Label
		Me._SSTab1_TabPage11 = New System.Windows.Forms.TabPage
		Me.Frame15 = New System.Windows.Forms.GroupBox
		Me.txtMover = New System.Windows.Forms.TextBox
		Me.CommonDialog1Open = New System.Windows.Forms.OpenFileDialog
		Me.CommonDialog1Save = New System.Windows.Forms.SaveFileDialog
		Me.CommonDialog1Font = New System.Windows.Forms.FontDialog
		Me.CommonDialog1Color = New System.Windows.Forms.ColorDialog
		Me.CommonDialog1Print = New System.Windows.Forms.PrintDialog
		Me._Label87_3 = New System.Windows.Forms.Label
		Me._Label87_2 = New System.Windows.Forms.Label
		Me.ChkPartyPrintName = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(Me.components)
		Me.Label1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label2 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label20 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label22 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label28 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label29 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label30 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label38 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label39 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label4 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label40 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label86 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label87 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label88 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Label90 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.cmbDistLock = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.components)
		Me.cmbProdOrder = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.components)
		Me.txtCommon = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.Button1 = New System.Windows.Forms.Button
		Me.fraScrlData.SuspendLayout()
		CType(Me.Rk_FlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Frame16.SuspendLayout()
		Me.Frame12.SuspendLayout()
		Me.Frame1.SuspendLayout()
		Me.SSTab1.SuspendLayout()
		Me._SSTab1_TabPage0.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me._SSTab1_TabPage1.SuspendLayout()
		Me.Picture2.SuspendLayout()
		Me.Frame3.SuspendLayout()
		Me.Frame4.SuspendLayout()
		Me._SSTab1_TabPage2.SuspendLayout()
		Me.Picture3.SuspendLayout()
		Me.Frame5.SuspendLayout()
		Me._SSTab1_TabPage3.SuspendLayout()
		Me.Picture4.SuspendLayout()
		Me.Frame6.SuspendLayout()
		Me._SSTab1_TabPage4.SuspendLayout()
		Me.Picture5.SuspendLayout()
		Me.Frame7.SuspendLayout()
		Me._SSTab1_TabPage5.SuspendLayout()
		Me.Picture6.SuspendLayout()
		Me.Frame8.SuspendLayout()
		Me._SSTab1_TabPage6.SuspendLayout()
		Me.Frame9.SuspendLayout()
		Me._SSTab1_TabPage7.SuspendLayout()
		Me.Picture8.SuspendLayout()
		Me.Frame10.SuspendLayout()
		Me._SSTab1_TabPage8.SuspendLayout()
		Me.Picture10.SuspendLayout()
		Me.Frame13.SuspendLayout()
		Me._SSTab1_TabPage9.SuspendLayout()
		Me.Picture11.SuspendLayout()
		Me.Frame14.SuspendLayout()
		Me._SSTab1_TabPage10.SuspendLayout()
		Me.Picture9.SuspendLayout()
		Me.Frame11.SuspendLayout()
		Me._SSTab1_TabPage11.SuspendLayout()
		Me.Frame15.SuspendLayout()
		CType(Me.ChkPartyPrintName, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label20, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label22, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label28, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label29, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label30, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label38, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label39, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label40, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label86, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label87, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label88, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label90, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cmbDistLock, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cmbProdOrder, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtCommon, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'ToolTip1
		'
		Me.ToolTip1.IsBalloon = True
		Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
		Me.ToolTip1.ToolTipTitle = "Parameter"
		'
		'txtshowcurrentbal
		'
		Me.txtshowcurrentbal.AcceptsReturn = True
		Me.txtshowcurrentbal.BackColor = System.Drawing.SystemColors.Window
		Me.txtshowcurrentbal.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtshowcurrentbal.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtshowcurrentbal.Location = New System.Drawing.Point(381, 167)
		Me.txtshowcurrentbal.MaxLength = 2
		Me.txtshowcurrentbal.Name = "txtshowcurrentbal"
		Me.txtshowcurrentbal.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtshowcurrentbal.Size = New System.Drawing.Size(93, 20)
		Me.txtshowcurrentbal.TabIndex = 20
		Me.txtshowcurrentbal.Text = " "
		Me.txtshowcurrentbal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me.txtshowcurrentbal, "Enter Value.")
		'
		'_cmbProdOrder_6
		'
		Me._cmbProdOrder_6.BackColor = System.Drawing.Color.White
		Me._cmbProdOrder_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmbProdOrder_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbProdOrder.SetIndex(Me._cmbProdOrder_6, CType(6, Short))
		Me._cmbProdOrder_6.Location = New System.Drawing.Point(381, 145)
		Me._cmbProdOrder_6.Name = "_cmbProdOrder_6"
		Me._cmbProdOrder_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmbProdOrder_6.Size = New System.Drawing.Size(93, 22)
		Me._cmbProdOrder_6.TabIndex = 19
		Me._cmbProdOrder_6.Text = " "
		Me.ToolTip1.SetToolTip(Me._cmbProdOrder_6, "Select a Value.")
		'
		'_cmbProdOrder_5
		'
		Me._cmbProdOrder_5.BackColor = System.Drawing.Color.White
		Me._cmbProdOrder_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmbProdOrder_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbProdOrder.SetIndex(Me._cmbProdOrder_5, CType(5, Short))
		Me._cmbProdOrder_5.Location = New System.Drawing.Point(381, 119)
		Me._cmbProdOrder_5.Name = "_cmbProdOrder_5"
		Me._cmbProdOrder_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmbProdOrder_5.Size = New System.Drawing.Size(93, 22)
		Me._cmbProdOrder_5.TabIndex = 18
		Me._cmbProdOrder_5.Text = " "
		Me.ToolTip1.SetToolTip(Me._cmbProdOrder_5, "Select a Value.")
		'
		'_cmbProdOrder_4
		'
		Me._cmbProdOrder_4.BackColor = System.Drawing.Color.White
		Me._cmbProdOrder_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmbProdOrder_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbProdOrder.SetIndex(Me._cmbProdOrder_4, CType(4, Short))
		Me._cmbProdOrder_4.Location = New System.Drawing.Point(381, 93)
		Me._cmbProdOrder_4.Name = "_cmbProdOrder_4"
		Me._cmbProdOrder_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmbProdOrder_4.Size = New System.Drawing.Size(93, 22)
		Me._cmbProdOrder_4.TabIndex = 17
		Me._cmbProdOrder_4.Text = " "
		Me.ToolTip1.SetToolTip(Me._cmbProdOrder_4, "Select a Value.")
		'
		'_cmbProdOrder_3
		'
		Me._cmbProdOrder_3.BackColor = System.Drawing.Color.White
		Me._cmbProdOrder_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmbProdOrder_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbProdOrder.SetIndex(Me._cmbProdOrder_3, CType(3, Short))
		Me._cmbProdOrder_3.Location = New System.Drawing.Point(132, 355)
		Me._cmbProdOrder_3.Name = "_cmbProdOrder_3"
		Me._cmbProdOrder_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmbProdOrder_3.Size = New System.Drawing.Size(93, 22)
		Me._cmbProdOrder_3.TabIndex = 13
		Me._cmbProdOrder_3.Text = " "
		Me.ToolTip1.SetToolTip(Me._cmbProdOrder_3, "Select a Value.")
		'
		'_cmbProdOrder_2
		'
		Me._cmbProdOrder_2.BackColor = System.Drawing.Color.White
		Me._cmbProdOrder_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmbProdOrder_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbProdOrder.SetIndex(Me._cmbProdOrder_2, CType(2, Short))
		Me._cmbProdOrder_2.Location = New System.Drawing.Point(132, 328)
		Me._cmbProdOrder_2.Name = "_cmbProdOrder_2"
		Me._cmbProdOrder_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmbProdOrder_2.Size = New System.Drawing.Size(93, 22)
		Me._cmbProdOrder_2.TabIndex = 12
		Me._cmbProdOrder_2.Text = " "
		Me.ToolTip1.SetToolTip(Me._cmbProdOrder_2, "Select a Value.")
		'
		'_ChkPartyPrintName_4
		'
		Me._ChkPartyPrintName_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._ChkPartyPrintName_4.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me._ChkPartyPrintName_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._ChkPartyPrintName_4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkPartyPrintName.SetIndex(Me._ChkPartyPrintName_4, CType(4, Short))
		Me._ChkPartyPrintName_4.Location = New System.Drawing.Point(501, 213)
		Me._ChkPartyPrintName_4.Name = "_ChkPartyPrintName_4"
		Me._ChkPartyPrintName_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._ChkPartyPrintName_4.Size = New System.Drawing.Size(155, 18)
		Me._ChkPartyPrintName_4.TabIndex = 39
		Me._ChkPartyPrintName_4.Text = "AllowBkDateInvoice"
		Me.ToolTip1.SetToolTip(Me._ChkPartyPrintName_4, "Check or UnCheck.")
		Me._ChkPartyPrintName_4.UseVisualStyleBackColor = False
		'
		'_ChkPartyPrintName_3
		'
		Me._ChkPartyPrintName_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._ChkPartyPrintName_3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me._ChkPartyPrintName_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._ChkPartyPrintName_3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkPartyPrintName.SetIndex(Me._ChkPartyPrintName_3, CType(3, Short))
		Me._ChkPartyPrintName_3.Location = New System.Drawing.Point(501, 190)
		Me._ChkPartyPrintName_3.Name = "_ChkPartyPrintName_3"
		Me._ChkPartyPrintName_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._ChkPartyPrintName_3.Size = New System.Drawing.Size(155, 21)
		Me._ChkPartyPrintName_3.TabIndex = 38
		Me._ChkPartyPrintName_3.Text = "AdjustCheck"
		Me.ToolTip1.SetToolTip(Me._ChkPartyPrintName_3, "Check or UnCheck.")
		Me._ChkPartyPrintName_3.UseVisualStyleBackColor = False
		'
		'_ChkPartyPrintName_2
		'
		Me._ChkPartyPrintName_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._ChkPartyPrintName_2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me._ChkPartyPrintName_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._ChkPartyPrintName_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkPartyPrintName.SetIndex(Me._ChkPartyPrintName_2, CType(2, Short))
		Me._ChkPartyPrintName_2.Location = New System.Drawing.Point(501, 168)
		Me._ChkPartyPrintName_2.Name = "_ChkPartyPrintName_2"
		Me._ChkPartyPrintName_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._ChkPartyPrintName_2.Size = New System.Drawing.Size(155, 18)
		Me._ChkPartyPrintName_2.TabIndex = 37
		Me._ChkPartyPrintName_2.Text = "ShowKot"
		Me.ToolTip1.SetToolTip(Me._ChkPartyPrintName_2, "Check or UnCheck.")
		Me._ChkPartyPrintName_2.UseVisualStyleBackColor = False
		'
		'_ChkPartyPrintName_1
		'
		Me._ChkPartyPrintName_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._ChkPartyPrintName_1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me._ChkPartyPrintName_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._ChkPartyPrintName_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkPartyPrintName.SetIndex(Me._ChkPartyPrintName_1, CType(1, Short))
		Me._ChkPartyPrintName_1.Location = New System.Drawing.Point(501, 146)
		Me._ChkPartyPrintName_1.Name = "_ChkPartyPrintName_1"
		Me._ChkPartyPrintName_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._ChkPartyPrintName_1.Size = New System.Drawing.Size(155, 18)
		Me._ChkPartyPrintName_1.TabIndex = 36
		Me._ChkPartyPrintName_1.Text = "ProductSelectionGrid"
		Me.ToolTip1.SetToolTip(Me._ChkPartyPrintName_1, "Check or UnCheck.")
		Me._ChkPartyPrintName_1.UseVisualStyleBackColor = False
		'
		'_cmbProdOrder_1
		'
		Me._cmbProdOrder_1.BackColor = System.Drawing.Color.White
		Me._cmbProdOrder_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmbProdOrder_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbProdOrder.SetIndex(Me._cmbProdOrder_1, CType(1, Short))
		Me._cmbProdOrder_1.Location = New System.Drawing.Point(132, 302)
		Me._cmbProdOrder_1.Name = "_cmbProdOrder_1"
		Me._cmbProdOrder_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmbProdOrder_1.Size = New System.Drawing.Size(93, 22)
		Me._cmbProdOrder_1.TabIndex = 11
		Me._cmbProdOrder_1.Text = " "
		Me.ToolTip1.SetToolTip(Me._cmbProdOrder_1, "Select a Value.")
		'
		'TxtProdSelection
		'
		Me.TxtProdSelection.AcceptsReturn = True
		Me.TxtProdSelection.BackColor = System.Drawing.SystemColors.Window
		Me.TxtProdSelection.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtProdSelection.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TxtProdSelection.Location = New System.Drawing.Point(381, 67)
		Me.TxtProdSelection.MaxLength = 2
		Me.TxtProdSelection.Name = "TxtProdSelection"
		Me.TxtProdSelection.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtProdSelection.Size = New System.Drawing.Size(93, 20)
		Me.TxtProdSelection.TabIndex = 16
		Me.TxtProdSelection.Text = " "
		Me.TxtProdSelection.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me.TxtProdSelection, "Enter Value.")
		'
		'TxtMedicinecode
		'
		Me.TxtMedicinecode.AcceptsReturn = True
		Me.TxtMedicinecode.BackColor = System.Drawing.SystemColors.Window
		Me.TxtMedicinecode.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtMedicinecode.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TxtMedicinecode.Location = New System.Drawing.Point(381, 41)
		Me.TxtMedicinecode.MaxLength = 2
		Me.TxtMedicinecode.Name = "TxtMedicinecode"
		Me.TxtMedicinecode.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtMedicinecode.Size = New System.Drawing.Size(93, 20)
		Me.TxtMedicinecode.TabIndex = 15
		Me.TxtMedicinecode.Text = " "
		Me.ToolTip1.SetToolTip(Me.TxtMedicinecode, "Enter Text or Value.")
		'
		'TxtUsePartydetail
		'
		Me.TxtUsePartydetail.AcceptsReturn = True
		Me.TxtUsePartydetail.BackColor = System.Drawing.SystemColors.Window
		Me.TxtUsePartydetail.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtUsePartydetail.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TxtUsePartydetail.Location = New System.Drawing.Point(381, 15)
		Me.TxtUsePartydetail.MaxLength = 2
		Me.TxtUsePartydetail.Name = "TxtUsePartydetail"
		Me.TxtUsePartydetail.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtUsePartydetail.Size = New System.Drawing.Size(93, 20)
		Me.TxtUsePartydetail.TabIndex = 14
		Me.TxtUsePartydetail.Text = " "
		Me.TxtUsePartydetail.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me.TxtUsePartydetail, "Enter Text or Value.")
		'
		'_ChkPartyPrintName_0
		'
		Me._ChkPartyPrintName_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._ChkPartyPrintName_0.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me._ChkPartyPrintName_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._ChkPartyPrintName_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkPartyPrintName.SetIndex(Me._ChkPartyPrintName_0, CType(0, Short))
		Me._ChkPartyPrintName_0.Location = New System.Drawing.Point(501, 123)
		Me._ChkPartyPrintName_0.Name = "_ChkPartyPrintName_0"
		Me._ChkPartyPrintName_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._ChkPartyPrintName_0.Size = New System.Drawing.Size(155, 21)
		Me._ChkPartyPrintName_0.TabIndex = 35
		Me._ChkPartyPrintName_0.Text = "Party Print Name"
		Me.ToolTip1.SetToolTip(Me._ChkPartyPrintName_0, "Check or UnCheck.")
		Me._ChkPartyPrintName_0.UseVisualStyleBackColor = False
		'
		'ChkGodNegative
		'
		Me.ChkGodNegative.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.ChkGodNegative.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.ChkGodNegative.Cursor = System.Windows.Forms.Cursors.Default
		Me.ChkGodNegative.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkGodNegative.Location = New System.Drawing.Point(501, 101)
		Me.ChkGodNegative.Name = "ChkGodNegative"
		Me.ChkGodNegative.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ChkGodNegative.Size = New System.Drawing.Size(155, 20)
		Me.ChkGodNegative.TabIndex = 34
		Me.ChkGodNegative.Text = "God Negative"
		Me.ToolTip1.SetToolTip(Me.ChkGodNegative, "Check or UnCheck.")
		Me.ChkGodNegative.UseVisualStyleBackColor = False
		'
		'ChkAutoSelectionVR
		'
		Me.ChkAutoSelectionVR.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.ChkAutoSelectionVR.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.ChkAutoSelectionVR.Cursor = System.Windows.Forms.Cursors.Default
		Me.ChkAutoSelectionVR.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkAutoSelectionVR.Location = New System.Drawing.Point(501, 34)
		Me.ChkAutoSelectionVR.Name = "ChkAutoSelectionVR"
		Me.ChkAutoSelectionVR.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ChkAutoSelectionVR.Size = New System.Drawing.Size(155, 18)
		Me.ChkAutoSelectionVR.TabIndex = 31
		Me.ChkAutoSelectionVR.Text = "Auto Selection V.R."
		Me.ToolTip1.SetToolTip(Me.ChkAutoSelectionVR, "Check or UnCheck.")
		Me.ChkAutoSelectionVR.UseVisualStyleBackColor = False
		'
		'ChkAutoAdjustment
		'
		Me.ChkAutoAdjustment.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.ChkAutoAdjustment.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.ChkAutoAdjustment.Cursor = System.Windows.Forms.Cursors.Default
		Me.ChkAutoAdjustment.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkAutoAdjustment.Location = New System.Drawing.Point(501, 57)
		Me.ChkAutoAdjustment.Name = "ChkAutoAdjustment"
		Me.ChkAutoAdjustment.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ChkAutoAdjustment.Size = New System.Drawing.Size(155, 19)
		Me.ChkAutoAdjustment.TabIndex = 32
		Me.ChkAutoAdjustment.Text = "Auto Adjustment"
		Me.ToolTip1.SetToolTip(Me.ChkAutoAdjustment, "Check or UnCheck.")
		Me.ChkAutoAdjustment.UseVisualStyleBackColor = False
		'
		'ChkAutoSelectionMR
		'
		Me.ChkAutoSelectionMR.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.ChkAutoSelectionMR.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.ChkAutoSelectionMR.Cursor = System.Windows.Forms.Cursors.Default
		Me.ChkAutoSelectionMR.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkAutoSelectionMR.Location = New System.Drawing.Point(501, 12)
		Me.ChkAutoSelectionMR.Name = "ChkAutoSelectionMR"
		Me.ChkAutoSelectionMR.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ChkAutoSelectionMR.Size = New System.Drawing.Size(155, 18)
		Me.ChkAutoSelectionMR.TabIndex = 30
		Me.ChkAutoSelectionMR.Text = "Auto Selection M.R."
		Me.ToolTip1.SetToolTip(Me.ChkAutoSelectionMR, "Check or UnCheck.")
		Me.ChkAutoSelectionMR.UseVisualStyleBackColor = False
		'
		'ChkInvoiceFormatSelection
		'
		Me.ChkInvoiceFormatSelection.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.ChkInvoiceFormatSelection.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.ChkInvoiceFormatSelection.Cursor = System.Windows.Forms.Cursors.Default
		Me.ChkInvoiceFormatSelection.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkInvoiceFormatSelection.Location = New System.Drawing.Point(255, 345)
		Me.ChkInvoiceFormatSelection.Name = "ChkInvoiceFormatSelection"
		Me.ChkInvoiceFormatSelection.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ChkInvoiceFormatSelection.Size = New System.Drawing.Size(219, 18)
		Me.ChkInvoiceFormatSelection.TabIndex = 28
		Me.ChkInvoiceFormatSelection.Text = "Invoice Format Selection"
		Me.ToolTip1.SetToolTip(Me.ChkInvoiceFormatSelection, "Check or UnCheck.")
		Me.ChkInvoiceFormatSelection.UseVisualStyleBackColor = False
		'
		'ChkGodown
		'
		Me.ChkGodown.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.ChkGodown.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.ChkGodown.Cursor = System.Windows.Forms.Cursors.Default
		Me.ChkGodown.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkGodown.Location = New System.Drawing.Point(501, 79)
		Me.ChkGodown.Name = "ChkGodown"
		Me.ChkGodown.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ChkGodown.Size = New System.Drawing.Size(155, 18)
		Me.ChkGodown.TabIndex = 33
		Me.ChkGodown.Text = "Godown"
		Me.ToolTip1.SetToolTip(Me.ChkGodown, "Check or UnCheck.")
		Me.ChkGodown.UseVisualStyleBackColor = False
		'
		'ChkNonmovingProduct
		'
		Me.ChkNonmovingProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.ChkNonmovingProduct.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.ChkNonmovingProduct.Cursor = System.Windows.Forms.Cursors.Default
		Me.ChkNonmovingProduct.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ChkNonmovingProduct.Location = New System.Drawing.Point(255, 366)
		Me.ChkNonmovingProduct.Name = "ChkNonmovingProduct"
		Me.ChkNonmovingProduct.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ChkNonmovingProduct.Size = New System.Drawing.Size(219, 20)
		Me.ChkNonmovingProduct.TabIndex = 29
		Me.ChkNonmovingProduct.Text = "Non Moving Product"
		Me.ToolTip1.SetToolTip(Me.ChkNonmovingProduct, "Check or UnCheck.")
		Me.ChkNonmovingProduct.UseVisualStyleBackColor = False
		'
		'txtOSDays
		'
		Me.txtOSDays.AcceptsReturn = True
		Me.txtOSDays.BackColor = System.Drawing.SystemColors.Window
		Me.txtOSDays.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtOSDays.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtOSDays.Location = New System.Drawing.Point(132, 119)
		Me.txtOSDays.MaxLength = 3
		Me.txtOSDays.Name = "txtOSDays"
		Me.txtOSDays.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtOSDays.Size = New System.Drawing.Size(93, 20)
		Me.txtOSDays.TabIndex = 4
		Me.txtOSDays.Text = " "
		Me.txtOSDays.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me.txtOSDays, "Enter Value.")
		'
		'txtDec
		'
		Me.txtDec.AcceptsReturn = True
		Me.txtDec.BackColor = System.Drawing.SystemColors.Window
		Me.txtDec.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtDec.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtDec.Location = New System.Drawing.Point(132, 15)
		Me.txtDec.MaxLength = 2
		Me.txtDec.Name = "txtDec"
		Me.txtDec.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtDec.Size = New System.Drawing.Size(93, 20)
		Me.txtDec.TabIndex = 0
		Me.txtDec.Text = " "
		Me.txtDec.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me.txtDec, "Enter Value.")
		'
		'txtExpDays
		'
		Me.txtExpDays.AcceptsReturn = True
		Me.txtExpDays.BackColor = System.Drawing.SystemColors.Window
		Me.txtExpDays.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtExpDays.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtExpDays.Location = New System.Drawing.Point(132, 92)
		Me.txtExpDays.MaxLength = 3
		Me.txtExpDays.Name = "txtExpDays"
		Me.txtExpDays.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtExpDays.Size = New System.Drawing.Size(93, 20)
		Me.txtExpDays.TabIndex = 3
		Me.txtExpDays.Text = " "
		Me.txtExpDays.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me.txtExpDays, "Enter Value.")
		'
		'txtMarginMsg
		'
		Me.txtMarginMsg.AcceptsReturn = True
		Me.txtMarginMsg.BackColor = System.Drawing.SystemColors.Window
		Me.txtMarginMsg.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtMarginMsg.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtMarginMsg.Location = New System.Drawing.Point(132, 67)
		Me.txtMarginMsg.MaxLength = 20
		Me.txtMarginMsg.Name = "txtMarginMsg"
		Me.txtMarginMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtMarginMsg.Size = New System.Drawing.Size(93, 20)
		Me.txtMarginMsg.TabIndex = 2
		Me.ToolTip1.SetToolTip(Me.txtMarginMsg, "Enter Text.")
		'
		'txtMinMargin
		'
		Me.txtMinMargin.AcceptsReturn = True
		Me.txtMinMargin.BackColor = System.Drawing.SystemColors.Window
		Me.txtMinMargin.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtMinMargin.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtMinMargin.Location = New System.Drawing.Point(132, 40)
		Me.txtMinMargin.MaxLength = 3
		Me.txtMinMargin.Name = "txtMinMargin"
		Me.txtMinMargin.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtMinMargin.Size = New System.Drawing.Size(93, 20)
		Me.txtMinMargin.TabIndex = 1
		Me.txtMinMargin.Text = " "
		Me.txtMinMargin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me.txtMinMargin, "Enter Value.")
		'
		'txtDrStVal
		'
		Me.txtDrStVal.AcceptsReturn = True
		Me.txtDrStVal.BackColor = System.Drawing.SystemColors.Window
		Me.txtDrStVal.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtDrStVal.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtDrStVal.Location = New System.Drawing.Point(132, 145)
		Me.txtDrStVal.MaxLength = 12
		Me.txtDrStVal.Name = "txtDrStVal"
		Me.txtDrStVal.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtDrStVal.Size = New System.Drawing.Size(93, 20)
		Me.txtDrStVal.TabIndex = 5
		Me.txtDrStVal.Text = " "
		Me.txtDrStVal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me.txtDrStVal, "Enter Value.")
		'
		'txtOpStVal
		'
		Me.txtOpStVal.AcceptsReturn = True
		Me.txtOpStVal.BackColor = System.Drawing.SystemColors.Window
		Me.txtOpStVal.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtOpStVal.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtOpStVal.Location = New System.Drawing.Point(132, 197)
		Me.txtOpStVal.MaxLength = 12
		Me.txtOpStVal.Name = "txtOpStVal"
		Me.txtOpStVal.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtOpStVal.Size = New System.Drawing.Size(93, 20)
		Me.txtOpStVal.TabIndex = 7
		Me.txtOpStVal.Text = " "
		Me.txtOpStVal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me.txtOpStVal, "Enter Value.")
		'
		'txtCrStVal
		'
		Me.txtCrStVal.AcceptsReturn = True
		Me.txtCrStVal.BackColor = System.Drawing.SystemColors.Window
		Me.txtCrStVal.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtCrStVal.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtCrStVal.Location = New System.Drawing.Point(132, 171)
		Me.txtCrStVal.MaxLength = 12
		Me.txtCrStVal.Name = "txtCrStVal"
		Me.txtCrStVal.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtCrStVal.Size = New System.Drawing.Size(93, 20)
		Me.txtCrStVal.TabIndex = 6
		Me.txtCrStVal.Text = " "
		Me.txtCrStVal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me.txtCrStVal, "Enter Value.")
		'
		'txtClStVal
		'
		Me.txtClStVal.AcceptsReturn = True
		Me.txtClStVal.BackColor = System.Drawing.SystemColors.Window
		Me.txtClStVal.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtClStVal.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtClStVal.Location = New System.Drawing.Point(132, 223)
		Me.txtClStVal.MaxLength = 12
		Me.txtClStVal.Name = "txtClStVal"
		Me.txtClStVal.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtClStVal.Size = New System.Drawing.Size(93, 20)
		Me.txtClStVal.TabIndex = 8
		Me.txtClStVal.Text = " "
		Me.txtClStVal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me.txtClStVal, "Enter Value.")
		'
		'cmbRndVal
		'
		Me.cmbRndVal.BackColor = System.Drawing.SystemColors.Window
		Me.cmbRndVal.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbRndVal.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbRndVal.Location = New System.Drawing.Point(132, 249)
		Me.cmbRndVal.Name = "cmbRndVal"
		Me.cmbRndVal.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbRndVal.Size = New System.Drawing.Size(93, 22)
		Me.cmbRndVal.TabIndex = 9
		Me.cmbRndVal.Text = " "
		Me.ToolTip1.SetToolTip(Me.cmbRndVal, "Select a Value.")
		'
		'_cmbProdOrder_0
		'
		Me._cmbProdOrder_0.BackColor = System.Drawing.Color.White
		Me._cmbProdOrder_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmbProdOrder_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbProdOrder.SetIndex(Me._cmbProdOrder_0, CType(0, Short))
		Me._cmbProdOrder_0.Location = New System.Drawing.Point(132, 276)
		Me._cmbProdOrder_0.Name = "_cmbProdOrder_0"
		Me._cmbProdOrder_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmbProdOrder_0.Size = New System.Drawing.Size(93, 22)
		Me._cmbProdOrder_0.TabIndex = 10
		Me._cmbProdOrder_0.Text = " "
		Me.ToolTip1.SetToolTip(Me._cmbProdOrder_0, "Select a Value.")
		'
		'Chkuseexpdate
		'
		Me.Chkuseexpdate.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Chkuseexpdate.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.Chkuseexpdate.Cursor = System.Windows.Forms.Cursors.Default
		Me.Chkuseexpdate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Chkuseexpdate.Location = New System.Drawing.Point(255, 189)
		Me.Chkuseexpdate.Name = "Chkuseexpdate"
		Me.Chkuseexpdate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Chkuseexpdate.Size = New System.Drawing.Size(219, 20)
		Me.Chkuseexpdate.TabIndex = 21
		Me.Chkuseexpdate.Text = "Use Exp Date"
		Me.ToolTip1.SetToolTip(Me.Chkuseexpdate, "Check or UnCheck.")
		Me.Chkuseexpdate.UseVisualStyleBackColor = False
		'
		'Chkscrollexpiry
		'
		Me.Chkscrollexpiry.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Chkscrollexpiry.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.Chkscrollexpiry.Cursor = System.Windows.Forms.Cursors.Default
		Me.Chkscrollexpiry.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Chkscrollexpiry.Location = New System.Drawing.Point(255, 212)
		Me.Chkscrollexpiry.Name = "Chkscrollexpiry"
		Me.Chkscrollexpiry.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Chkscrollexpiry.Size = New System.Drawing.Size(219, 20)
		Me.Chkscrollexpiry.TabIndex = 22
		Me.Chkscrollexpiry.Text = "Scroll Expiry"
		Me.ToolTip1.SetToolTip(Me.Chkscrollexpiry, "Check or UnCheck.")
		Me.Chkscrollexpiry.UseVisualStyleBackColor = False
		'
		'Chkmasterlock
		'
		Me.Chkmasterlock.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Chkmasterlock.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.Chkmasterlock.Cursor = System.Windows.Forms.Cursors.Default
		Me.Chkmasterlock.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Chkmasterlock.Location = New System.Drawing.Point(255, 234)
		Me.Chkmasterlock.Name = "Chkmasterlock"
		Me.Chkmasterlock.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Chkmasterlock.Size = New System.Drawing.Size(219, 18)
		Me.Chkmasterlock.TabIndex = 23
		Me.Chkmasterlock.Text = "Maste Lock"
		Me.InitializeComponentPart2()
		Me.InitializeComponentPart3()
		Me.InitializeComponentPart4()
		Me.InitializeComponentPart5()
		Me.InitializeComponentPart6()
	End Sub
#End Region
End Class
