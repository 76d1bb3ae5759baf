Imports System.Windows.Forms
Partial Class Sk_FrmParaNew
    Inherits System.Windows.Forms.Form
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New ToolTip(components)
        Me.TxtDis5 = New TextBox()
        Me.TxtDis4 = New TextBox()
        Me.TxtDis3 = New TextBox()
        Me.TxtDis2 = New TextBox()
        Me.TxtDis1 = New TextBox()
        Me.ChkMultiuser = New CheckBox()
        Me.ChkSetfocusoninvno = New CheckBox()
        Me.ChkSalesextrafield = New CheckBox()
        Me.ChkStoponRsDisinsale = New CheckBox()
        Me.chkDisTotal = New CheckBox()
        Me.chkSautoShQtyF2 = New CheckBox()
        Me.chkHotInfo = New CheckBox()
        Me.chkMaster = New CheckBox()
        Me.chkOrderQty = New CheckBox()
        Me.Txtshowtoutsaleperson = New TextBox()
        Me.Chktodefaultcashcredittout = New CheckBox()
        Me.Txttdiststock = New TextBox()
        Me.Chktostoponremarks = New CheckBox()
        Me.Chktoautoshowqtyf2 = New CheckBox()
        Me.Chktohotinfo = New CheckBox()
        Me.Chktoautonetcalculation = New CheckBox()
        Me.Chktoschemeautosale = New CheckBox()
        Me.Chktopostinginreport = New CheckBox()
        Me.Chktopostinginaccount = New CheckBox()
        Me.Chktostoponbatchtoprint = New CheckBox()
        Me.Chktostoponreplace = New CheckBox()
        Me.Chktostoponfree = New CheckBox()
        Me.Chktostoponextrafield = New CheckBox()
        Me.Chktostoponmastertax = New CheckBox()
        Me.Chktostoponcashcredit = New CheckBox()
        Me.Chktostoponbatch = New CheckBox()
        Me.Chktostopontax = New CheckBox()
        Me.Chktostoponrate = New CheckBox()
        Me.Chktostoponmaster = New CheckBox()
        Me.TxtRoundedvaluepur = New TextBox()
        Me.TxtStoponpurexcise = New TextBox()
        Me.ChkPurMastCheck = New CheckBox()
        Me.ChkPautonetcalculation = New CheckBox()
        Me.ChkstopOncompanypur = New CheckBox()
        Me.ChkshowSalePurDis = New CheckBox()
        Me.ChkShowSalePurNetDis = New CheckBox()
        Me.ChkpurStopOnexp = New CheckBox()
        Me.ChkPurStoponrate = New CheckBox()
        Me.ChkPstopOnPurrate = New CheckBox()
        Me.ChkStopOnPurTax = New CheckBox()
        Me.ChkTAutoNetCalculation = New CheckBox()
        Me.chkStopOnCompanyTin = New CheckBox()
        Me.chkTinStopOnExp = New CheckBox()
        Me.chktStoponTinRate = New CheckBox()
        Me.chkTransferInStop = New CheckBox()
        Me.chkStopOnTransferInTax = New CheckBox()
        Me.chkTinPostingInAccount = New CheckBox()
        Me.chkTinPostingInReport = New CheckBox()
        Me.TxtNoTearSpace = New TextBox()
        Me.ChkPageejectReport = New CheckBox()
        Me.ChktearoffReport = New CheckBox()
        Me.ChkTearOff = New CheckBox()
        Me.ChkShowPrintEditMode = New CheckBox()
        Me.ChkCustomHeadReport = New CheckBox()
        Me.txtTearSpaceReport = New TextBox()
        Me.cmbDefPdestn = New ComboBox()
        Me.cmbDefPmode = New ComboBox()
        Me.txtRptLessDis = New TextBox()
        Me.txTinRptWord = New TextBox()
        Me.txTRptWord = New TextBox()
        Me.txtOSage3 = New TextBox()
        Me.txtOSage2 = New TextBox()
        Me.txtOSage1 = New TextBox()
        Me.TxtAppBatchChar = New TextBox()
        Me.ChkAppBillSlipDeleteafterconv = New CheckBox()
        Me.ChkAppBillSlipMultiWindow = New CheckBox()
        Me.ChkAppShowBillSlipOption = New CheckBox()
        Me.ChkAppShowCashDiscount = New CheckBox()
        Me.ChkAppShowdiscountRs = New CheckBox()
        Me.ChkStopOnAppbillSlip = New CheckBox()
        Me.ChkAppDefBillSlip = New CheckBox()
        Me.ChkApprateshowautoonqty = New CheckBox()
        Me.TxtAppAutoconversion = New TextBox()
        Me.ChkChallanshowbillslipoption = New CheckBox()
        Me.TxtChallanAutoConversion = New TextBox()
        Me.CmbCurrencyBox = New ComboBox()
        Me.TxtReportFilePath = New TextBox()
        Me.TxtDiscountPrintName = New TextBox()
        Me.TxtProdDpackName = New TextBox()
        Me.TxtProdUnitSizeName = New TextBox()
        Me.TxtProdCasesName = New TextBox()
        Me.chkbookmultidiscount = New CheckBox()
        Me.chkdiststoponscheme = New CheckBox()
        Me.chkpartytaxretailconv = New CheckBox()
        Me.chkproductprintname = New CheckBox()
        Me.txtnonpharma = New TextBox()
        Me.txtcentraltaxname = New TextBox()
        Me.txtlocaltaxname = New TextBox()
        Me.txtvat = New TextBox()
        Me.ComboMover = New ComboBox()
        Me.cmdAcptPara = New System.Windows.Forms.Button()
        Me.cmdRejPara = New System.Windows.Forms.Button()
        Me.Rk_FlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ChkmessageboxonschemeRNI = New CheckBox()
        Me.TxtPurrateStyle = New TextBox()
        Me._ChkPartyPrintName_2 = New CheckBox()
        Me._cmbDistLock_3 = New ComboBox()
        Me.chkShSPurDetail = New CheckBox()
        Me.txtExpDays = New TextBox()
        Me.Chkuseexpdate = New CheckBox()
        Me.Chkscrollexpiry = New CheckBox()
        Me.fraScrlData = New GroupBox()
        Me.optScrlData4 = New RadioButton()
        Me.optScrlData3 = New RadioButton()
        Me.optScrlData2 = New RadioButton()
        Me.optScrlData1 = New RadioButton()
        Me.ChkShowRealTimeStock = New CheckBox()
        Me.Chkdefaultmboxcancel = New CheckBox()
        Me.Chkcomboascdec = New CheckBox()
        Me.Chkmasterlock = New CheckBox()
        Me._cmbProdOrder_0 = New ComboBox()
        Me.txtClStVal = New TextBox()
        Me.txtCrStVal = New TextBox()
        Me.txtOpStVal = New TextBox()
        Me.txtDrStVal = New TextBox()
        Me.txtDec = New TextBox()
        Me.txtOSDays = New TextBox()
        Me.ChkNonmovingProduct = New CheckBox()
        Me.ChkGodown = New CheckBox()
        Me.ChkInvoiceFormatSelection = New CheckBox()
        Me.TxtUsePartydetail = New TextBox()
        Me.TxtMedicinecode = New TextBox()
        Me.TxtProdSelection = New TextBox()
        Me._cmbProdOrder_1 = New ComboBox()
        Me._ChkPartyPrintName_1 = New CheckBox()
        Me._ChkPartyPrintName_3 = New CheckBox()
        Me._cmbProdOrder_2 = New ComboBox()
        Me._cmbProdOrder_5 = New ComboBox()
        Me.chknegativebilling = New CheckBox()
        Me.TxBatchtoPrint = New TextBox()
        Me.ChkAllowedAddMinApp = New CheckBox()
        Me.ChkAllowOrderApp = New CheckBox()
        Me.ChkAllowECom = New CheckBox()
        Me.TxtAutosyncTime = New TextBox()
        Me.ChkUseMultiWindow = New CheckBox()
        Me.ChkUseMail = New CheckBox()
        Me.ChkUseIeMail = New CheckBox()
        Me.ChkSaleFromShop = New CheckBox()
        Me.ChkShowSaleOtherInfo = New CheckBox()
        Me.ChkFrequentMenuMax = New CheckBox()
        Me.ChkPartyNameLength = New CheckBox()
        Me.TxtPartyNameLength = New TextBox()
        Me.CmbCheckMaxInvOfParty = New ComboBox()
        Me.TxtCheckMaxInvOfParty = New TextBox()
        Me.ChkScheme = New CheckBox()
        Me.TxtProductColumnSize = New TextBox()
        Me.ChkShowCompanyWiseProduct = New CheckBox()
        Me.ChkShowProdSearchOpt = New CheckBox()
        Me.CmbCheckBatchPurDate = New ComboBox()
        Me._ChkPartyPrintName_0 = New CheckBox()
        Me.chkUseTaxBreak = New CheckBox()
        Me.ChkUpdatepackconversion = New CheckBox()
        Me.CmbQtyDetailOnF2 = New ComboBox()
        Me.CmbCheckSaleFreeQty = New ComboBox()
        Me.ChkFinalStockDelete = New CheckBox()
        Me.ChkUseSms = New CheckBox()
        Me.ChkDisplayInfoBar = New CheckBox()
        Me.ChkAdJustLock = New CheckBox()
        Me.ChkShowProdQty = New CheckBox()
        Me.CmbDecimalUpTo = New ComboBox()
        Me._cmbProdOrder_3 = New ComboBox()
        Me._cmbProdOrder_4 = New ComboBox()
        Me.Chkfreecalculationinfraction = New CheckBox()
        Me._ChkPartyPrintName_4 = New CheckBox()
        Me._cmbDistLock_1 = New ComboBox()
        Me.Comb3Disc = New ComboBox()
        Me._cmbDistLock_2 = New ComboBox()
        Me.chkReplace = New CheckBox()
        Me.chkCcredit = New CheckBox()
        Me.chkMstTax = New CheckBox()
        Me.chkFree = New CheckBox()
        Me.chkRate = New CheckBox()
        Me.chkSBatch = New CheckBox()
        Me.chkstopontax = New CheckBox()
        Me.ChkStoponPartyAdd = New CheckBox()
        Me.ChkStopOnbillingon = New CheckBox()
        Me.txtMinMargin = New TextBox()
        Me.txtMarginMsg = New TextBox()
        Me.cmbRndVal = New ComboBox()
        Me.cmbSshPurRate = New ComboBox()
        Me.cmbSshNetRate = New ComboBox()
        Me.cmbSpftCtrl = New ComboBox()
        Me.Txtshowsaleperson = New TextBox()
        Me.TxtSaleDefPcode = New TextBox()
        Me.chkDefCcredit = New CheckBox()
        Me.chkShSMargin = New CheckBox()
        Me._cmbProdOrder_6 = New ComboBox()
        Me.cmbAutoSchemeSale = New ComboBox()
        Me.ChkAllowSplCharInSeries = New CheckBox()
        Me.CmbDefaultCashcredit = New ComboBox()
        Me.ChkHideInvTime = New CheckBox()
        Me.ChkOpenOrderIfStockNill = New CheckBox()
        Me.ChkUseSimpleDiscount = New CheckBox()
        Me.ChkLockInvNo = New CheckBox()
        Me.ChkLockSaleDiscount = New CheckBox()
        Me.CmbCompareMrpNetRate = New ComboBox()
        Me.ChkCreateProdIfNotExist = New CheckBox()
        Me.ChkSaleShowPurchaseRate = New CheckBox()
        Me.ChkSaleShowNetRate = New CheckBox()
        Me.ChkBatchWiseTaxplan = New CheckBox()
        Me.ChkGroupWiseGross = New CheckBox()
        Me.ChkMonthWiseQty = New CheckBox()
        Me.ChkNotStopOnInvDate = New CheckBox()
        Me.txtbarcodeactive = New TextBox()
        Me.txtbillseriessize = New TextBox()
        Me.TxSaleReportWord = New TextBox()
        Me.chkstoponsaleaddress = New CheckBox()
        Me._cmbDistLock_0 = New ComboBox()
        Me.TxtBookNo = New TextBox()
        Me.ChkBlockInvoiceIfNoVatFound = New CheckBox()
        Me.ChkShowAllOrderInSale = New CheckBox()
        Me.cmbDistStock = New ComboBox()
        Me.ChkSaleShowPartyMessage = New CheckBox()
        Me.CmbShowPendingOrder = New ComboBox()
        Me.cmbSaleFormStyle = New ComboBox()
        Me.ChkNoMissingInvonClient = New CheckBox()
        Me.ChkRaiseJournalInSale = New CheckBox()
        Me.txtOprParty = New TextBox()
        Me.ChkShowPendingQuotation = New CheckBox()
        Me.ChkShowPackinSaleCtrlE = New CheckBox()
        Me.ChkShowOrdShift = New CheckBox()
        Me.CmbLastInvGross = New ComboBox()
        Me.CmbUseMonthlyGross = New ComboBox()
        Me.TxtCustInfo = New TextBox()
        Me.CmbAskForEmptyHSN = New ComboBox()
        Me.ChkSaleMrpStop = New CheckBox()
        Me.CmbSaleAutoUpdateRate = New ComboBox()
        Me.ChkAutoShowPrdetailsOnRate = New CheckBox()
        Me.ChkBaseRateOnTaxChange = New CheckBox()
        Me.ChkStopOnDiscount = New CheckBox()
        Me.ChkStopOnSaleAmount = New CheckBox()
        Me.ChkBatchToPrintMDisc = New CheckBox()
        Me.ChkLessExciseForDis = New CheckBox()
        Me.ChkStopOnRate = New CheckBox()
        Me.ChkMargineOnSaleValue = New CheckBox()
        Me.CmbSaleMrpLock = New ComboBox()
        Me.CmbShowCreditProd = New ComboBox()
        Me.ChkStoponBatchToPrint = New CheckBox()
        Me.ChkNoFreeIfSchemeDelete = New CheckBox()
        Me.chkVPurNet = New CheckBox()
        Me.ChkVPurrate = New CheckBox()
        Me.chkvvisalefalsescheme = New CheckBox()
        Me.chkVScheme = New CheckBox()
        Me.chkVPurNetDis = New CheckBox()
        Me.chkVPurDis = New CheckBox()
        Me.chkVMarginPer = New CheckBox()
        Me.Chkdiffmarginamount = New CheckBox()
        Me.chkDiffMrpTrade = New CheckBox()
        Me.chkVDiffMrpSale = New CheckBox()
        Me.chkVDiffSalePur = New CheckBox()
        Me.chkDifSaleNetPurNet = New CheckBox()
        Me.chkVSaleNet = New CheckBox()
        Me.chkVDiffTradeSale = New CheckBox()
        Me.ChkPackShowPartyMessage = New CheckBox()
        Me.ChkPackMrpStop = New CheckBox()
        Me.CmbPackMrplock = New ComboBox()
        Me.TxPurReportWord = New TextBox()
        Me.CmbDefaultCashCreditTout = New ComboBox()
        Me.ChkToutStopOnDate = New CheckBox()
        Me.ChkToutShowPartyMessage = New CheckBox()
        Me.ChkRaiseJournalInTout = New CheckBox()
        Me.cmbToutMrpLock = New ComboBox()
        Me.ChkToutMrpStop = New CheckBox()
        Me.ChkTStopOnRate = New CheckBox()
        Me.ChkExpToPrint = New CheckBox()
        Me.ChkStopOnRsDisInTout = New CheckBox()
        Me.CmbLockInvnoPur = New ComboBox()
        Me.ChkPurShowPartyMessage = New CheckBox()
        Me.ChkShowAdj = New CheckBox()
        Me.TxtShowAdj = New TextBox()
        Me.CmbPurRateStyle = New ComboBox()
        Me.CmbStopOnPurExcise = New ComboBox()
        Me.ChkPurDisFormat = New CheckBox()
        Me.TxtPurDisFormat = New TextBox()
        Me.ChkPurRateDiff = New CheckBox()
        Me.ChkDisStock = New CheckBox()
        Me.txtDirectLabourCharge = New TextBox()
        Me.txtInDirectLabourCharge = New TextBox()
        Me.ChkTinShowPartyMessage = New CheckBox()
        Me.CmbDefaultCashCreditTin = New ComboBox()
        Me.ChkTinDisFormat = New CheckBox()
        Me.TxtTinDisFormat = New TextBox()
        Me.ChkExportToExcelWithCompanyInfo = New CheckBox()
        Me.CmbVatReportState = New ComboBox()
        Me.CmbDlNoChecking = New ComboBox()
        Me.ChkCreditShowPartyMessage = New CheckBox()
        Me.ChkDebitShowPartyMessage = New CheckBox()
        Me.ChkAutoOldCollection = New CheckBox()
        Me.ChkAutoVerifyStock = New CheckBox()
        Me.ChkShowSupplierOption = New CheckBox()
        Me.CmbUseSeriesInOpening = New ComboBox()
        Me.ChkShowPartyDetail = New CheckBox()
        Me.ChkCPanelChart = New CheckBox()
        Me.ChkCsWiseRplInOut = New CheckBox()
        Me.ChkShowQuotationSeries = New CheckBox()
        Me.ChkSaleOrderFvName = New CheckBox()
        Me.ChkQuotSomeOptionHide = New CheckBox()
        Me.ChkStockUpdatePrevYear = New CheckBox()
        Me.ChkBillWiseColAmtZero = New CheckBox()
        Me.ChkClearDuesInBillCol = New CheckBox()
        Me.ChkCompanyOrderFormStyle = New CheckBox()
        Me.ChkTaxplanStyle = New CheckBox()
        Me.ChkMenualEntSaleOrdNo = New CheckBox()
        Me.ChkSendMailStyle = New CheckBox()
        Me.CmbManualOrderStyle = New ComboBox()
        Me.ChkOrdInPartyType = New CheckBox()
        Me.CmbProductPnoStyle = New ComboBox()
        Me.TxtProductPnoStyle = New TextBox()
        Me.ChkProductWtCaption = New CheckBox()
        Me.TxtProductWtCaption = New TextBox()
        Me.ChkProductWtFormat = New CheckBox()
        Me.ChkProductCsFormat = New CheckBox()
        Me.ChkUpdateExistBatch = New CheckBox()
        Me.ChkUseBalanceQty = New CheckBox()
        Me.ChkDeleteAllStockEntry = New CheckBox()
        Me.ChkShowStockFldForECom = New CheckBox()
        Me.TxtShowStockFldForECom = New TextBox()
        Me.ChkLessQtyOnBkgExp = New CheckBox()
        Me.ChkLooseProduct = New CheckBox()
        Me.ChkSaleOrderBatch = New CheckBox()
        Me.ChkShowProductDetail = New CheckBox()
        Me.ChkCompanyOrderBatch = New CheckBox()
        Me.ChkNoStopCurTinToutTaxProd = New CheckBox()
        Me.ChkOpeningSchemeCheck = New CheckBox()
        Me.CmbCheckCreditQty = New ComboBox()
        Me.ChkQuotationWithOutBatch = New CheckBox()
        Me.ChkBatchAndQtyLock = New CheckBox()
        Me.CmbAllowDupBreakeProd = New ComboBox()
        Me.ChkOrdToSaleFreeSep = New CheckBox()
        Me.ChkSaveReciptWithOutAdj = New CheckBox()
        Me.ChkRestrictMoneyWithOutAdj = New CheckBox()
        Me.ChkUseTimeMrt = New CheckBox()
        Me.TxtFrequentMenuMax = New TextBox()
        Me.TxtDefaultPrintSet = New TextBox()
        Me.CmbMultiDiscount = New ComboBox()
        Me.ChkUsePartydetail = New CheckBox()
        Me.ChkAutoSelectionVR = New CheckBox()
        Me.ChkAutoAdjustment = New CheckBox()
        Me.ChkAutoSelectionMR = New CheckBox()
        Me.ChkGodNegative = New CheckBox()
        Me.ChkCheckAppChar = New CheckBox()
        Me.ChkUsePoldari = New CheckBox()
        Me.ChkMrpChangeOnScheme = New CheckBox()
        Me.TxtPvtMarkAuto = New TextBox()
        Me.ChkAppAutoConversion = New CheckBox()
        Me.CmbTDistStock = New ComboBox()
        Me.CmbDefaultCashCreditPur = New ComboBox()
        Me.CmbRoundedValuePur = New ComboBox()
        Me.ChkChallanAutoConversion = New CheckBox()
        Me.CmbProductOrder = New ComboBox()
        Me.txtBatchPname = New TextBox()
        Me.TxtDefaultBatchSize = New TextBox()
        Me.ChkShowAdjBillSalesWise = New CheckBox()
        Me.ChkShowPrevAdjJournal = New CheckBox()
        Me.ChkShowMfgDatePur = New CheckBox()
        Me.ChkMfg = New CheckBox()
        Me.CmbCurrentbal = New ComboBox()
        Me.CmbSalesPerson = New ComboBox()
        Me.CmbPmsAppSRateChange = New ComboBox()
        Me.ChkUseExpDateInDMY = New CheckBox()
        Me.Cmbdistlockpur = New ComboBox()
        Me.CmbMultiDiscConvCode = New ComboBox()
        Me.Chkgstcreditlessregparty = New CheckBox()
        Me.Chkgstcreditlessunregparty = New CheckBox()
        Me.CmbShowChargeWiseTax = New ComboBox()
        Me.ChkDisplayAlertForHsnSac = New CheckBox()
        Me.CHKHEADQTRREQUIRED = New CheckBox()
        Me.CmbCashBillingDisable = New ComboBox()
        Me.Frame16 = New Panel()
        Me.Label5 = New Label()
        Me.Shape1 = New Label()
        Me.Check1 = New CheckBox()
        Me.Frame12 = New GroupBox()
        Me.Frame1 = New GroupBox()
        Me.SSTab1 = New TabControl()
        Me._SSTab1_TabPage0 = New TabPage()
        Me.Frame2 = New GroupBox()
        Me.Label119 = New Label()
        Me.Label118 = New Label()
        Me._Label30_2 = New Label()
        Me.Label102 = New Label()
        Me.Label44 = New Label()
        Me.Label41 = New Label()
        Me.Label31 = New Label()
        Me.Label26 = New Label()
        Me.Label21 = New Label()
        Me.lblProduct = New Label()
        Me.lblParty = New Label()
        Me.lblMultiDiscount = New Label()
        Me.LblStock = New Label()
        Me.LblAutoSyncTime = New Label()
        Me.lblAtAllScreen = New Label()
        Me._txtCommon_0 = New TextBox()
        Me._Label29_0 = New Label()
        Me._Label28_4 = New Label()
        Me._Label28_2 = New Label()
        Me._Label28_1 = New Label()
        Me.Label34 = New Label()
        Me.Label32 = New Label()
        Me.Label12 = New Label()
        Me.Label11 = New Label()
        Me.Label13 = New Label()
        Me.Label14 = New Label()
        Me.Label15 = New Label()
        Me.Label16 = New Label()
        Me._Label28_0 = New Label()
        Me.Label103 = New Label()
        Me._SSTab1_TabPage13 = New TabPage()
        Me.Panel2 = New Panel()
        Me.Label123 = New Label()
        Me.Label105 = New Label()
        Me.Label104 = New Label()
        Me._Label86_0 = New Label()
        Me._Label87_0 = New Label()
        Me.lblCompareMrpNetRate = New Label()
        Me.Label48 = New Label()
        Me.Label35 = New Label()
        Me.Label19 = New Label()
        Me._Label28_6 = New Label()
        Me._Label38_2 = New Label()
        Me._Label1_2 = New Label()
        Me._Label1_1 = New Label()
        Me.Label7 = New Label()
        Me.Label6 = New Label()
        Me.Label27 = New Label()
        Me.Label9 = New Label()
        Me.Label8 = New Label()
        Me.Label3 = New Label()
        Me.Label25 = New Label()
        Me.Label24 = New Label()
        Me.Label23 = New Label()
        Me._Label2_2 = New Label()
        Me._Label38_1 = New Label()
        Me._Label2_1 = New Label()
        Me._Label28_5 = New Label()
        Me._Label28_3 = New Label()
        Me.Label17 = New Label()
        Me._SSTab1_TabPage1 = New TabPage()
        Me.Picture2 = New Panel()
        Me.Frame4 = New GroupBox()
        Me.Label108 = New Label()
        Me.Label107 = New Label()
        Me.Label106 = New Label()
        Me.Label62 = New Label()
        Me.Label61 = New Label()
        Me.Label60 = New Label()
        Me.Label59 = New Label()
        Me.Label58 = New Label()
        Me.Label56 = New Label()
        Me.Label55 = New Label()
        Me.Label53 = New Label()
        Me.Label52 = New Label()
        Me._Label1_0 = New Label()
        Me.Label51 = New Label()
        Me._Label38_0 = New Label()
        Me.Label18 = New Label()
        Me.Label50 = New Label()
        Me._Label2_0 = New Label()
        Me.Label49 = New Label()
        Me._Label2_3 = New Label()
        Me.Label47 = New Label()
        Me.Label46 = New Label()
        Me.Label45 = New Label()
        Me.Label43 = New Label()
        Me.Label42 = New Label()
        Me.Label54 = New Label()
        Me.Label57 = New Label()
        Me._SSTab1_TabPage8 = New TabPage()
        Me.Picture10 = New Panel()
        Me.Frame13 = New GroupBox()
        Me.Label109 = New Label()
        Me.Label66 = New Label()
        Me.Label65 = New Label()
        Me.Label64 = New Label()
        Me.Label63 = New Label()
        Me._Label87_4 = New Label()
        Me._Label40_0 = New Label()
        Me._SSTab1_TabPage2 = New TabPage()
        Me.Picture3 = New Panel()
        Me.Frame5 = New GroupBox()
        Me.Label111 = New Label()
        Me.Label110 = New Label()
        Me.Label71 = New Label()
        Me.Label70 = New Label()
        Me.Label69 = New Label()
        Me.Label68 = New Label()
        Me.Label67 = New Label()
        Me._Label29_4 = New Label()
        Me._Label29_3 = New Label()
        Me._SSTab1_TabPage3 = New TabPage()
        Me.Picture4 = New Panel()
        Me.Frame6 = New GroupBox()
        Me.Label121 = New Label()
        Me.Label120 = New Label()
        Me.Label114 = New Label()
        Me.Label113 = New Label()
        Me.Label112 = New Label()
        Me.Label75 = New Label()
        Me.Label74 = New Label()
        Me.Label73 = New Label()
        Me.Label72 = New Label()
        Me._Label39_0 = New Label()
        Me._Label39_2 = New Label()
        Me._Label39_1 = New Label()
        Me._SSTab1_TabPage9 = New TabPage()
        Me.Picture11 = New Panel()
        Me.Frame14 = New GroupBox()
        Me.Label77 = New Label()
        Me.Label76 = New Label()
        Me._Label87_1 = New Label()
        Me._SSTab1_TabPage4 = New TabPage()
        Me.Picture5 = New Panel()
        Me.Frame7 = New GroupBox()
        Me.Label116 = New Label()
        Me.Label115 = New Label()
        Me.Label80 = New Label()
        Me.Label79 = New Label()
        Me.Label78 = New Label()
        Me._SSTab1_TabPage5 = New TabPage()
        Me.Picture6 = New Panel()
        Me.Frame8 = New GroupBox()
        Me.Label85 = New Label()
        Me.LblDefaultPrintSet = New Label()
        Me.Label81 = New Label()
        Me.Label36 = New Label()
        Me._Label30_1 = New Label()
        Me._Label4_1 = New Label()
        Me._Label4_0 = New Label()
        Me._Label30_0 = New Label()
        Me.Label117 = New Label()
        Me._SSTab1_TabPage6 = New TabPage()
        Me.Frame9 = New GroupBox()
        Me.Label101 = New Label()
        Me.Label83 = New Label()
        Me._Label20_2 = New Label()
        Me._Label20_1 = New Label()
        Me._Label20_0 = New Label()
        Me.Picture7 = New Panel()
        Me._SSTab1_TabPage7 = New TabPage()
        Me.Picture8 = New Panel()
        Me.Frame10 = New GroupBox()
        Me.Label91 = New Label()
        Me.Label89 = New Label()
        Me.Label84 = New Label()
        Me._Label29_2 = New Label()
        Me._Label29_1 = New Label()
        Me.Label37 = New Label()
        Me.lblExpiry = New Label()
        Me.Label10 = New Label()
        Me._Label22_2 = New Label()
        Me._Label22_1 = New Label()
        Me._Label22_0 = New Label()
        Me._SSTab1_TabPage10 = New TabPage()
        Me.Picture9 = New Panel()
        Me.Frame11 = New GroupBox()
        Me.Label122 = New Label()
        Me.Label82 = New Label()
        Me._Label38_3 = New Label()
        Me.Label100 = New Label()
        Me.Label99 = New Label()
        Me.Label98 = New Label()
        Me.Label97 = New Label()
        Me.Label96 = New Label()
        Me.Label95 = New Label()
        Me.Label94 = New Label()
        Me.Label93 = New Label()
        Me.Label92 = New Label()
        Me._Label87_5 = New Label()
        Me._Label88_4 = New Label()
        Me._Label88_3 = New Label()
        Me._Label88_2 = New Label()
        Me._Label88_1 = New Label()
        Me._Label90_3 = New Label()
        Me._Label90_2 = New Label()
        Me._Label90_0 = New Label()
        Me._Label90_1 = New Label()
        Me._Label88_0 = New Label()
        Me._SSTab1_TabPage11 = New TabPage()
        Me.Frame15 = New GroupBox()
        Me.txtMover = New TextBox()
        Me.Label33 = New Label()
        Me.CommonDialog1Open = New OpenFileDialog()
        Me.CommonDialog1Save = New SaveFileDialog()
        Me.CommonDialog1Font = New FontDialog()
        Me.CommonDialog1Color = New ColorDialog()
        Me.CommonDialog1Print = New System.Windows.Forms.PrintDialog()
        Me._Label87_3 = New Label()
        Me._Label87_2 = New Label()
        Me.ChkPartyPrintName = New Compatibility.VB6.CheckBoxArray(components)
        Me.Label1 = New Compatibility.VB6.LabelArray(components)
        Me.Label2 = New Compatibility.VB6.LabelArray(components)
        Me.Label20 = New Compatibility.VB6.LabelArray(components)
        Me.Label22 = New Compatibility.VB6.LabelArray(components)
        Me.Label28 = New Compatibility.VB6.LabelArray(components)
        Me.Label29 = New Compatibility.VB6.LabelArray(components)
        Me.Label30 = New Compatibility.VB6.LabelArray(components)
        Me.Label38 = New Compatibility.VB6.LabelArray(components)
        Me.Label39 = New Compatibility.VB6.LabelArray(components)
        Me.Label4 = New Compatibility.VB6.LabelArray(components)
        Me.Label40 = New Compatibility.VB6.LabelArray(components)
        Me.Label86 = New Compatibility.VB6.LabelArray(components)
        Me.Label87 = New Compatibility.VB6.LabelArray(components)
        Me.Label88 = New Compatibility.VB6.LabelArray(components)
        Me.Label90 = New Compatibility.VB6.LabelArray(components)
        Me.cmbDistLock = New Compatibility.VB6.ComboBoxArray(components)
        Me.cmbProdOrder = New Compatibility.VB6.ComboBoxArray(components)
        Me.txtCommon = New Compatibility.VB6.TextBoxArray(components)
        Me.pnlMenuArrangement = New Panel()
        Me.PictureBox3 = New PictureBox()
        Me.lblCallHelp = New Label()
        Me.txtSearch = New TextBox()
        Me.BtnSearch = New Button()
        Me.lblCount = New Label()
        CType(Me.Rk_FlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraScrlData.SuspendLayout()
        Me.Frame16.SuspendLayout()
        Me.Frame12.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.SSTab1.SuspendLayout()
        Me._SSTab1_TabPage0.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me._SSTab1_TabPage13.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me._SSTab1_TabPage1.SuspendLayout()
        Me.Picture2.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me._SSTab1_TabPage8.SuspendLayout()
        Me.Picture10.SuspendLayout()
        Me.Frame13.SuspendLayout()
        Me._SSTab1_TabPage2.SuspendLayout()
        Me.Picture3.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me._SSTab1_TabPage3.SuspendLayout()
        Me.Picture4.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me._SSTab1_TabPage9.SuspendLayout()
        Me.Picture11.SuspendLayout()
        Me.Frame14.SuspendLayout()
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
        Me.pnlMenuArrangement.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        ' 
        ' ToolTip1
        ' 
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ToolTipIcon = ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "Parameter"
        ' 
        ' TxtDis5
        ' 
        Me.TxtDis5.AcceptsReturn = True
        Me.TxtDis5.BackColor = System.Drawing.SystemColors.Window
        Me.TxtDis5.BorderStyle = BorderStyle.FixedSingle
        Me.TxtDis5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDis5.Font = New Font("Arial", 8.0F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.TxtDis5.Location = New Point(1085, 106)
        Me.TxtDis5.MaxLength = 4
        Me.TxtDis5.Name = "TxtDis5"
        Me.TxtDis5.RightToLeft = RightToLeft.No
        Me.TxtDis5.Size = New Size(93, 20)
        Me.TxtDis5.TabIndex = 40
        Me.TxtDis5.Text = " "
        Me.TxtDis5.TextAlign = HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtDis5, "Enter Value.")
        Me.TxtDis5.Visible = False
        ' 
        ' TxtDis4
        ' 
        Me.TxtDis4.AcceptsReturn = True
        Me.TxtDis4.BackColor = System.Drawing.SystemColors.Window
        Me.TxtDis4.BorderStyle = BorderStyle.FixedSingle
        Me.TxtDis4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDis4.Font = New Font("Arial", 8.0F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.TxtDis4.Location = New Point(1085, 84)
        Me.TxtDis4.MaxLength = 4
        Me.TxtDis4.Name = "TxtDis4"
        Me.TxtDis4.RightToLeft = RightToLeft.No
        Me.TxtDis4.Size = New Size(93, 20)
        Me.TxtDis4.TabIndex = 39
        Me.TxtDis4.Text = " "
        Me.TxtDis4.TextAlign = HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtDis4, "Enter Value.")
        Me.TxtDis4.Visible = False
        ' 
        ' TxtDis3
        ' 
        Me.TxtDis3.AcceptsReturn = True
        Me.TxtDis3.BackColor = System.Drawing.SystemColors.Window
        Me.TxtDis3.BorderStyle = BorderStyle.FixedSingle
        Me.TxtDis3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDis3.Font = New Font("Arial", 8.0F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.TxtDis3.Location = New Point(1085, 61)
        Me.TxtDis3.MaxLength = 4
        Me.TxtDis3.Name = "TxtDis3"
        Me.TxtDis3.RightToLeft = RightToLeft.No
        Me.TxtDis3.Size = New Size(93, 20)
        Me.TxtDis3.TabIndex = 38
        Me.TxtDis3.Text = " "
        Me.TxtDis3.TextAlign = HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtDis3, "Enter Value.")
        Me.TxtDis3.Visible = False
        ' 
        ' TxtDis2
        ' 
        Me.TxtDis2.AcceptsReturn = True
        Me.TxtDis2.BackColor = System.Drawing.SystemColors.Window
        Me.TxtDis2.BorderStyle = BorderStyle.FixedSingle
        Me.TxtDis2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDis2.Font = New Font("Arial", 8.0F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.TxtDis2.Location = New Point(1085, 39)
        Me.TxtDis2.MaxLength = 4
        Me.TxtDis2.Name = "TxtDis2"
        Me.TxtDis2.RightToLeft = RightToLeft.No
        Me.TxtDis2.Size = New Size(93, 20)
        Me.TxtDis2.TabIndex = 37
        Me.TxtDis2.Text = " "
        Me.TxtDis2.TextAlign = HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtDis2, "Enter Value.")
        Me.TxtDis2.Visible = False
        ' 
        ' TxtDis1
        ' 
        Me.TxtDis1.AcceptsReturn = True
        Me.TxtDis1.BackColor = System.Drawing.SystemColors.Window
        Me.TxtDis1.BorderStyle = BorderStyle.FixedSingle
        Me.TxtDis1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDis1.Font = New Font("Arial", 8.0F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.TxtDis1.Location = New Point(1085, 17)
        Me.TxtDis1.MaxLength = 4
        Me.TxtDis1.Name = "TxtDis1"
        Me.TxtDis1.RightToLeft = RightToLeft.No
        Me.TxtDis1.Size = New Size(93, 20)
        Me.TxtDis1.TabIndex = 36
        Me.TxtDis1.Text = " "
        Me.TxtDis1.TextAlign = HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtDis1, "Enter Value.")
        Me.TxtDis1.Visible = False
        ' 
        ' ChkMultiuser
        ' 
        Me.ChkMultiuser.AutoSize = True
        Me.ChkMultiuser.BackColor = System.Drawing.Color.Transparent
        Me.ChkMultiuser.CheckAlign = ContentAlignment.MiddleRight
        Me.ChkMultiuser.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkMultiuser.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.ChkMultiuser.Location = New Point(1000, 247)
        Me.ChkMultiuser.Name = "ChkMultiuser"
        Me.ChkMultiuser.RightToLeft = RightToLeft.Yes
        Me.ChkMultiuser.Size = New Size(182, 20)
        Me.ChkMultiuser.TabIndex = 34
        Me.ChkMultiuser.Text = "Allow More Than One User"
        Me.ToolTip1.SetToolTip(Me.ChkMultiuser, "Check or UnCheck.")
        Me.ChkMultiuser.UseVisualStyleBackColor = False
        Me.ChkMultiuser.Visible = False
        ' 
        ' ChkSetfocusoninvno
        ' 
        Me.ChkSetfocusoninvno.AutoSize = True
        Me.ChkSetfocusoninvno.BackColor = System.Drawing.Color.Transparent
        Me.ChkSetfocusoninvno.CheckAlign = ContentAlignment.MiddleRight
        Me.ChkSetfocusoninvno.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkSetfocusoninvno.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.ChkSetfocusoninvno.Location = New Point(6, 30)
        Me.ChkSetfocusoninvno.Name = "ChkSetfocusoninvno"
        Me.ChkSetfocusoninvno.RightToLeft = RightToLeft.Yes
        Me.ChkSetfocusoninvno.Size = New Size(141, 20)
        Me.ChkSetfocusoninvno.TabIndex = 0
        Me.ChkSetfocusoninvno.Text = "Set Focus On Invno"
        Me.ToolTip1.SetToolTip(Me.ChkSetfocusoninvno, "Check or UnCheck.")
        Me.ChkSetfocusoninvno.UseVisualStyleBackColor = False
        ' 
        ' ChkSalesextrafield
        ' 
        Me.ChkSalesextrafield.AutoSize = True
        Me.ChkSalesextrafield.BackColor = System.Drawing.Color.Transparent
        Me.ChkSalesextrafield.CheckAlign = ContentAlignment.MiddleRight
        Me.ChkSalesextrafield.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkSalesextrafield.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.ChkSalesextrafield.Location = New Point(5, 179)
        Me.ChkSalesextrafield.Name = "ChkSalesextrafield"
        Me.ChkSalesextrafield.RightToLeft = RightToLeft.Yes
        Me.ChkSalesextrafield.Size = New Size(191, 36)
        Me.ChkSalesextrafield.TabIndex = 5
        Me.ChkSalesextrafield.Text = "Show Sales Additional Field" & vbCrLf & "Like lr No,lr Date,Ref By Etc"
        Me.ToolTip1.SetToolTip(Me.ChkSalesextrafield, "Check or UnCheck.")
        Me.ChkSalesextrafield.UseVisualStyleBackColor = False
        ' 
        ' ChkStoponRsDisinsale
        ' 
        Me.ChkStoponRsDisinsale.AutoSize = True
        Me.ChkStoponRsDisinsale.BackColor = System.Drawing.Color.Transparent
        Me.ChkStoponRsDisinsale.CheckAlign = ContentAlignment.MiddleRight
        Me.ChkStoponRsDisinsale.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkStoponRsDisinsale.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.ChkStoponRsDisinsale.Location = New Point(249, 403)
        Me.ChkStoponRsDisinsale.Name = "ChkStoponRsDisinsale"
        Me.ChkStoponRsDisinsale.RightToLeft = RightToLeft.Yes
        Me.ChkStoponRsDisinsale.Size = New Size(122, 20)
        Me.ChkStoponRsDisinsale.TabIndex = 27
        Me.ChkStoponRsDisinsale.Text = "Stop On Rs. Dis"
        Me.ToolTip1.SetToolTip(Me.ChkStoponRsDisinsale, "Check or UnCheck.")
        Me.ChkStoponRsDisinsale.UseVisualStyleBackColor = False
        ' 
        ' chkDisTotal
        ' 
        Me.chkDisTotal.AutoSize = True
        Me.chkDisTotal.BackColor = System.Drawing.Color.Transparent
        Me.chkDisTotal.CheckAlign = ContentAlignment.MiddleRight
        Me.chkDisTotal.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDisTotal.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.chkDisTotal.Location = New Point(999, 137)
        Me.chkDisTotal.Name = "chkDisTotal"
        Me.chkDisTotal.RightToLeft = RightToLeft.Yes
        Me.chkDisTotal.Size = New Size(127, 20)
        Me.chkDisTotal.TabIndex = 13
        Me.chkDisTotal.Text = "Discount on Total"
        Me.ToolTip1.SetToolTip(Me.chkDisTotal, "Check or UnCheck.")
        Me.chkDisTotal.UseVisualStyleBackColor = False
        Me.chkDisTotal.Visible = False
        ' 
        ' chkSautoShQtyF2
        ' 
        Me.chkSautoShQtyF2.AutoSize = True
        Me.chkSautoShQtyF2.BackColor = System.Drawing.Color.Transparent
        Me.chkSautoShQtyF2.CheckAlign = ContentAlignment.MiddleRight
        Me.chkSautoShQtyF2.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSautoShQtyF2.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.chkSautoShQtyF2.Location = New Point(493, 10)
        Me.chkSautoShQtyF2.Name = "chkSautoShQtyF2"
        Me.chkSautoShQtyF2.RightToLeft = RightToLeft.Yes
        Me.chkSautoShQtyF2.Size = New Size(244, 36)
        Me.chkSautoShQtyF2.TabIndex = 28
        Me.chkSautoShQtyF2.Text = "Auto Display Last Bill Information On " & vbCrLf & "                                         Quantity"
        Me.ToolTip1.SetToolTip(Me.chkSautoShQtyF2, "Check or UnCheck.")
        Me.chkSautoShQtyF2.UseVisualStyleBackColor = False
        ' 
        ' chkHotInfo
        ' 
        Me.chkHotInfo.AutoSize = True
        Me.chkHotInfo.BackColor = System.Drawing.Color.LawnGreen
        Me.chkHotInfo.CheckAlign = ContentAlignment.MiddleRight
        Me.chkHotInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkHotInfo.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.chkHotInfo.Location = New Point(743, 120)
        Me.chkHotInfo.Name = "chkHotInfo"
        Me.chkHotInfo.RightToLeft = RightToLeft.Yes
        Me.chkHotInfo.Size = New Size(71, 20)
        Me.chkHotInfo.TabIndex = 42
        Me.chkHotInfo.Text = "Hot Info"
        Me.ToolTip1.SetToolTip(Me.chkHotInfo, "Check or UnCheck.")
        Me.chkHotInfo.UseVisualStyleBackColor = False
        ' 
        ' chkMaster
        ' 
        Me.chkMaster.AutoSize = True
        Me.chkMaster.BackColor = System.Drawing.Color.Transparent
        Me.chkMaster.CheckAlign = ContentAlignment.MiddleRight
        Me.chkMaster.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkMaster.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.chkMaster.Location = New Point(249, 249)
        Me.chkMaster.Name = "chkMaster"
        Me.chkMaster.RightToLeft = RightToLeft.Yes
        Me.chkMaster.Size = New Size(174, 20)
        Me.chkMaster.TabIndex = 20
        Me.chkMaster.Text = "Stop On Master Discount"
        Me.ToolTip1.SetToolTip(Me.chkMaster, "Check or UnCheck.")
        Me.chkMaster.UseVisualStyleBackColor = False
        ' 
        ' chkOrderQty
        ' 
        Me.chkOrderQty.AutoSize = True
        Me.chkOrderQty.BackColor = System.Drawing.Color.Transparent
        Me.chkOrderQty.CheckAlign = ContentAlignment.MiddleRight
        Me.chkOrderQty.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkOrderQty.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.chkOrderQty.Location = New Point(249, 335)
        Me.chkOrderQty.Name = "chkOrderQty"
        Me.chkOrderQty.RightToLeft = RightToLeft.Yes
        Me.chkOrderQty.Size = New Size(133, 20)
        Me.chkOrderQty.TabIndex = 24
        Me.chkOrderQty.Text = "Stop on Order Qty"
        Me.ToolTip1.SetToolTip(Me.chkOrderQty, "Check or UnCheck.")
        Me.chkOrderQty.UseVisualStyleBackColor = False
        ' 
        ' Txtshowtoutsaleperson
        ' 
        Me.Txtshowtoutsaleperson.AcceptsReturn = True
        Me.Txtshowtoutsaleperson.BackColor = System.Drawing.SystemColors.Window
        Me.Txtshowtoutsaleperson.BorderStyle = BorderStyle.FixedSingle
        Me.Txtshowtoutsaleperson.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txtshowtoutsaleperson.Font = New Font("Arial", 8.0F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Me.Txtshowtoutsaleperson.Location = New Point(199, 170)
        Me.Txtshowtoutsaleperson.MaxLength = 2
        Me.Txtshowtoutsaleperson.Name = "Txtshowtoutsaleperson"
        Call InitializeComponentPart2()
        Call InitializeComponentPart3()
        Call InitializeComponentPart4()
        Call InitializeComponentPart5()
        Call InitializeComponentPart6()
        Call InitializeComponentPart7()
        Call InitializeComponentPart8()
        Call InitializeComponentPart9()
        Call InitializeComponentPart10()
        Call InitializeComponentPart11()
    End Sub

End Class
