Partial Class Extra1
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Extra1))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.List2 = New System.Windows.Forms.CheckedListBox()
        Me.List1 = New System.Windows.Forms.CheckedListBox()
        Me.DelSetting = New System.Windows.Forms.Button()
        Me.SettingMakeDefault = New System.Windows.Forms.CheckBox()
        Me.ColReportSavedBox = New System.Windows.Forms.CheckedListBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Combo2 = New System.Windows.Forms.ComboBox()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Command7 = New System.Windows.Forms.Button()
        Me.OptionButton2 = New System.Windows.Forms.RadioButton()
        Me.OptionButton1 = New System.Windows.Forms.RadioButton()
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.CommonDialog1Open = New System.Windows.Forms.OpenFileDialog()
        Me.CommonDialog1Save = New System.Windows.Forms.SaveFileDialog()
        Me.CommonDialog1Font = New System.Windows.Forms.FontDialog()
        Me.CommonDialog1Color = New System.Windows.Forms.ColorDialog()
        Me.CommonDialog1Print = New System.Windows.Forms.PrintDialog()
        Me.Combo1 = New System.Windows.Forms.ComboBox()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.UseDate2 = New System.Windows.Forms.MaskedTextBox()
        Me.UseDate1 = New System.Windows.Forms.MaskedTextBox()
        Me._Label8_3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label8 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.mnulist = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsalesmanwise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsalesmanwisebycompiled = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsalesmanwisebyproduct = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsalesmanwiseschemeledger = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsalesmanwiseschemeledgerbill = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptallsalesman = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptallsalesmanbysalesman = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptallsalesmanbysalesmancollection = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumonthlycollection = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptallsalesmanbysalesmanoutstanding = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptallsalesmanbysalesmancompanysale = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptallsalesmanchallanformatsalespanalysis = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptallsalesmanchallanformat = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptallsalesmanchallanformatsalesexe = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsalesmanwisesaleshqtrpartyprod = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsalesmanwisedailyreport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsalesmanwiseroutebillwise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsalesmanwiserouteoutstanding = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsalesmanwisecoll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsalesmanwisebillpay = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptledgerSalesManWise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsalesmanwisesalesumm = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsalesmanwisebillcoll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsalesmanwisebillcolldetail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsalesmanwiseledger = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsalesmanwisesalesreturn = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLine3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnurptlevelBrandwiseSale = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptlevelBrandMonthly = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptExtra_3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptExtra_10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptExtra_4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptExtra_5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptExtra_6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptExtra_7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptExtra_8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptExtra_9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptExtra_11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptExtra_12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptExtra_13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptExtra_14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptExtra_2907_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptExtra_2907_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptExtra_290912 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExecutiveGroupSaleSummaryTE = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptSalesManMsrAnalysisReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptSalesManMsrAnalysisReport_sd_rsmonth = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptSalesManMsrAnalysisReport_sr_rsVol = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptSalesManMsrAnalysisReport_srmnthvolvall = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptSalesSDRSDepotMnthSKUwseValVol = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptSalesNKRSOSValReportDaywise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptCo_SD_SKUwise_MnthwiseValVol = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptSD_MnthwseSKUwiseClsgVolVal = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptSDNonMvngStkReportVolVal = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsalesmanwiseqtywise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptallsalesmanMBO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptallsalesmanpartyqty = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptgodownwise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptgodownwisetransfer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptgodownwiseledger = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnugodownwisestockreport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptgodownwiseledgerprod = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptgodownwisesalesstockstatement = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptgodownwisesalesstockstatementall = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptgodownwisesalesstockstatementdetail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptgodownwisesalesstockstatementgroupsummary = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptgodownwisesalesstockstatementsummary = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptgodownwisesalesstockstatementgroupwise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptgodownwisesalesstockstatementsummarygroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptgodownwisetransferproduct = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptgroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptgroupstock = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExtractRegisterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LCRegisterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GPDetailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StockRegisterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DayWiseStockReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptpackingslip = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptpackingslipmulsliptosininv = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptlevel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptLevelsalesmanprod = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptLevelsalesmanpartyprod = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptLevelpartywise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptLevelssalesmanparty = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptLevelheadqtrprod = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptLevelsalesmancompany = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptLevelcompany = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptlevelSaleBillCopyAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptaccounts = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptaccountshead = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptaccountsheadsumm = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptaccountspartydetailmultidisc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptaccountspartydetail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptaccountspurreg = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptaccountspartydetailpur = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptaccountspartydetailpurproduct = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptaccountsshortreghister = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptaccountsshortregisterprod = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptaccountsformd11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptaccountsformrt1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptaccountsformrt2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptaccountsformd11detail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptaccountssuppbilldetail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptaccountspartybilldetail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptaccountschequedet = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptaccreportcleardate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptaccreportchecklist = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptaccreportexpmon = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptaccrecordstatistics = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptaccvatreport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptacccashflow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptaccLedgerProdDetail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptaccOutstandingInterestCalculation = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptaccPurchaseInterestCalculation = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuemilisting = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuemiduelist = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptotherreport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptotherreportdatewise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptotherreportdatewiseproductwisesales = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptotherreportcleartransdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptallsalesmanchallanformatsalesgroupsales = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptallotherlr = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptallothermultiregister = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptallclaimregister = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptotherreportmledger = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptotherreportMasterOutstanding = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptotherreportcomm = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptotherreportMaster = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptotherreportsalesummary = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptotherreportsaledetail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptotherreportProfitcomp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptotherreportreconcile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptotherreportpurbatchdiff = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptotherreportproductdetail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptotherreportreplace = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptotherreportremarksrpt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptotherreportmrreceipt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptotherreportmrreceiptIssue = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptotherreportmrreciptdetail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptotherreportsorder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptotherreBillWise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptotherreProductWise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptotherreportporder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptotherreportporderReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptotherreportporderPending = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptotherreportProductWise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuadditionalrpt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptotherreporConversion_Report = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptotherreporConversion_Report_datePlanWise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptotherreporConversion_ReportProduct_Wise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuproductwisesalesman = New System.Windows.Forms.ToolStripMenuItem()
        Me.SchemeCircularToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuvehicle = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuvehiclesummaryreport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptMYear = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptMYearSelection = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptMYearProdwisesale = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptMYearHeadqtrprod = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptMYearProductMonthly = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptMYearSaleCollCredit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptMYearCollectionHqrParty = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptMYearCollectionStateParty = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptMYearSelectionPurchaseCompnayProductWise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumultihead = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusalereportbillwise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuallsopc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusaler = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnupurchaser = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusaleregisterprty = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnupurchaseregistersupplier = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuloyaltiprogram = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnucardlist = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnucardtypewise = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoyaltyPartywiseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWebOrder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWebMaster = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWebVehicleMaster = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWebFactoryMaster = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImportWebOrder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOrderToSaleInvoice = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWebReporting = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuwindowsbased = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusalereport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnupartybill = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuhqtrbill = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnupurchasereport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnustockreport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccreport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnulisting = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnugraphicalreport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnugstreport = New System.Windows.Forms.ToolStripMenuItem()
        Me.HeadWiseLedgerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HeadWisePaymentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HeadWiseReceiptReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaleOutstandingReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DateWiseBillWiseExpenseDetailReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IncomeAndExpenseReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnugstreports = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnugstsalereport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnugstpurchasereport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnugstotherreport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnugstinputoutput = New System.Windows.Forms.ToolStripMenuItem()
        Me.GSTIOOnSaleBasisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuwindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopupMenuExtra1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopupMenuOpenNewExtra1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopupMenuUnfreezeExtra1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopupMenuChangeDateExtra1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopupMenuCurrentReportPeriodExtra1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingBox = New System.Windows.Forms.GroupBox()
        Me.Frame2.SuspendLayout()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainMenu1.SuspendLayout()
        Me.SettingBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'List2
        '
        List2.BackColor = System.Drawing.SystemColors.Window
        Me.List2.Cursor = System.Windows.Forms.Cursors.Default
        List2.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        List2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List2.Location = New System.Drawing.Point(149, 72)
        Me.List2.Name = "List2"
        List2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List2.Size = New System.Drawing.Size(252, 140)
        Me.List2.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.List2, "F3 - Check All, Shift + F3 Clear All, Ctrl + F3 Revert Selection")
        Me.List2.Visible = False
        '
        'List1
        '
        List1.BackColor = System.Drawing.SystemColors.Window
        Me.List1.Cursor = System.Windows.Forms.Cursors.Default
        List1.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        List1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List1.Location = New System.Drawing.Point(439, 72)
        Me.List1.Name = "List1"
        List1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List1.Size = New System.Drawing.Size(271, 310)
        Me.List1.Sorted = True
        Me.List1.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.List1, "F3 - Check All, Shift + F3 Clear All, Ctrl + F3 Revert Selection")
        Me.List1.Visible = False
        '
        'DelSetting
        '
        Me.DelSetting.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DelSetting.Dock = System.Windows.Forms.DockStyle.Right
        Me.DelSetting.FlatAppearance.BorderSize = 0
        Me.DelSetting.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.DelSetting.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DelSetting.Location = New System.Drawing.Point(1070, 16)
        Me.DelSetting.Name = "DelSetting"
        Me.DelSetting.Size = New System.Drawing.Size(187, 25)
        Me.DelSetting.TabIndex = 4
        Me.DelSetting.Text = "Delete Selected Setting"
        Me.ToolTip1.SetToolTip(Me.DelSetting, "To delete checked any items from saved setting and" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Unchecked make default setting.")
        Me.DelSetting.UseVisualStyleBackColor = True
        '
        'SettingMakeDefault
        '
        Me.SettingMakeDefault.CausesValidation = False
        Me.SettingMakeDefault.Dock = System.Windows.Forms.DockStyle.Left
        Me.SettingMakeDefault.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SettingMakeDefault.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SettingMakeDefault.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.SettingMakeDefault.Location = New System.Drawing.Point(443, 16)
        Me.SettingMakeDefault.Name = "SettingMakeDefault"
        Me.SettingMakeDefault.Size = New System.Drawing.Size(134, 25)
        Me.SettingMakeDefault.TabIndex = 3
        Me.SettingMakeDefault.Text = "Make Default"
        Me.ToolTip1.SetToolTip(Me.SettingMakeDefault, "Make true to show customizing report next time(only show saved fields).")
        Me.SettingMakeDefault.UseVisualStyleBackColor = True
        '
        'ColReportSavedBox
        '
        ColReportSavedBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ColReportSavedBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ColReportSavedBox.CausesValidation = False
        Me.ColReportSavedBox.CheckOnClick = True
        Me.ColReportSavedBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ColReportSavedBox.Dock = System.Windows.Forms.DockStyle.Left
        ColReportSavedBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ColReportSavedBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ColReportSavedBox.Items.AddRange(New Object() {"ItemReport1"})
        Me.ColReportSavedBox.Location = New System.Drawing.Point(9, 16)
        Me.ColReportSavedBox.Name = "ColReportSavedBox"
        Me.ColReportSavedBox.Size = New System.Drawing.Size(434, 25)
        Me.ColReportSavedBox.Sorted = True
        Me.ColReportSavedBox.TabIndex = 2
        Me.ColReportSavedBox.TabStop = False
        Me.ToolTip1.SetToolTip(Me.ColReportSavedBox, "Check true to show customizing report (only show saved fields).")
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1
        '
        'Command5
        '
        Command5.BackColor = System.Drawing.Color.Lime
        Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command5.Location = New System.Drawing.Point(812, 576)
        Me.Command5.Name = "Command5"
        Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command5.Size = New System.Drawing.Size(104, 29)
        Me.Command5.TabIndex = 20
        Me.Command5.TabStop = False
        Me.Command5.Text = "Get Format"
        Me.Command5.UseVisualStyleBackColor = False
        Me.Command5.Visible = False
        '
        'Command4
        '
        Command4.BackColor = System.Drawing.Color.Lime
        Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command4.Location = New System.Drawing.Point(691, 576)
        Me.Command4.Name = "Command4"
        Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command4.Size = New System.Drawing.Size(113, 29)
        Me.Command4.TabIndex = 19
        Me.Command4.TabStop = False
        Me.Command4.Text = "Save Format"
        Me.Command4.UseVisualStyleBackColor = False
        Me.Command4.Visible = False
        '
        'Command3
        '
        Command3.BackColor = System.Drawing.Color.Lime
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Location = New System.Drawing.Point(588, 576)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(94, 29)
        Me.Command3.TabIndex = 16
        Me.Command3.TabStop = False
        Me.Command3.Text = "Tool&Bar"
        Me.Command3.UseVisualStyleBackColor = False
        '
        'Command2
        '
        Command2.BackColor = System.Drawing.Color.Lime
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(439, 576)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(132, 29)
        Me.Command2.TabIndex = 15
        Me.Command2.Text = "&Print / Preview"
        Me.Command2.UseVisualStyleBackColor = False
        '
        'Combo2
        '
        Combo2.BackColor = System.Drawing.SystemColors.Window
        Me.Combo2.Cursor = System.Windows.Forms.Cursors.Default
        Combo2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Combo2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Combo2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo2.Location = New System.Drawing.Point(439, 26)
        Me.Combo2.Name = "Combo2"
        Combo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo2.Size = New System.Drawing.Size(280, 24)
        Me.Combo2.Sorted = True
        Me.Combo2.TabIndex = 12
        Me.Combo2.Visible = False
        '
        'Frame2
        '
        Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.Command7)
        Me.Frame2.Controls.Add(Me.OptionButton2)
        Me.Frame2.Controls.Add(Me.OptionButton1)
        Me.Frame2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(785, 2)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(188, 47)
        Me.Frame2.TabIndex = 11
        Me.Frame2.TabStop = False
        '
        'Command7
        '
        Command7.BackColor = System.Drawing.SystemColors.Control
        Me.Command7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command7.Location = New System.Drawing.Point(121, 11)
        Me.Command7.Name = "Command7"
        Me.Command7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command7.Size = New System.Drawing.Size(57, 29)
        Me.Command7.TabIndex = 5
        Me.Command7.Text = "Sort"
        Me.Command7.UseVisualStyleBackColor = False
        '
        'OptionButton2
        '
        Me.OptionButton2.AutoSize = True
        Me.OptionButton2.Location = New System.Drawing.Point(56, 17)
        Me.OptionButton2.Name = "OptionButton2"
        Me.OptionButton2.Size = New System.Drawing.Size(45, 18)
        Me.OptionButton2.TabIndex = 4
        Me.OptionButton2.Text = "DES"
        '
        'OptionButton1
        '
        Me.OptionButton1.AutoSize = True
        Me.OptionButton1.Location = New System.Drawing.Point(8, 17)
        Me.OptionButton1.Name = "OptionButton1"
        Me.OptionButton1.Size = New System.Drawing.Size(47, 18)
        Me.OptionButton1.TabIndex = 3
        Me.OptionButton1.Text = "ASC"
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.AllowDrop = True
        Me.MSHFlexGrid1.DataSource = Nothing
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(7, 68)
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.OcxState = CType(resources.GetObject("MSHFlexGrid1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(777, 441)
        Me.MSHFlexGrid1.TabIndex = 1
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox1.Location = New System.Drawing.Point(990, 280)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.RichTextBox1.Size = New System.Drawing.Size(131, 28)
        Me.RichTextBox1.TabIndex = 6
        Me.RichTextBox1.TabStop = False
        Me.RichTextBox1.Text = "RichTextBox1"
        Me.RichTextBox1.Visible = False
        '
        'Combo1
        '
        Combo1.BackColor = System.Drawing.SystemColors.Window
        Me.Combo1.Cursor = System.Windows.Forms.Cursors.Default
        Combo1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Combo1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Combo1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo1.Location = New System.Drawing.Point(131, 26)
        Me.Combo1.Name = "Combo1"
        Combo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo1.Size = New System.Drawing.Size(299, 24)
        Me.Combo1.Sorted = True
        Me.Combo1.TabIndex = 0
        Me.Combo1.Visible = False
        '
        'Command1
        '
        Command1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(327, 576)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(85, 29)
        Me.Command1.TabIndex = 2
        Me.Command1.Text = "Re&Ject"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'UseDate2
        '
        Me.UseDate2.AllowPromptAsInput = False
        Me.UseDate2.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UseDate2.Location = New System.Drawing.Point(968, 608)
        Me.UseDate2.Mask = "##/##/####"
        Me.UseDate2.Name = "UseDate2"
        Me.UseDate2.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.UseDate2.Size = New System.Drawing.Size(94, 22)
        Me.UseDate2.TabIndex = 17
        '
        'UseDate1
        '
        Me.UseDate1.AllowPromptAsInput = False
        Me.UseDate1.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UseDate1.Location = New System.Drawing.Point(868, 608)
        Me.UseDate1.Mask = "##/##/####"
        Me.UseDate1.Name = "UseDate1"
        Me.UseDate1.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.UseDate1.Size = New System.Drawing.Size(94, 22)
        Me.UseDate1.TabIndex = 18
        '
        '_Label8_3
        '
        Me._Label8_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label8_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.SetIndex(Me._Label8_3, CType(3, Short))
        Me._Label8_3.Location = New System.Drawing.Point(693, 610)
        Me._Label8_3.Name = "_Label8_3"
        Me._Label8_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_3.Size = New System.Drawing.Size(169, 29)
        Me._Label8_3.TabIndex = 21
        Me._Label8_3.Text = "Current Report Period :"
        Me._Label8_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(579, 38)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(48, 19)
        Me.Label4.TabIndex = 10
        Me.Label4.Visible = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(0, 46)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(906, 19)
        Me.Label3.TabIndex = 9
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(616, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(57, 19)
        Me.Label2.TabIndex = 8
        Me.Label2.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(37, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(150, 19)
        Me.Label1.TabIndex = 7
        Me.Label1.Visible = False
        '
        'MainMenu1
        '
        Me.MainMenu1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnulist, Me.mnurptMYear, Me.mnumultihead, Me.mnuloyaltiprogram, Me.mnuWebOrder, Me.mnuwindowsbased, Me.mnugstreports, Me.mnuwindow, Me.PopupMenuExtra1})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Padding = New System.Windows.Forms.Padding(7, 2, 0, 2)
        Me.MainMenu1.Size = New System.Drawing.Size(1260, 25)
        Me.MainMenu1.TabIndex = 22
        '
        'mnulist
        '
        Me.mnulist.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptsalesmanwise, Me.mnurptsalesmanwiseqtywise, Me.mnurptgodownwise, Me.mnurptgroup, Me.mnurptpackingslip, Me.mnurptlevel, Me.mnurptaccounts, Me.mnurptotherreport, Me.mnuvehicle})
        Me.mnulist.Name = "mnulist"
        Me.mnulist.Size = New System.Drawing.Size(105, 21)
        Me.mnulist.Text = "&Special Report"
        '
        'mnurptsalesmanwise
        '
        Me.mnurptsalesmanwise.AutoSize = False
        Me.mnurptsalesmanwise.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnurptsalesmanwise.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptsalesmanwisebycompiled, Me.mnurptsalesmanwisebyproduct, Me.mnurptsalesmanwiseschemeledger, Me.mnurptsalesmanwiseschemeledgerbill, Me.mnurptallsalesman, Me.mnurptallsalesmanbysalesman, Me.mnurptallsalesmanbysalesmancollection, Me.mnumonthlycollection, Me.mnurptallsalesmanbysalesmanoutstanding, Me.mnurptallsalesmanbysalesmancompanysale, Me.mnurptallsalesmanchallanformatsalespanalysis, Me.ToolStripMenuItem1, Me.mnurptallsalesmanchallanformat, Me.mnurptallsalesmanchallanformatsalesexe, Me.mnurptsalesmanwisesaleshqtrpartyprod, Me.mnurptsalesmanwisedailyreport, Me.mnurptsalesmanwiseroutebillwise, Me.mnurptsalesmanwiserouteoutstanding, Me.mnurptsalesmanwisecoll, Me.mnurptsalesmanwisebillpay, Me.mnurptledgerSalesManWise, Me.mnurptsalesmanwisesalesumm, Me.mnurptsalesmanwisebillcoll, Me.mnurptsalesmanwisebillcolldetail, Me.mnurptsalesmanwiseledger, Me.mnurptsalesmanwisesalesreturn, Me.mnuLine3, Me.mnurptlevelBrandwiseSale, Me.mnurptlevelBrandMonthly, Me.mnurptExtra_3, Me.mnurptExtra_10, Me.mnurptExtra_4, Me.mnurptExtra_5, Me.mnurptExtra_6, Me.mnurptExtra_7, Me.mnurptExtra_8, Me.mnurptExtra_9, Me.mnurptExtra_11, Me.mnurptExtra_12, Me.mnurptExtra_13, Me.mnurptExtra_14, Me.mnurptExtra_2907_1, Me.mnurptExtra_2907_2, Me.mnurptExtra_290912, Me.mnuExecutiveGroupSaleSummaryTE, Me.mnurptSalesManMsrAnalysisReport})
        Me.mnurptsalesmanwise.Name = "mnurptsalesmanwise"
        Me.mnurptsalesmanwise.Overflow = System.Windows.Forms.ToolStripItemOverflow.AsNeeded
        Me.mnurptsalesmanwise.Size = New System.Drawing.Size(200, 20)
        Me.mnurptsalesmanwise.Text = "Sales Man Wise"
        '
        'mnurptsalesmanwisebycompiled
        '
        Me.mnurptsalesmanwisebycompiled.Name = "mnurptsalesmanwisebycompiled"
        Me.mnurptsalesmanwisebycompiled.Size = New System.Drawing.Size(423, 22)
        Me.mnurptsalesmanwisebycompiled.Text = "Road Challan"
        '
        'mnurptsalesmanwisebyproduct
        '
        Me.mnurptsalesmanwisebyproduct.Name = "mnurptsalesmanwisebyproduct"
        Me.mnurptsalesmanwisebyproduct.Size = New System.Drawing.Size(423, 22)
        Me.mnurptsalesmanwisebyproduct.Text = "Sales Man By Product"
        '
        'mnurptsalesmanwiseschemeledger
        '
        Me.mnurptsalesmanwiseschemeledger.Name = "mnurptsalesmanwiseschemeledger"
        Me.mnurptsalesmanwiseschemeledger.Size = New System.Drawing.Size(423, 22)
        Me.mnurptsalesmanwiseschemeledger.Text = "Scheme Ledger (Product Wise)"
        '
        'mnurptsalesmanwiseschemeledgerbill
        '
        Me.mnurptsalesmanwiseschemeledgerbill.Name = "mnurptsalesmanwiseschemeledgerbill"
        Me.mnurptsalesmanwiseschemeledgerbill.Size = New System.Drawing.Size(423, 22)
        Me.mnurptsalesmanwiseschemeledgerbill.Text = "Scheme Ledger (Bill wise)"
        '
        'mnurptallsalesman
        '
        Me.mnurptallsalesman.Name = "mnurptallsalesman"
        Me.mnurptallsalesman.Size = New System.Drawing.Size(423, 22)
        Me.mnurptallsalesman.Text = "All Sales Man"
        '
        'mnurptallsalesmanbysalesman
        '
        Me.mnurptallsalesmanbysalesman.Name = "mnurptallsalesmanbysalesman"
        Me.mnurptallsalesmanbysalesman.Size = New System.Drawing.Size(423, 22)
        Me.mnurptallsalesmanbysalesman.Text = "Bill Wise Sale By Sales Exec."
        '
        'mnurptallsalesmanbysalesmancollection
        '
        Me.mnurptallsalesmanbysalesmancollection.Name = "mnurptallsalesmanbysalesmancollection"
        Me.mnurptallsalesmanbysalesmancollection.Size = New System.Drawing.Size(423, 22)
        Me.mnurptallsalesmanbysalesmancollection.Text = "Sales Exec. Wise Coll."
        '
        'mnumonthlycollection
        '
        Me.mnumonthlycollection.Name = "mnumonthlycollection"
        Me.mnumonthlycollection.Size = New System.Drawing.Size(423, 22)
        Me.mnumonthlycollection.Text = "Monthly Collection"
        '
        'mnurptallsalesmanbysalesmanoutstanding
        '
        Me.mnurptallsalesmanbysalesmanoutstanding.Name = "mnurptallsalesmanbysalesmanoutstanding"
        Me.mnurptallsalesmanbysalesmanoutstanding.Size = New System.Drawing.Size(423, 22)
        Me.mnurptallsalesmanbysalesmanoutstanding.Text = "Bill Wise Outstanding By Sales Exec."
        '
        'mnurptallsalesmanbysalesmancompanysale
        '
        Me.mnurptallsalesmanbysalesmancompanysale.Name = "mnurptallsalesmanbysalesmancompanysale"
        Me.mnurptallsalesmanbysalesmancompanysale.Size = New System.Drawing.Size(423, 22)
        Me.mnurptallsalesmanbysalesmancompanysale.Text = "Company wise Sale"
        '
        'mnurptallsalesmanchallanformatsalespanalysis
        '
        Me.mnurptallsalesmanchallanformatsalespanalysis.Name = "mnurptallsalesmanchallanformatsalespanalysis"
        Me.mnurptallsalesmanchallanformatsalespanalysis.Size = New System.Drawing.Size(423, 22)
        Me.mnurptallsalesmanchallanformatsalespanalysis.Text = "Sales Person Analysis Report"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(423, 22)
        Me.ToolStripMenuItem1.Text = "ToolStripMenuItem1"
        '
        'mnurptallsalesmanchallanformat
        '
        Me.mnurptallsalesmanchallanformat.Name = "mnurptallsalesmanchallanformat"
        Me.mnurptallsalesmanchallanformat.Size = New System.Drawing.Size(423, 22)
        Me.mnurptallsalesmanchallanformat.Text = "Challan Format"
        '
        'mnurptallsalesmanchallanformatsalesexe
        '
        Me.mnurptallsalesmanchallanformatsalesexe.Name = "mnurptallsalesmanchallanformatsalesexe"
        Me.mnurptallsalesmanchallanformatsalesexe.Size = New System.Drawing.Size(423, 22)
        Me.mnurptallsalesmanchallanformatsalesexe.Text = "Bill Wise Profit By Sales Exec."
        '
        'mnurptsalesmanwisesaleshqtrpartyprod
        '
        Me.mnurptsalesmanwisesaleshqtrpartyprod.Name = "mnurptsalesmanwisesaleshqtrpartyprod"
        Me.mnurptsalesmanwisesaleshqtrpartyprod.Size = New System.Drawing.Size(423, 22)
        Me.mnurptsalesmanwisesaleshqtrpartyprod.Text = "Sales Man/ Hqtr/Party/Product Report"
        '
        'mnurptsalesmanwisedailyreport
        '
        Me.mnurptsalesmanwisedailyreport.Name = "mnurptsalesmanwisedailyreport"
        Me.mnurptsalesmanwisedailyreport.Size = New System.Drawing.Size(423, 22)
        Me.mnurptsalesmanwisedailyreport.Text = "Daily Report"
        '
        'mnurptsalesmanwiseroutebillwise
        '
        Me.mnurptsalesmanwiseroutebillwise.Name = "mnurptsalesmanwiseroutebillwise"
        Me.mnurptsalesmanwiseroutebillwise.Size = New System.Drawing.Size(423, 22)
        Me.mnurptsalesmanwiseroutebillwise.Text = "Sales Man / Route Wise Bill Report"
        '
        'mnurptsalesmanwiserouteoutstanding
        '
        Me.mnurptsalesmanwiserouteoutstanding.Name = "mnurptsalesmanwiserouteoutstanding"
        Me.mnurptsalesmanwiserouteoutstanding.Size = New System.Drawing.Size(423, 22)
        Me.mnurptsalesmanwiserouteoutstanding.Text = "Sales Man / Route Wise Outstanding"
        '
        'mnurptsalesmanwisecoll
        '
        Me.mnurptsalesmanwisecoll.Name = "mnurptsalesmanwisecoll"
        Me.mnurptsalesmanwisecoll.Size = New System.Drawing.Size(423, 22)
        Me.mnurptsalesmanwisecoll.Text = "Sales Man Collection [Detail/Summary]"
        '
        'mnurptsalesmanwisebillpay
        '
        Me.mnurptsalesmanwisebillpay.Name = "mnurptsalesmanwisebillpay"
        Me.mnurptsalesmanwisebillpay.Size = New System.Drawing.Size(423, 22)
        Me.mnurptsalesmanwisebillpay.Text = "Sales Man Bill payment Detail"
        '
        'mnurptledgerSalesManWise
        '
        Me.mnurptledgerSalesManWise.Name = "mnurptledgerSalesManWise"
        Me.mnurptledgerSalesManWise.Size = New System.Drawing.Size(423, 22)
        Me.mnurptledgerSalesManWise.Text = "Sales Man Wise Ledger"
        '
        'mnurptsalesmanwisesalesumm
        '
        Me.mnurptsalesmanwisesalesumm.Checked = True
        Me.mnurptsalesmanwisesalesumm.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnurptsalesmanwisesalesumm.Name = "mnurptsalesmanwisesalesumm"
        Me.mnurptsalesmanwisesalesumm.Size = New System.Drawing.Size(423, 22)
        Me.mnurptsalesmanwisesalesumm.Text = "Sales Man Summary"
        '
        'mnurptsalesmanwisebillcoll
        '
        Me.mnurptsalesmanwisebillcoll.Name = "mnurptsalesmanwisebillcoll"
        Me.mnurptsalesmanwisebillcoll.Size = New System.Drawing.Size(423, 22)
        Me.mnurptsalesmanwisebillcoll.Text = "Bill Collection Report"
        '
        'mnurptsalesmanwisebillcolldetail
        '
        Me.mnurptsalesmanwisebillcolldetail.Name = "mnurptsalesmanwisebillcolldetail"
        Me.mnurptsalesmanwisebillcolldetail.Size = New System.Drawing.Size(423, 22)
        Me.mnurptsalesmanwisebillcolldetail.Text = "Bill Collection Detail"
        '
        'mnurptsalesmanwiseledger
        '
        Me.mnurptsalesmanwiseledger.Name = "mnurptsalesmanwiseledger"
        Me.mnurptsalesmanwiseledger.Size = New System.Drawing.Size(423, 22)
        Me.mnurptsalesmanwiseledger.Text = "Ledger"
        '
        'mnurptsalesmanwisesalesreturn
        '
        Me.mnurptsalesmanwisesalesreturn.Name = "mnurptsalesmanwisesalesreturn"
        Me.mnurptsalesmanwisesalesreturn.Size = New System.Drawing.Size(423, 22)
        Me.mnurptsalesmanwisesalesreturn.Text = "Sales Return Report"
        '
        'mnuLine3
        '
        Me.mnuLine3.Name = "mnuLine3"
        Me.mnuLine3.Size = New System.Drawing.Size(420, 6)
        '
        'mnurptlevelBrandwiseSale
        '
        Me.mnurptlevelBrandwiseSale.Name = "mnurptlevelBrandwiseSale"
        Me.mnurptlevelBrandwiseSale.Size = New System.Drawing.Size(423, 22)
        Me.mnurptlevelBrandwiseSale.Text = "BRAND PARTY WISE RPT"
        '
        'mnurptlevelBrandMonthly
        '
        Me.mnurptlevelBrandMonthly.Name = "mnurptlevelBrandMonthly"
        Me.mnurptlevelBrandMonthly.Size = New System.Drawing.Size(423, 22)
        Me.mnurptlevelBrandMonthly.Text = "BRAND SM-HQ-PY WISE SALE RPT (M)"
        '
        'mnurptExtra_3
        '
        Me.mnurptExtra_3.Name = "mnurptExtra_3"
        Me.mnurptExtra_3.Size = New System.Drawing.Size(423, 22)
        Me.mnurptExtra_3.Text = "SM-HQ-PY BRAND QTY WISE SALE RPT (M)"
        '
        'mnurptExtra_10
        '
        Me.mnurptExtra_10.Name = "mnurptExtra_10"
        Me.mnurptExtra_10.Size = New System.Drawing.Size(423, 22)
        Me.mnurptExtra_10.Text = "TOP PARTY ANALYSIS"
        '
        'mnurptExtra_4
        '
        Me.mnurptExtra_4.Name = "mnurptExtra_4"
        Me.mnurptExtra_4.Size = New System.Drawing.Size(423, 22)
        Me.mnurptExtra_4.Text = "SALE HQ-PY GROUP RPT"
        '
        'mnurptExtra_5
        '
        Me.mnurptExtra_5.Name = "mnurptExtra_5"
        Me.mnurptExtra_5.Size = New System.Drawing.Size(423, 22)
        Me.mnurptExtra_5.Text = "SM-HQ-PY MRP WISE SALE RPT"
        '
        'mnurptExtra_6
        '
        Me.mnurptExtra_6.Name = "mnurptExtra_6"
        Me.mnurptExtra_6.Size = New System.Drawing.Size(423, 22)
        Me.mnurptExtra_6.Text = "SM-HQ-PY WSIE NET SALE RPT"
        '
        'mnurptExtra_7
        '
        Me.mnurptExtra_7.Name = "mnurptExtra_7"
        Me.mnurptExtra_7.Size = New System.Drawing.Size(423, 22)
        Me.mnurptExtra_7.Text = "SM-DATE-HQ SALE SUMMARY"
        '
        'mnurptExtra_8
        '
        Me.mnurptExtra_8.Name = "mnurptExtra_8"
        Me.mnurptExtra_8.Size = New System.Drawing.Size(423, 22)
        Me.mnurptExtra_8.Text = "BILLING TREND COMPANY / PARTY WISE"
        '
        'mnurptExtra_9
        '
        Me.mnurptExtra_9.Name = "mnurptExtra_9"
        Me.mnurptExtra_9.Size = New System.Drawing.Size(423, 22)
        Me.mnurptExtra_9.Text = "ROOT ACTIVITY RPT"
        '
        'mnurptExtra_11
        '
        Me.mnurptExtra_11.Name = "mnurptExtra_11"
        Me.mnurptExtra_11.Size = New System.Drawing.Size(423, 22)
        Me.mnurptExtra_11.Text = "BILL SALES MAN WISE SALE REPORT"
        '
        'mnurptExtra_12
        '
        Me.mnurptExtra_12.Name = "mnurptExtra_12"
        Me.mnurptExtra_12.Size = New System.Drawing.Size(423, 22)
        Me.mnurptExtra_12.Text = "SALES MAN DAILY SALE COLL SHEET"
        '
        'mnurptExtra_13
        '
        Me.mnurptExtra_13.Name = "mnurptExtra_13"
        Me.mnurptExtra_13.Size = New System.Drawing.Size(423, 22)
        Me.mnurptExtra_13.Text = "CONTRIBUTION REPORT COMPANY - SALES MAN"
        '
        'mnurptExtra_14
        '
        Me.mnurptExtra_14.Name = "mnurptExtra_14"
        Me.mnurptExtra_14.Size = New System.Drawing.Size(423, 22)
        Me.mnurptExtra_14.Text = "CONTRIBUTION REPORT TOTAL-MONTH-COMPANY-PARTY"
        '
        'mnurptExtra_2907_1
        '
        Me.mnurptExtra_2907_1.Name = "mnurptExtra_2907_1"
        Me.mnurptExtra_2907_1.Size = New System.Drawing.Size(423, 22)
        Me.mnurptExtra_2907_1.Text = "OUTLET TRACKER"
        '
        'mnurptExtra_2907_2
        '
        Me.mnurptExtra_2907_2.Name = "mnurptExtra_2907_2"
        Me.mnurptExtra_2907_2.Size = New System.Drawing.Size(423, 22)
        Me.mnurptExtra_2907_2.Text = "DAILY SALES TRACKER"
        '
        'mnurptExtra_290912
        '
        Me.mnurptExtra_290912.Name = "mnurptExtra_290912"
        Me.mnurptExtra_290912.Size = New System.Drawing.Size(423, 22)
        Me.mnurptExtra_290912.Text = "EXECUTIVE  / GROUP  SALE SUMMARY"
        '
        'mnuExecutiveGroupSaleSummaryTE
        '
        Me.mnuExecutiveGroupSaleSummaryTE.Name = "mnuExecutiveGroupSaleSummaryTE"
        Me.mnuExecutiveGroupSaleSummaryTE.Size = New System.Drawing.Size(423, 22)
        Me.mnuExecutiveGroupSaleSummaryTE.Text = "EXECUTIVE  / GROUP  SALE SUMMARY - TE"
        '
        'mnurptSalesManMsrAnalysisReport
        '
        Me.mnurptSalesManMsrAnalysisReport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptSalesManMsrAnalysisReport_sd_rsmonth, Me.mnurptSalesManMsrAnalysisReport_sr_rsVol, Me.mnurptSalesManMsrAnalysisReport_srmnthvolvall, Me.mnurptSalesSDRSDepotMnthSKUwseValVol, Me.mnurptSalesNKRSOSValReportDaywise, Me.mnurptCo_SD_SKUwise_MnthwiseValVol, Me.mnurptSD_MnthwseSKUwiseClsgVolVal, Me.mnurptSDNonMvngStkReportVolVal})
        Me.mnurptSalesManMsrAnalysisReport.Name = "mnurptSalesManMsrAnalysisReport"
        Me.mnurptSalesManMsrAnalysisReport.Size = New System.Drawing.Size(423, 22)
        Me.mnurptSalesManMsrAnalysisReport.Text = "Salesman/Msr Analaysis Report"
        '
        'mnurptSalesManMsrAnalysisReport_sd_rsmonth
        '
        Me.mnurptSalesManMsrAnalysisReport_sd_rsmonth.Name = "mnurptSalesManMsrAnalysisReport_sd_rsmonth"
        Me.mnurptSalesManMsrAnalysisReport_sd_rsmonth.Size = New System.Drawing.Size(281, 22)
        Me.mnurptSalesManMsrAnalysisReport_sd_rsmonth.Text = "SD-RS Mnth SR RSwise Val Report"
        '
        'mnurptSalesManMsrAnalysisReport_sr_rsVol
        '
        Me.mnurptSalesManMsrAnalysisReport_sr_rsVol.Name = "mnurptSalesManMsrAnalysisReport_sr_rsVol"
        Me.mnurptSalesManMsrAnalysisReport_sr_rsVol.Size = New System.Drawing.Size(281, 22)
        Me.mnurptSalesManMsrAnalysisReport_sr_rsVol.Text = "SD-RS Mnthwise SR RS Vol Report"
        '
        'mnurptSalesManMsrAnalysisReport_srmnthvolvall
        '
        Me.mnurptSalesManMsrAnalysisReport_srmnthvolvall.Name = "mnurptSalesManMsrAnalysisReport_srmnthvolvall"
        Me.mnurptSalesManMsrAnalysisReport_srmnthvolvall.Size = New System.Drawing.Size(281, 22)
        Me.mnurptSalesManMsrAnalysisReport_srmnthvolvall.Text = "RSwise Mnthwse PB Bill Vol Val"
        '
        'mnurptSalesSDRSDepotMnthSKUwseValVol
        '
        Me.mnurptSalesSDRSDepotMnthSKUwseValVol.Name = "mnurptSalesSDRSDepotMnthSKUwseValVol"
        Me.mnurptSalesSDRSDepotMnthSKUwseValVol.Size = New System.Drawing.Size(281, 22)
        Me.mnurptSalesSDRSDepotMnthSKUwseValVol.Text = "SD-RS Depot Mnth SKUwse Val Vol"
        '
        'mnurptSalesNKRSOSValReportDaywise
        '
        Me.mnurptSalesNKRSOSValReportDaywise.Name = "mnurptSalesNKRSOSValReportDaywise"
        Me.mnurptSalesNKRSOSValReportDaywise.Size = New System.Drawing.Size(281, 22)
        Me.mnurptSalesNKRSOSValReportDaywise.Text = "RS OS Val Report Daywise"
        '
        'mnurptCo_SD_SKUwise_MnthwiseValVol
        '
        Me.mnurptCo_SD_SKUwise_MnthwiseValVol.Name = "mnurptCo_SD_SKUwise_MnthwiseValVol"
        Me.mnurptCo_SD_SKUwise_MnthwiseValVol.Size = New System.Drawing.Size(281, 22)
        Me.mnurptCo_SD_SKUwise_MnthwiseValVol.Text = "Co_SD SKUwise Mnthwise Val Vol"
        '
        'mnurptSD_MnthwseSKUwiseClsgVolVal
        '
        Me.mnurptSD_MnthwseSKUwiseClsgVolVal.Name = "mnurptSD_MnthwseSKUwiseClsgVolVal"
        Me.mnurptSD_MnthwseSKUwiseClsgVolVal.Size = New System.Drawing.Size(281, 22)
        Me.mnurptSD_MnthwseSKUwiseClsgVolVal.Text = "SD Mnthwse SKUwise Clsg Vol Val"
        '
        'mnurptSDNonMvngStkReportVolVal
        '
        Me.mnurptSDNonMvngStkReportVolVal.Name = "mnurptSDNonMvngStkReportVolVal"
        Me.mnurptSDNonMvngStkReportVolVal.Size = New System.Drawing.Size(281, 22)
        Me.mnurptSDNonMvngStkReportVolVal.Text = "SD Non Mvng Stk Report Vol Val"
        '
        'mnurptsalesmanwiseqtywise
        '
        Me.mnurptsalesmanwiseqtywise.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptallsalesmanMBO, Me.mnurptallsalesmanpartyqty})
        Me.mnurptsalesmanwiseqtywise.Name = "mnurptsalesmanwiseqtywise"
        Me.mnurptsalesmanwiseqtywise.Size = New System.Drawing.Size(200, 22)
        Me.mnurptsalesmanwiseqtywise.Text = "Sales Man (Qty Wise)"
        '
        'mnurptallsalesmanMBO
        '
        Me.mnurptallsalesmanMBO.Name = "mnurptallsalesmanMBO"
        Me.mnurptallsalesmanMBO.Size = New System.Drawing.Size(268, 22)
        Me.mnurptallsalesmanMBO.Text = "Hqtr wise MBO Report"
        '
        'mnurptallsalesmanpartyqty
        '
        Me.mnurptallsalesmanpartyqty.Name = "mnurptallsalesmanpartyqty"
        Me.mnurptallsalesmanpartyqty.Size = New System.Drawing.Size(268, 22)
        Me.mnurptallsalesmanpartyqty.Text = "Party wise / Qty wise Sale Report"
        '
        'mnurptgodownwise
        '
        Me.mnurptgodownwise.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptgodownwisetransfer, Me.mnurptgodownwiseledger, Me.mnugodownwisestockreport, Me.mnurptgodownwiseledgerprod, Me.mnurptgodownwisesalesstockstatement, Me.mnurptgodownwisetransferproduct})
        Me.mnurptgodownwise.Name = "mnurptgodownwise"
        Me.mnurptgodownwise.Size = New System.Drawing.Size(200, 22)
        Me.mnurptgodownwise.Text = "Godown Wise"
        '
        'mnurptgodownwisetransfer
        '
        Me.mnurptgodownwisetransfer.Name = "mnurptgodownwisetransfer"
        Me.mnurptgodownwisetransfer.Size = New System.Drawing.Size(255, 22)
        Me.mnurptgodownwisetransfer.Text = "Godown Transfer"
        '
        'mnurptgodownwiseledger
        '
        Me.mnurptgodownwiseledger.Name = "mnurptgodownwiseledger"
        Me.mnurptgodownwiseledger.Size = New System.Drawing.Size(255, 22)
        Me.mnurptgodownwiseledger.Text = "Stock Ledger"
        '
        'mnugodownwisestockreport
        '
        Me.mnugodownwisestockreport.Name = "mnugodownwisestockreport"
        Me.mnugodownwisestockreport.Size = New System.Drawing.Size(255, 22)
        Me.mnugodownwisestockreport.Text = "Product/ Godown Wise Report"
        '
        'mnurptgodownwiseledgerprod
        '
        Me.mnurptgodownwiseledgerprod.Name = "mnurptgodownwiseledgerprod"
        Me.mnurptgodownwiseledgerprod.Size = New System.Drawing.Size(255, 22)
        Me.mnurptgodownwiseledgerprod.Text = "Product Ledger"
        '
        'mnurptgodownwisesalesstockstatement
        '
        Me.mnurptgodownwisesalesstockstatement.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptgodownwisesalesstockstatementall, Me.mnurptgodownwisesalesstockstatementgroupwise})
        Me.mnurptgodownwisesalesstockstatement.Name = "mnurptgodownwisesalesstockstatement"
        Me.mnurptgodownwisesalesstockstatement.Size = New System.Drawing.Size(255, 22)
        Me.mnurptgodownwisesalesstockstatement.Text = "Sales && Stock Statement"
        '
        'mnurptgodownwisesalesstockstatementall
        '
        Me.mnurptgodownwisesalesstockstatementall.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptgodownwisesalesstockstatementdetail, Me.mnurptgodownwisesalesstockstatementgroupsummary, Me.mnurptgodownwisesalesstockstatementsummary})
        Me.mnurptgodownwisesalesstockstatementall.Name = "mnurptgodownwisesalesstockstatementall"
        Me.mnurptgodownwisesalesstockstatementall.Size = New System.Drawing.Size(145, 22)
        Me.mnurptgodownwisesalesstockstatementall.Text = "All"
        '
        'mnurptgodownwisesalesstockstatementdetail
        '
        Me.mnurptgodownwisesalesstockstatementdetail.Name = "mnurptgodownwisesalesstockstatementdetail"
        Me.mnurptgodownwisesalesstockstatementdetail.Size = New System.Drawing.Size(171, 22)
        Me.mnurptgodownwisesalesstockstatementdetail.Text = "Detail"
        '
        'mnurptgodownwisesalesstockstatementgroupsummary
        '
        Me.mnurptgodownwisesalesstockstatementgroupsummary.Name = "mnurptgodownwisesalesstockstatementgroupsummary"
        Me.mnurptgodownwisesalesstockstatementgroupsummary.Size = New System.Drawing.Size(171, 22)
        Me.mnurptgodownwisesalesstockstatementgroupsummary.Text = "Group Summary"
        '
        'mnurptgodownwisesalesstockstatementsummary
        '
        Me.mnurptgodownwisesalesstockstatementsummary.Name = "mnurptgodownwisesalesstockstatementsummary"
        Me.mnurptgodownwisesalesstockstatementsummary.Size = New System.Drawing.Size(171, 22)
        Me.mnurptgodownwisesalesstockstatementsummary.Text = "Summary"
        '
        'mnurptgodownwisesalesstockstatementgroupwise
        '
        Me.mnurptgodownwisesalesstockstatementgroupwise.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptgodownwisesalesstockstatementsummarygroup})
        Me.mnurptgodownwisesalesstockstatementgroupwise.Name = "mnurptgodownwisesalesstockstatementgroupwise"
        Me.mnurptgodownwisesalesstockstatementgroupwise.Size = New System.Drawing.Size(145, 22)
        Me.mnurptgodownwisesalesstockstatementgroupwise.Text = "Group Wise"
        '
        'mnurptgodownwisesalesstockstatementsummarygroup
        '
        Me.mnurptgodownwisesalesstockstatementsummarygroup.Name = "mnurptgodownwisesalesstockstatementsummarygroup"
        Me.mnurptgodownwisesalesstockstatementsummarygroup.Size = New System.Drawing.Size(130, 22)
        Me.mnurptgodownwisesalesstockstatementsummarygroup.Text = "Summary"
        '
        'mnurptgodownwisetransferproduct
        '
        Me.mnurptgodownwisetransferproduct.Name = "mnurptgodownwisetransferproduct"
        Me.mnurptgodownwisetransferproduct.Size = New System.Drawing.Size(255, 22)
        Me.mnurptgodownwisetransferproduct.Text = "Godown Transfer Product wise"
        '
        'mnurptgroup
        '
        Me.mnurptgroup.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptgroupstock, Me.ExtractRegisterToolStripMenuItem, Me.LCRegisterToolStripMenuItem, Me.GPDetailToolStripMenuItem, Me.StockRegisterToolStripMenuItem, Me.DayWiseStockReportToolStripMenuItem})
        Me.mnurptgroup.Name = "mnurptgroup"
        Me.mnurptgroup.Size = New System.Drawing.Size(200, 22)
        Me.mnurptgroup.Text = "Group wise Report"
        '
        'mnurptgroupstock
        '
        Me.mnurptgroupstock.Name = "mnurptgroupstock"
        Me.mnurptgroupstock.Size = New System.Drawing.Size(209, 22)
        Me.mnurptgroupstock.Text = "Stock Report"
        '
        'ExtractRegisterToolStripMenuItem
        '
        Me.ExtractRegisterToolStripMenuItem.Name = "ExtractRegisterToolStripMenuItem"
        Me.ExtractRegisterToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.ExtractRegisterToolStripMenuItem.Text = "Extract Register"
        '
        'LCRegisterToolStripMenuItem
        '
        Me.LCRegisterToolStripMenuItem.Name = "LCRegisterToolStripMenuItem"
        Me.LCRegisterToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.LCRegisterToolStripMenuItem.Text = "LC Register"
        '
        'GPDetailToolStripMenuItem
        '
        Me.GPDetailToolStripMenuItem.Name = "GPDetailToolStripMenuItem"
        Me.GPDetailToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.GPDetailToolStripMenuItem.Text = "Invoice Detail"
        '
        'StockRegisterToolStripMenuItem
        '
        Me.StockRegisterToolStripMenuItem.Name = "StockRegisterToolStripMenuItem"
        Me.StockRegisterToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.StockRegisterToolStripMenuItem.Text = "Stock Register"
        '
        'DayWiseStockReportToolStripMenuItem
        '
        Me.DayWiseStockReportToolStripMenuItem.Name = "DayWiseStockReportToolStripMenuItem"
        Me.DayWiseStockReportToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.DayWiseStockReportToolStripMenuItem.Text = "Day Wise Stock Report"
        '
        'mnurptpackingslip
        '
        Me.mnurptpackingslip.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptpackingslipmulsliptosininv})
        Me.mnurptpackingslip.Name = "mnurptpackingslip"
        Me.mnurptpackingslip.Size = New System.Drawing.Size(200, 22)
        Me.mnurptpackingslip.Text = "Packing Slip"
        '
        'mnurptpackingslipmulsliptosininv
        '
        Me.mnurptpackingslipmulsliptosininv.Name = "mnurptpackingslipmulsliptosininv"
        Me.mnurptpackingslipmulsliptosininv.Size = New System.Drawing.Size(233, 22)
        Me.mnurptpackingslipmulsliptosininv.Text = "Multiple Slip  To Single Inv."
        '
        'mnurptlevel
        '
        Me.mnurptlevel.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptLevelsalesmanprod, Me.mnurptLevelsalesmanpartyprod, Me.mnurptLevelpartywise, Me.mnurptLevelssalesmanparty, Me.mnurptLevelheadqtrprod, Me.mnurptLevelsalesmancompany, Me.mnurptLevelcompany, Me.mnurptlevelSaleBillCopyAll})
        Me.mnurptlevel.Name = "mnurptlevel"
        Me.mnurptlevel.Size = New System.Drawing.Size(200, 22)
        Me.mnurptlevel.Text = "Level Wise"
        '
        'mnurptLevelsalesmanprod
        '
        Me.mnurptLevelsalesmanprod.Name = "mnurptLevelsalesmanprod"
        Me.mnurptLevelsalesmanprod.Size = New System.Drawing.Size(231, 22)
        Me.mnurptLevelsalesmanprod.Text = "Salesman / Product "
        '
        'mnurptLevelsalesmanpartyprod
        '
        Me.mnurptLevelsalesmanpartyprod.Name = "mnurptLevelsalesmanpartyprod"
        Me.mnurptLevelsalesmanpartyprod.Size = New System.Drawing.Size(231, 22)
        Me.mnurptLevelsalesmanpartyprod.Text = "Salesman / Party / Product"
        '
        'mnurptLevelpartywise
        '
        Me.mnurptLevelpartywise.Name = "mnurptLevelpartywise"
        Me.mnurptLevelpartywise.Size = New System.Drawing.Size(231, 22)
        Me.mnurptLevelpartywise.Text = "Head Qtr / Party "
        '
        'mnurptLevelssalesmanparty
        '
        Me.mnurptLevelssalesmanparty.Name = "mnurptLevelssalesmanparty"
        Me.mnurptLevelssalesmanparty.Size = New System.Drawing.Size(231, 22)
        Me.mnurptLevelssalesmanparty.Text = "Salesman / party"
        '
        'mnurptLevelheadqtrprod
        '
        Me.mnurptLevelheadqtrprod.Name = "mnurptLevelheadqtrprod"
        Me.mnurptLevelheadqtrprod.Size = New System.Drawing.Size(231, 22)
        Me.mnurptLevelheadqtrprod.Text = "Head Qtr / Product"
        '
        'mnurptLevelsalesmancompany
        '
        Me.mnurptLevelsalesmancompany.Name = "mnurptLevelsalesmancompany"
        Me.mnurptLevelsalesmancompany.Size = New System.Drawing.Size(231, 22)
        Me.mnurptLevelsalesmancompany.Text = "Salesman / Company"
        '
        'mnurptLevelcompany
        '
        Me.mnurptLevelcompany.Name = "mnurptLevelcompany"
        Me.mnurptLevelcompany.Size = New System.Drawing.Size(231, 22)
        Me.mnurptLevelcompany.Text = "Company "
        '
        'mnurptlevelSaleBillCopyAll
        '
        Me.mnurptlevelSaleBillCopyAll.Name = "mnurptlevelSaleBillCopyAll"
        Me.mnurptlevelSaleBillCopyAll.Size = New System.Drawing.Size(231, 22)
        Me.mnurptlevelSaleBillCopyAll.Text = "Sale Bill Copy All"
        '
        'mnurptaccounts
        '
        Me.mnurptaccounts.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptaccountshead, Me.mnurptaccountsheadsumm, Me.mnurptaccountspartydetailmultidisc, Me.mnurptaccountspartydetail, Me.mnurptaccountspurreg, Me.mnurptaccountspartydetailpur, Me.mnurptaccountspartydetailpurproduct, Me.mnurptaccountsshortreghister, Me.mnurptaccountsshortregisterprod, Me.mnurptaccountsformd11, Me.mnurptaccountsformrt1, Me.mnurptaccountsformrt2, Me.mnurptaccountsformd11detail, Me.mnurptaccountssuppbilldetail, Me.mnurptaccountspartybilldetail, Me.mnurptaccountschequedet, Me.mnurptaccreportcleardate, Me.mnurptaccreportchecklist, Me.mnurptaccreportexpmon, Me.mnurptaccrecordstatistics, Me.mnurptaccvatreport, Me.mnurptacccashflow, Me.mnurptaccLedgerProdDetail, Me.mnurptaccOutstandingInterestCalculation, Me.mnurptaccPurchaseInterestCalculation, Me.mnuemilisting, Me.mnuemiduelist})
        Me.mnurptaccounts.Name = "mnurptaccounts"
        Me.mnurptaccounts.Size = New System.Drawing.Size(200, 22)
        Me.mnurptaccounts.Text = "Accounts Special"
        '
        'mnurptaccountshead
        '
        Me.mnurptaccountshead.Name = "mnurptaccountshead"
        Me.mnurptaccountshead.Size = New System.Drawing.Size(317, 22)
        Me.mnurptaccountshead.Text = "Party Summary (HQtr.)"
        '
        'mnurptaccountsheadsumm
        '
        Me.mnurptaccountsheadsumm.Name = "mnurptaccountsheadsumm"
        Me.mnurptaccountsheadsumm.Size = New System.Drawing.Size(317, 22)
        Me.mnurptaccountsheadsumm.Text = "Party / Hqr A/c [Summary/Detail]"
        '
        'mnurptaccountspartydetailmultidisc
        '
        Me.mnurptaccountspartydetailmultidisc.Name = "mnurptaccountspartydetailmultidisc"
        Me.mnurptaccountspartydetailmultidisc.Size = New System.Drawing.Size(317, 22)
        Me.mnurptaccountspartydetailmultidisc.Text = "Sale Register (Multi Disc.)"
        '
        'mnurptaccountspartydetail
        '
        Me.mnurptaccountspartydetail.Name = "mnurptaccountspartydetail"
        Me.mnurptaccountspartydetail.Size = New System.Drawing.Size(317, 22)
        Me.mnurptaccountspartydetail.Text = "Sale Register (Party Detail)"
        '
        'mnurptaccountspurreg
        '
        Me.mnurptaccountspurreg.Name = "mnurptaccountspurreg"
        Me.mnurptaccountspurreg.Size = New System.Drawing.Size(317, 22)
        Me.mnurptaccountspurreg.Text = "Purchase Register Account"
        '
        'mnurptaccountspartydetailpur
        '
        Me.mnurptaccountspartydetailpur.Name = "mnurptaccountspartydetailpur"
        Me.mnurptaccountspartydetailpur.Size = New System.Drawing.Size(317, 22)
        Me.mnurptaccountspartydetailpur.Text = "Purchase Register (Suppl. Detail)"
        '
        'mnurptaccountspartydetailpurproduct
        '
        Me.mnurptaccountspartydetailpurproduct.Name = "mnurptaccountspartydetailpurproduct"
        Me.mnurptaccountspartydetailpurproduct.Size = New System.Drawing.Size(317, 22)
        Me.mnurptaccountspartydetailpurproduct.Text = "Product Wise Purchase (Suppl. Detail)"
        '
        'mnurptaccountsshortreghister
        '
        Me.mnurptaccountsshortreghister.Name = "mnurptaccountsshortreghister"
        Me.mnurptaccountsshortreghister.Size = New System.Drawing.Size(317, 22)
        Me.mnurptaccountsshortreghister.Text = "Shortage / Surplus Register"
        '
        'mnurptaccountsshortregisterprod
        '
        Me.mnurptaccountsshortregisterprod.Name = "mnurptaccountsshortregisterprod"
        Me.mnurptaccountsshortregisterprod.Size = New System.Drawing.Size(317, 22)
        Me.mnurptaccountsshortregisterprod.Text = "Shortage / Surplus Register (Prod wise)"
        '
        'mnurptaccountsformd11
        '
        Me.mnurptaccountsformd11.Name = "mnurptaccountsformd11"
        Me.mnurptaccountsformd11.Size = New System.Drawing.Size(317, 22)
        Me.mnurptaccountsformd11.Text = "Form D-XI (New)"
        '
        'mnurptaccountsformrt1
        '
        Me.mnurptaccountsformrt1.Name = "mnurptaccountsformrt1"
        Me.mnurptaccountsformrt1.Size = New System.Drawing.Size(317, 22)
        Me.mnurptaccountsformrt1.Text = "Form RT-I (New)"
        '
        'mnurptaccountsformrt2
        '
        Me.mnurptaccountsformrt2.Name = "mnurptaccountsformrt2"
        Me.mnurptaccountsformrt2.Size = New System.Drawing.Size(317, 22)
        Me.mnurptaccountsformrt2.Text = "Form RT-II (New)"
        '
        'mnurptaccountsformd11detail
        '
        Me.mnurptaccountsformd11detail.Name = "mnurptaccountsformd11detail"
        Me.mnurptaccountsformd11detail.Size = New System.Drawing.Size(317, 22)
        Me.mnurptaccountsformd11detail.Text = "Form D-XI Detail"
        '
        'mnurptaccountssuppbilldetail
        '
        Me.mnurptaccountssuppbilldetail.Name = "mnurptaccountssuppbilldetail"
        Me.mnurptaccountssuppbilldetail.Size = New System.Drawing.Size(317, 22)
        Me.mnurptaccountssuppbilldetail.Text = "Supplierwise Bill detail"
        '
        'mnurptaccountspartybilldetail
        '
        Me.mnurptaccountspartybilldetail.Name = "mnurptaccountspartybilldetail"
        Me.mnurptaccountspartybilldetail.Size = New System.Drawing.Size(317, 22)
        Me.mnurptaccountspartybilldetail.Text = "Partywise Bill Detail"
        '
        'mnurptaccountschequedet
        '
        Me.mnurptaccountschequedet.Name = "mnurptaccountschequedet"
        Me.mnurptaccountschequedet.Size = New System.Drawing.Size(317, 22)
        Me.mnurptaccountschequedet.Text = "Cheque Issue Details"
        '
        'mnurptaccreportcleardate
        '
        Me.mnurptaccreportcleardate.Name = "mnurptaccreportcleardate"
        Me.mnurptaccreportcleardate.Size = New System.Drawing.Size(317, 22)
        Me.mnurptaccreportcleardate.Text = "Clear Date Report"
        '
        'mnurptaccreportchecklist
        '
        Me.mnurptaccreportchecklist.Name = "mnurptaccreportchecklist"
        Me.mnurptaccreportchecklist.Size = New System.Drawing.Size(317, 22)
        Me.mnurptaccreportchecklist.Text = "Daily Check List"
        '
        'mnurptaccreportexpmon
        '
        Me.mnurptaccreportexpmon.Name = "mnurptaccreportexpmon"
        Me.mnurptaccreportexpmon.Size = New System.Drawing.Size(317, 22)
        Me.mnurptaccreportexpmon.Text = "Expense (Monthly)"
        '
        'mnurptaccrecordstatistics
        '
        Me.mnurptaccrecordstatistics.Name = "mnurptaccrecordstatistics"
        Me.mnurptaccrecordstatistics.Size = New System.Drawing.Size(317, 22)
        Me.mnurptaccrecordstatistics.Text = "Record Statistics"
        '
        'mnurptaccvatreport
        '
        Me.mnurptaccvatreport.Name = "mnurptaccvatreport"
        Me.mnurptaccvatreport.Size = New System.Drawing.Size(317, 22)
        Me.mnurptaccvatreport.Text = "Vat Reports"
        '
        'mnurptacccashflow
        '
        Me.mnurptacccashflow.Name = "mnurptacccashflow"
        Me.mnurptacccashflow.Size = New System.Drawing.Size(317, 22)
        Me.mnurptacccashflow.Text = "Cash Flow"
        '
        'mnurptaccLedgerProdDetail
        '
        Me.mnurptaccLedgerProdDetail.Name = "mnurptaccLedgerProdDetail"
        Me.mnurptaccLedgerProdDetail.Size = New System.Drawing.Size(317, 22)
        Me.mnurptaccLedgerProdDetail.Text = "Ledger With Prod. Detail"
        '
        'mnurptaccOutstandingInterestCalculation
        '
        Me.mnurptaccOutstandingInterestCalculation.Name = "mnurptaccOutstandingInterestCalculation"
        Me.mnurptaccOutstandingInterestCalculation.Size = New System.Drawing.Size(317, 22)
        Me.mnurptaccOutstandingInterestCalculation.Text = "Outstanding Interest Calcultion"
        '
        'mnurptaccPurchaseInterestCalculation
        '
        Me.mnurptaccPurchaseInterestCalculation.Name = "mnurptaccPurchaseInterestCalculation"
        Me.mnurptaccPurchaseInterestCalculation.Size = New System.Drawing.Size(317, 22)
        Me.mnurptaccPurchaseInterestCalculation.Text = "Purchase Outstanding Interest Calculation"
        '
        'mnuemilisting
        '
        Me.mnuemilisting.Name = "mnuemilisting"
        Me.mnuemilisting.Size = New System.Drawing.Size(317, 22)
        Me.mnuemilisting.Text = "EMI Listing"
        '
        'mnuemiduelist
        '
        Me.mnuemiduelist.Name = "mnuemiduelist"
        Me.mnuemiduelist.Size = New System.Drawing.Size(317, 22)
        Me.mnuemiduelist.Text = "EMI Due List"
        '
        'mnurptotherreport
        '
        Me.mnurptotherreport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptotherreportdatewise, Me.mnurptotherreportdatewiseproductwisesales, Me.mnurptotherreportcleartransdate, Me.mnurptallsalesmanchallanformatsalesgroupsales, Me.mnurptallotherlr, Me.mnurptallothermultiregister, Me.mnurptallclaimregister, Me.mnurptotherreportmledger, Me.mnurptotherreportMasterOutstanding, Me.mnurptotherreportcomm, Me.mnurptotherreportMaster, Me.mnurptotherreportsalesummary, Me.mnurptotherreportsaledetail, Me.mnurptotherreportProfitcomp, Me.mnurptotherreportreconcile, Me.mnurptotherreportpurbatchdiff, Me.mnurptotherreportproductdetail, Me.mnurptotherreportreplace, Me.mnurptotherreportremarksrpt, Me.mnurptotherreportmrreceipt, Me.mnurptotherreportsorder, Me.mnurptotherreportporder, Me.mnuadditionalrpt, Me.mnurptotherreporConversion_Report, Me.mnuproductwisesalesman, Me.SchemeCircularToolStripMenuItem})
        Me.mnurptotherreport.Name = "mnurptotherreport"
        Me.mnurptotherreport.Size = New System.Drawing.Size(200, 22)
        Me.mnurptotherreport.Text = "Other Report"
        '
        'mnurptotherreportdatewise
        '
        Me.mnurptotherreportdatewise.Name = "mnurptotherreportdatewise"
        Me.mnurptotherreportdatewise.Size = New System.Drawing.Size(371, 22)
        Me.mnurptotherreportdatewise.Text = "Comm. Report (Date Wise)"
        '
        'mnurptotherreportdatewiseproductwisesales
        '
        Me.mnurptotherreportdatewiseproductwisesales.Name = "mnurptotherreportdatewiseproductwisesales"
        Me.mnurptotherreportdatewiseproductwisesales.Size = New System.Drawing.Size(371, 22)
        Me.mnurptotherreportdatewiseproductwisesales.Text = "Sales Man Product Wise"
        '
        'mnurptotherreportcleartransdate
        '
        Me.mnurptotherreportcleartransdate.Name = "mnurptotherreportcleartransdate"
        Me.mnurptotherreportcleartransdate.Size = New System.Drawing.Size(371, 22)
        Me.mnurptotherreportcleartransdate.Text = "Bank (Clear Date/Trans Date)"
        '
        'mnurptallsalesmanchallanformatsalesgroupsales
        '
        Me.mnurptallsalesmanchallanformatsalesgroupsales.Name = "mnurptallsalesmanchallanformatsalesgroupsales"
        Me.mnurptallsalesmanchallanformatsalesgroupsales.Size = New System.Drawing.Size(371, 22)
        Me.mnurptallsalesmanchallanformatsalesgroupsales.Text = "Sales Man/Group Wise Report "
        '
        'mnurptallotherlr
        '
        Me.mnurptallotherlr.Name = "mnurptallotherlr"
        Me.mnurptallotherlr.Size = New System.Drawing.Size(371, 22)
        Me.mnurptallotherlr.Text = "Not Having Lr Report"
        '
        'mnurptallothermultiregister
        '
        Me.mnurptallothermultiregister.Name = "mnurptallothermultiregister"
        Me.mnurptallothermultiregister.Size = New System.Drawing.Size(371, 22)
        Me.mnurptallothermultiregister.Text = "Multi Type Voucher Register"
        '
        'mnurptallclaimregister
        '
        Me.mnurptallclaimregister.Name = "mnurptallclaimregister"
        Me.mnurptallclaimregister.Size = New System.Drawing.Size(371, 22)
        Me.mnurptallclaimregister.Text = "Claim Register"
        '
        'mnurptotherreportmledger
        '
        Me.mnurptotherreportmledger.Name = "mnurptotherreportmledger"
        Me.mnurptotherreportmledger.Size = New System.Drawing.Size(371, 22)
        Me.mnurptotherreportmledger.Text = "Master Ledger"
        '
        'mnurptotherreportMasterOutstanding
        '
        Me.mnurptotherreportMasterOutstanding.Name = "mnurptotherreportMasterOutstanding"
        Me.mnurptotherreportMasterOutstanding.Size = New System.Drawing.Size(371, 22)
        Me.mnurptotherreportMasterOutstanding.Text = "Master Outstanding"
        '
        'mnurptotherreportcomm
        '
        Me.mnurptotherreportcomm.Name = "mnurptotherreportcomm"
        Me.mnurptotherreportcomm.Size = New System.Drawing.Size(371, 22)
        Me.mnurptotherreportcomm.Text = "Commission Report"
        '
        'mnurptotherreportMaster
        '
        Me.mnurptotherreportMaster.Name = "mnurptotherreportMaster"
        Me.mnurptotherreportMaster.Size = New System.Drawing.Size(371, 22)
        Me.mnurptotherreportMaster.Text = "Master Report"
        '
        'mnurptotherreportsalesummary
        '
        Me.mnurptotherreportsalesummary.Name = "mnurptotherreportsalesummary"
        Me.mnurptotherreportsalesummary.Size = New System.Drawing.Size(371, 22)
        Me.mnurptotherreportsalesummary.Text = "Sale Report (Company/ Hqtr/Party Summary)"
        '
        'mnurptotherreportsaledetail
        '
        Me.mnurptotherreportsaledetail.Name = "mnurptotherreportsaledetail"
        Me.mnurptotherreportsaledetail.Size = New System.Drawing.Size(371, 22)
        Me.mnurptotherreportsaledetail.Text = "Sale Report (Company/ Hqtr/Party/ Product Detail)"
        '
        'mnurptotherreportProfitcomp
        '
        Me.mnurptotherreportProfitcomp.Name = "mnurptotherreportProfitcomp"
        Me.mnurptotherreportProfitcomp.Size = New System.Drawing.Size(371, 22)
        Me.mnurptotherreportProfitcomp.Text = "Profit From Company"
        '
        'mnurptotherreportreconcile
        '
        Me.mnurptotherreportreconcile.Name = "mnurptotherreportreconcile"
        Me.mnurptotherreportreconcile.Size = New System.Drawing.Size(371, 22)
        Me.mnurptotherreportreconcile.Text = "Reconclie Report"
        '
        'mnurptotherreportpurbatchdiff
        '
        Me.mnurptotherreportpurbatchdiff.Name = "mnurptotherreportpurbatchdiff"
        Me.mnurptotherreportpurbatchdiff.Size = New System.Drawing.Size(371, 22)
        Me.mnurptotherreportpurbatchdiff.Text = "Data Diff Report"
        '
        'mnurptotherreportproductdetail
        '
        Me.mnurptotherreportproductdetail.Name = "mnurptotherreportproductdetail"
        Me.mnurptotherreportproductdetail.Size = New System.Drawing.Size(371, 22)
        Me.mnurptotherreportproductdetail.Text = "Purchase Product Detail"
        '
        'mnurptotherreportreplace
        '
        Me.mnurptotherreportreplace.Name = "mnurptotherreportreplace"
        Me.mnurptotherreportreplace.Size = New System.Drawing.Size(371, 22)
        Me.mnurptotherreportreplace.Text = "Replacement Reports"
        '
        'mnurptotherreportremarksrpt
        '
        Me.mnurptotherreportremarksrpt.Name = "mnurptotherreportremarksrpt"
        Me.mnurptotherreportremarksrpt.Size = New System.Drawing.Size(371, 22)
        Me.mnurptotherreportremarksrpt.Text = "Remarks Report"
        '
        'mnurptotherreportmrreceipt
        '
        Me.mnurptotherreportmrreceipt.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptotherreportmrreceiptIssue, Me.mnurptotherreportmrreciptdetail})
        Me.mnurptotherreportmrreceipt.Name = "mnurptotherreportmrreceipt"
        Me.mnurptotherreportmrreceipt.Size = New System.Drawing.Size(371, 22)
        Me.mnurptotherreportmrreceipt.Text = "Manual Receipt Report"
        '
        'mnurptotherreportmrreceiptIssue
        '
        Me.mnurptotherreportmrreceiptIssue.Name = "mnurptotherreportmrreceiptIssue"
        Me.mnurptotherreportmrreceiptIssue.Size = New System.Drawing.Size(149, 22)
        Me.mnurptotherreportmrreceiptIssue.Text = "Issue Report"
        '
        'mnurptotherreportmrreciptdetail
        '
        Me.mnurptotherreportmrreciptdetail.Name = "mnurptotherreportmrreciptdetail"
        Me.mnurptotherreportmrreciptdetail.Size = New System.Drawing.Size(149, 22)
        Me.mnurptotherreportmrreciptdetail.Text = "Detail"
        '
        'mnurptotherreportsorder
        '
        Me.mnurptotherreportsorder.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptotherreBillWise, Me.mnurptotherreProductWise})
        Me.mnurptotherreportsorder.Name = "mnurptotherreportsorder"
        Me.mnurptotherreportsorder.Size = New System.Drawing.Size(371, 22)
        Me.mnurptotherreportsorder.Text = "Sale Order"
        '
        'mnurptotherreBillWise
        '
        Me.mnurptotherreBillWise.Name = "mnurptotherreBillWise"
        Me.mnurptotherreBillWise.Size = New System.Drawing.Size(153, 22)
        Me.mnurptotherreBillWise.Text = "Bill Wise"
        '
        'mnurptotherreProductWise
        '
        Me.mnurptotherreProductWise.Name = "mnurptotherreProductWise"
        Me.mnurptotherreProductWise.Size = New System.Drawing.Size(153, 22)
        Me.mnurptotherreProductWise.Text = "Product Wise"
        '
        'mnurptotherreportporder
        '
        Me.mnurptotherreportporder.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptotherreportporderReport, Me.mnurptotherreportporderPending, Me.mnurptotherreportProductWise})
        Me.mnurptotherreportporder.Name = "mnurptotherreportporder"
        Me.mnurptotherreportporder.Size = New System.Drawing.Size(371, 22)
        Me.mnurptotherreportporder.Text = "Purchase Order"
        '
        'mnurptotherreportporderReport
        '
        Me.mnurptotherreportporderReport.Name = "mnurptotherreportporderReport"
        Me.mnurptotherreportporderReport.Size = New System.Drawing.Size(162, 22)
        Me.mnurptotherreportporderReport.Text = "Order Report"
        '
        'mnurptotherreportporderPending
        '
        Me.mnurptotherreportporderPending.Name = "mnurptotherreportporderPending"
        Me.mnurptotherreportporderPending.Size = New System.Drawing.Size(162, 22)
        Me.mnurptotherreportporderPending.Text = "Pending Order"
        '
        'mnurptotherreportProductWise
        '
        Me.mnurptotherreportProductWise.Name = "mnurptotherreportProductWise"
        Me.mnurptotherreportProductWise.Size = New System.Drawing.Size(162, 22)
        Me.mnurptotherreportProductWise.Text = "Product Wise"
        '
        'mnuadditionalrpt
        '
        Me.mnuadditionalrpt.Name = "mnuadditionalrpt"
        Me.mnuadditionalrpt.Size = New System.Drawing.Size(371, 22)
        Me.mnuadditionalrpt.Text = "Additional Report"
        '
        'mnurptotherreporConversion_Report
        '
        Me.mnurptotherreporConversion_Report.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptotherreporConversion_Report_datePlanWise, Me.mnurptotherreporConversion_ReportProduct_Wise})
        Me.mnurptotherreporConversion_Report.Name = "mnurptotherreporConversion_Report"
        Me.mnurptotherreporConversion_Report.Size = New System.Drawing.Size(371, 22)
        Me.mnurptotherreporConversion_Report.Text = "Conversion Report"
        '
        'mnurptotherreporConversion_Report_datePlanWise
        '
        Me.mnurptotherreporConversion_Report_datePlanWise.Name = "mnurptotherreporConversion_Report_datePlanWise"
        Me.mnurptotherreporConversion_Report_datePlanWise.Size = New System.Drawing.Size(164, 22)
        Me.mnurptotherreporConversion_Report_datePlanWise.Text = "Date\Plan Wise"
        '
        'mnurptotherreporConversion_ReportProduct_Wise
        '
        Me.mnurptotherreporConversion_ReportProduct_Wise.Name = "mnurptotherreporConversion_ReportProduct_Wise"
        Me.mnurptotherreporConversion_ReportProduct_Wise.Size = New System.Drawing.Size(164, 22)
        Me.mnurptotherreporConversion_ReportProduct_Wise.Text = "Product Wise"
        '
        'mnuproductwisesalesman
        '
        Me.mnuproductwisesalesman.Name = "mnuproductwisesalesman"
        Me.mnuproductwisesalesman.Size = New System.Drawing.Size(371, 22)
        Me.mnuproductwisesalesman.Text = "Product Wise Salesman Report"
        '
        'SchemeCircularToolStripMenuItem
        '
        Me.SchemeCircularToolStripMenuItem.Name = "SchemeCircularToolStripMenuItem"
        Me.SchemeCircularToolStripMenuItem.Size = New System.Drawing.Size(371, 22)
        Me.SchemeCircularToolStripMenuItem.Text = "Scheme Circular"
        '
        'mnuvehicle
        '
        Me.mnuvehicle.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuvehiclesummaryreport})
        Me.mnuvehicle.Name = "mnuvehicle"
        Me.mnuvehicle.Size = New System.Drawing.Size(200, 22)
        Me.mnuvehicle.Text = "Vehicle Report"
        '
        'mnuvehiclesummaryreport
        '
        Me.mnuvehiclesummaryreport.Name = "mnuvehiclesummaryreport"
        Me.mnuvehiclesummaryreport.Size = New System.Drawing.Size(219, 22)
        Me.mnuvehiclesummaryreport.Text = "Vehicle Summary Report"
        '
        'mnurptMYear
        '
        Me.mnurptMYear.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptMYearSelection, Me.mnurptMYearProdwisesale, Me.mnurptMYearHeadqtrprod, Me.mnurptMYearProductMonthly, Me.mnurptMYearSaleCollCredit, Me.mnurptMYearCollectionHqrParty, Me.mnurptMYearCollectionStateParty, Me.mnurptMYearSelectionPurchaseCompnayProductWise})
        Me.mnurptMYear.Name = "mnurptMYear"
        Me.mnurptMYear.Size = New System.Drawing.Size(79, 21)
        Me.mnurptMYear.Text = "Multi Year"
        '
        'mnurptMYearSelection
        '
        Me.mnurptMYearSelection.Name = "mnurptMYearSelection"
        Me.mnurptMYearSelection.Size = New System.Drawing.Size(290, 22)
        Me.mnurptMYearSelection.Text = "Multi Year Selection"
        '
        'mnurptMYearProdwisesale
        '
        Me.mnurptMYearProdwisesale.Name = "mnurptMYearProdwisesale"
        Me.mnurptMYearProdwisesale.Size = New System.Drawing.Size(290, 22)
        Me.mnurptMYearProdwisesale.Text = "Sale HeadQtr / Party"
        '
        'mnurptMYearHeadqtrprod
        '
        Me.mnurptMYearHeadqtrprod.Name = "mnurptMYearHeadqtrprod"
        Me.mnurptMYearHeadqtrprod.Size = New System.Drawing.Size(290, 22)
        Me.mnurptMYearHeadqtrprod.Text = "Sale Head Qtr / Product "
        '
        'mnurptMYearProductMonthly
        '
        Me.mnurptMYearProductMonthly.Name = "mnurptMYearProductMonthly"
        Me.mnurptMYearProductMonthly.Size = New System.Drawing.Size(290, 22)
        Me.mnurptMYearProductMonthly.Text = "Sale Company / Product"
        '
        'mnurptMYearSaleCollCredit
        '
        Me.mnurptMYearSaleCollCredit.Name = "mnurptMYearSaleCollCredit"
        Me.mnurptMYearSaleCollCredit.Size = New System.Drawing.Size(290, 22)
        Me.mnurptMYearSaleCollCredit.Text = "Sale / Coll / Credit [State/Party Wise]"
        '
        'mnurptMYearCollectionHqrParty
        '
        Me.mnurptMYearCollectionHqrParty.Name = "mnurptMYearCollectionHqrParty"
        Me.mnurptMYearCollectionHqrParty.Size = New System.Drawing.Size(290, 22)
        Me.mnurptMYearCollectionHqrParty.Text = "Collection [Head Qtr / Party Wise]"
        '
        'mnurptMYearCollectionStateParty
        '
        Me.mnurptMYearCollectionStateParty.Name = "mnurptMYearCollectionStateParty"
        Me.mnurptMYearCollectionStateParty.Size = New System.Drawing.Size(290, 22)
        Me.mnurptMYearCollectionStateParty.Text = "Collection [State / Party Wise]"
        '
        'mnurptMYearSelectionPurchaseCompnayProductWise
        '
        Me.mnurptMYearSelectionPurchaseCompnayProductWise.Name = "mnurptMYearSelectionPurchaseCompnayProductWise"
        Me.mnurptMYearSelectionPurchaseCompnayProductWise.Size = New System.Drawing.Size(290, 22)
        Me.mnurptMYearSelectionPurchaseCompnayProductWise.Text = "Purchase Compnay Product Wise"
        '
        'mnumultihead
        '
        Me.mnumultihead.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnusalereportbillwise, Me.mnuallsopc, Me.mnusaler, Me.mnupurchaser, Me.mnusaleregisterprty, Me.mnupurchaseregistersupplier})
        Me.mnumultihead.Name = "mnumultihead"
        Me.mnumultihead.Size = New System.Drawing.Size(84, 21)
        Me.mnumultihead.Text = "Multi Head"
        '
        'mnusalereportbillwise
        '
        Me.mnusalereportbillwise.Name = "mnusalereportbillwise"
        Me.mnusalereportbillwise.Size = New System.Drawing.Size(236, 22)
        Me.mnusalereportbillwise.Text = "Sale Report Bill Wise"
        '
        'mnuallsopc
        '
        Me.mnuallsopc.Name = "mnuallsopc"
        Me.mnuallsopc.Size = New System.Drawing.Size(236, 22)
        Me.mnuallsopc.Text = "All SOPC"
        '
        'mnusaler
        '
        Me.mnusaler.Name = "mnusaler"
        Me.mnusaler.Size = New System.Drawing.Size(236, 22)
        Me.mnusaler.Text = "Sale R"
        '
        'mnupurchaser
        '
        Me.mnupurchaser.Name = "mnupurchaser"
        Me.mnupurchaser.Size = New System.Drawing.Size(236, 22)
        Me.mnupurchaser.Text = "Purchase R"
        '
        'mnusaleregisterprty
        '
        Me.mnusaleregisterprty.Name = "mnusaleregisterprty"
        Me.mnusaleregisterprty.Size = New System.Drawing.Size(236, 22)
        Me.mnusaleregisterprty.Text = "Sale ReGister(Party)"
        '
        'mnupurchaseregistersupplier
        '
        Me.mnupurchaseregistersupplier.Name = "mnupurchaseregistersupplier"
        Me.mnupurchaseregistersupplier.Size = New System.Drawing.Size(236, 22)
        Me.mnupurchaseregistersupplier.Text = "Purchase Register(Supplier)"
        '
        'mnuloyaltiprogram
        '
        Me.mnuloyaltiprogram.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnucardlist, Me.mnucardtypewise, Me.LoyaltyPartywiseToolStripMenuItem})
        Me.mnuloyaltiprogram.Name = "mnuloyaltiprogram"
        Me.mnuloyaltiprogram.Size = New System.Drawing.Size(112, 21)
        Me.mnuloyaltiprogram.Text = "Loyalti Program"
        '
        'mnucardlist
        '
        Me.mnucardlist.Name = "mnucardlist"
        Me.mnucardlist.Size = New System.Drawing.Size(174, 22)
        Me.mnucardlist.Text = "Card List"
        '
        'mnucardtypewise
        '
        Me.mnucardtypewise.Name = "mnucardtypewise"
        Me.mnucardtypewise.Size = New System.Drawing.Size(174, 22)
        Me.mnucardtypewise.Text = "Card Type Wise"
        '
        'LoyaltyPartywiseToolStripMenuItem
        '
        Me.LoyaltyPartywiseToolStripMenuItem.Name = "LoyaltyPartywiseToolStripMenuItem"
        Me.LoyaltyPartywiseToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.LoyaltyPartywiseToolStripMenuItem.Text = "Loyalty Partywise"
        '
        'mnuWebOrder
        '
        Me.mnuWebOrder.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuWebMaster, Me.mnuImportWebOrder, Me.mnuOrderToSaleInvoice, Me.mnuWebReporting})
        Me.mnuWebOrder.Name = "mnuWebOrder"
        Me.mnuWebOrder.Size = New System.Drawing.Size(86, 21)
        Me.mnuWebOrder.Text = "Web Order"
        '
        'mnuWebMaster
        '
        Me.mnuWebMaster.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuWebVehicleMaster, Me.mnuWebFactoryMaster})
        Me.mnuWebMaster.Name = "mnuWebMaster"
        Me.mnuWebMaster.Size = New System.Drawing.Size(199, 22)
        Me.mnuWebMaster.Text = "Web Master"
        '
        'mnuWebVehicleMaster
        '
        Me.mnuWebVehicleMaster.Name = "mnuWebVehicleMaster"
        Me.mnuWebVehicleMaster.Size = New System.Drawing.Size(163, 22)
        Me.mnuWebVehicleMaster.Text = "Vehicle Master"
        '
        'mnuWebFactoryMaster
        '
        Me.mnuWebFactoryMaster.Name = "mnuWebFactoryMaster"
        Me.mnuWebFactoryMaster.Size = New System.Drawing.Size(163, 22)
        Me.mnuWebFactoryMaster.Text = "Factory Master"
        '
        'mnuImportWebOrder
        '
        Me.mnuImportWebOrder.Name = "mnuImportWebOrder"
        Me.mnuImportWebOrder.Size = New System.Drawing.Size(199, 22)
        Me.mnuImportWebOrder.Text = "Import Web Order"
        '
        'mnuOrderToSaleInvoice
        '
        Me.mnuOrderToSaleInvoice.Name = "mnuOrderToSaleInvoice"
        Me.mnuOrderToSaleInvoice.Size = New System.Drawing.Size(199, 22)
        Me.mnuOrderToSaleInvoice.Text = "Order to Sale Inovice"
        '
        'mnuWebReporting
        '
        Me.mnuWebReporting.Name = "mnuWebReporting"
        Me.mnuWebReporting.Size = New System.Drawing.Size(199, 22)
        Me.mnuWebReporting.Text = "Reporting"
        '
        'mnuwindowsbased
        '
        Me.mnuwindowsbased.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnusalereport, Me.mnupurchasereport, Me.mnustockreport, Me.mnuaccreport, Me.mnulisting, Me.mnugraphicalreport, Me.mnugstreport, Me.HeadWiseLedgerToolStripMenuItem, Me.SToolStripMenuItem, Me.SaleOutstandingReportToolStripMenuItem, Me.DateWiseBillWiseExpenseDetailReportToolStripMenuItem, Me.IncomeAndExpenseReportToolStripMenuItem})
        Me.mnuwindowsbased.Name = "mnuwindowsbased"
        Me.mnuwindowsbased.Size = New System.Drawing.Size(123, 21)
        Me.mnuwindowsbased.Text = "Windows Reports"
        '
        'mnusalereport
        '
        Me.mnusalereport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnupartybill, Me.mnuhqtrbill})
        Me.mnusalereport.Name = "mnusalereport"
        Me.mnusalereport.Size = New System.Drawing.Size(283, 22)
        Me.mnusalereport.Text = "Sale Report"
        '
        'mnupartybill
        '
        Me.mnupartybill.Name = "mnupartybill"
        Me.mnupartybill.Size = New System.Drawing.Size(166, 22)
        Me.mnupartybill.Text = "Party / Bill Wise"
        '
        'mnuhqtrbill
        '
        Me.mnuhqtrbill.Name = "mnuhqtrbill"
        Me.mnuhqtrbill.Size = New System.Drawing.Size(166, 22)
        Me.mnuhqtrbill.Text = "Hqtr / Bill Wise"
        '
        'mnupurchasereport
        '
        Me.mnupurchasereport.Name = "mnupurchasereport"
        Me.mnupurchasereport.Size = New System.Drawing.Size(283, 22)
        Me.mnupurchasereport.Text = "Purchase Report"
        '
        'mnustockreport
        '
        Me.mnustockreport.Name = "mnustockreport"
        Me.mnustockreport.Size = New System.Drawing.Size(283, 22)
        Me.mnustockreport.Text = "Stock Report"
        '
        'mnuaccreport
        '
        Me.mnuaccreport.Name = "mnuaccreport"
        Me.mnuaccreport.Size = New System.Drawing.Size(283, 22)
        Me.mnuaccreport.Text = "Accounts Report"
        '
        'mnulisting
        '
        Me.mnulisting.Name = "mnulisting"
        Me.mnulisting.Size = New System.Drawing.Size(283, 22)
        Me.mnulisting.Text = "Listing Report"
        '
        'mnugraphicalreport
        '
        Me.mnugraphicalreport.Name = "mnugraphicalreport"
        Me.mnugraphicalreport.Size = New System.Drawing.Size(283, 22)
        Me.mnugraphicalreport.Text = "Graphical Report"
        '
        'mnugstreport
        '
        Me.mnugstreport.Name = "mnugstreport"
        Me.mnugstreport.Size = New System.Drawing.Size(283, 22)
        Me.mnugstreport.Text = "Gst Ledger"
        '
        'HeadWiseLedgerToolStripMenuItem
        '
        Me.HeadWiseLedgerToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HeadWisePaymentToolStripMenuItem, Me.HeadWiseReceiptReportToolStripMenuItem})
        Me.HeadWiseLedgerToolStripMenuItem.Name = "HeadWiseLedgerToolStripMenuItem"
        Me.HeadWiseLedgerToolStripMenuItem.Size = New System.Drawing.Size(283, 22)
        Me.HeadWiseLedgerToolStripMenuItem.Text = "Head Wise Ledger"
        '
        'HeadWisePaymentToolStripMenuItem
        '
        Me.HeadWisePaymentToolStripMenuItem.Name = "HeadWisePaymentToolStripMenuItem"
        Me.HeadWisePaymentToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.HeadWisePaymentToolStripMenuItem.Text = "Head Wise Payment Report"
        '
        'HeadWiseReceiptReportToolStripMenuItem
        '
        Me.HeadWiseReceiptReportToolStripMenuItem.Name = "HeadWiseReceiptReportToolStripMenuItem"
        Me.HeadWiseReceiptReportToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.HeadWiseReceiptReportToolStripMenuItem.Text = "Head Wise Receipt Report"
        '
        'SToolStripMenuItem
        '
        Me.SToolStripMenuItem.Name = "SToolStripMenuItem"
        Me.SToolStripMenuItem.Size = New System.Drawing.Size(283, 22)
        Me.SToolStripMenuItem.Text = "Monthly Expense Report"
        '
        'SaleOutstandingReportToolStripMenuItem
        '
        Me.SaleOutstandingReportToolStripMenuItem.Name = "SaleOutstandingReportToolStripMenuItem"
        Me.SaleOutstandingReportToolStripMenuItem.Size = New System.Drawing.Size(283, 22)
        Me.SaleOutstandingReportToolStripMenuItem.Text = "Monthly Sales Outstanding Report"
        '
        'DateWiseBillWiseExpenseDetailReportToolStripMenuItem
        '
        Me.DateWiseBillWiseExpenseDetailReportToolStripMenuItem.Name = "DateWiseBillWiseExpenseDetailReportToolStripMenuItem"
        Me.DateWiseBillWiseExpenseDetailReportToolStripMenuItem.Size = New System.Drawing.Size(283, 22)
        Me.DateWiseBillWiseExpenseDetailReportToolStripMenuItem.Text = "Date Wise Bill Wise Expense Report"
        '
        'IncomeAndExpenseReportToolStripMenuItem
        '
        Me.IncomeAndExpenseReportToolStripMenuItem.Name = "IncomeAndExpenseReportToolStripMenuItem"
        Me.IncomeAndExpenseReportToolStripMenuItem.Size = New System.Drawing.Size(283, 22)
        Me.IncomeAndExpenseReportToolStripMenuItem.Text = "Income And Expense Report"
        '
        'mnugstreports
        '
        Me.mnugstreports.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnugstsalereport, Me.mnugstpurchasereport, Me.mnugstotherreport, Me.mnugstinputoutput, Me.GSTIOOnSaleBasisToolStripMenuItem})
        Me.mnugstreports.Name = "mnugstreports"
        Me.mnugstreports.Size = New System.Drawing.Size(93, 21)
        Me.mnugstreports.Text = "GST Reports"
        '
        'mnugstsalereport
        '
        Me.mnugstsalereport.Name = "mnugstsalereport"
        Me.mnugstsalereport.Size = New System.Drawing.Size(220, 22)
        Me.mnugstsalereport.Text = "Sale Report"
        '
        'mnugstpurchasereport
        '
        Me.mnugstpurchasereport.Name = "mnugstpurchasereport"
        Me.mnugstpurchasereport.Size = New System.Drawing.Size(220, 22)
        Me.mnugstpurchasereport.Text = "Purchase Report"
        '
        'mnugstotherreport
        '
        Me.mnugstotherreport.Name = "mnugstotherreport"
        Me.mnugstotherreport.Size = New System.Drawing.Size(220, 22)
        Me.mnugstotherreport.Text = "Other Report"
        '
        'mnugstinputoutput
        '
        Me.mnugstinputoutput.Name = "mnugstinputoutput"
        Me.mnugstinputoutput.Size = New System.Drawing.Size(220, 22)
        Me.mnugstinputoutput.Text = "GST Input Output Report"
        '
        'GSTIOOnSaleBasisToolStripMenuItem
        '
        Me.GSTIOOnSaleBasisToolStripMenuItem.Name = "GSTIOOnSaleBasisToolStripMenuItem"
        Me.GSTIOOnSaleBasisToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.GSTIOOnSaleBasisToolStripMenuItem.Text = "GST I/O On Sale Basis"
        '
        'mnuwindow
        '
        Me.mnuwindow.Name = "mnuwindow"
        Me.mnuwindow.Size = New System.Drawing.Size(67, 21)
        Me.mnuwindow.Text = "&Window"
        '
        'PopupMenuExtra1
        '
        Me.PopupMenuExtra1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PopupMenuOpenNewExtra1, Me.PopupMenuUnfreezeExtra1, Me.PopupMenuChangeDateExtra1, Me.PopupMenuCurrentReportPeriodExtra1})
        Me.PopupMenuExtra1.Name = "PopupMenuExtra1"
        Me.PopupMenuExtra1.Size = New System.Drawing.Size(95, 21)
        Me.PopupMenuExtra1.Text = "Popup Menu"
        Me.PopupMenuExtra1.Visible = False
        '
        'PopupMenuOpenNewExtra1
        '
        Me.PopupMenuOpenNewExtra1.Name = "PopupMenuOpenNewExtra1"
        Me.PopupMenuOpenNewExtra1.Size = New System.Drawing.Size(253, 22)
        Me.PopupMenuOpenNewExtra1.Text = "Open Reports In New Window"
        '
        'PopupMenuUnfreezeExtra1
        '
        Me.PopupMenuUnfreezeExtra1.Name = "PopupMenuUnfreezeExtra1"
        Me.PopupMenuUnfreezeExtra1.Size = New System.Drawing.Size(253, 22)
        Me.PopupMenuUnfreezeExtra1.Text = "UnFreeze Grid"
        '
        'PopupMenuChangeDateExtra1
        '
        Me.PopupMenuChangeDateExtra1.Name = "PopupMenuChangeDateExtra1"
        Me.PopupMenuChangeDateExtra1.Size = New System.Drawing.Size(253, 22)
        Me.PopupMenuChangeDateExtra1.Text = "Change Date"
        '
        'PopupMenuCurrentReportPeriodExtra1
        '
        Me.PopupMenuCurrentReportPeriodExtra1.Name = "PopupMenuCurrentReportPeriodExtra1"
        Me.PopupMenuCurrentReportPeriodExtra1.Size = New System.Drawing.Size(253, 22)
        Me.PopupMenuCurrentReportPeriodExtra1.Text = "Use Current Report Period"
        '
        'SettingBox
        '
        Me.SettingBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SettingBox.CausesValidation = False
        Me.SettingBox.Controls.Add(Me.DelSetting)
        Me.SettingBox.Controls.Add(Me.SettingMakeDefault)
        Me.SettingBox.Controls.Add(Me.ColReportSavedBox)
        Me.SettingBox.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SettingBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SettingBox.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SettingBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.SettingBox.Location = New System.Drawing.Point(0, 698)
        Me.SettingBox.Name = "SettingBox"
        Me.SettingBox.Padding = New System.Windows.Forms.Padding(9, 3, 3, 3)
        Me.SettingBox.Size = New System.Drawing.Size(1260, 44)
        Me.SettingBox.TabIndex = 41
        Me.SettingBox.TabStop = False
        Me.SettingBox.Text = "Saved Setting"
        Me.SettingBox.Visible = False
        '
        'Extra1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.Command1
        Me.ClientSize = New System.Drawing.Size(1260, 742)
        Me.Controls.Add(Me.SettingBox)
        Me.Controls.Add(Me.Command5)
        Me.Controls.Add(Me.Command4)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.List2)
        Me.Controls.Add(Me.List1)
        Me.Controls.Add(Me.Combo2)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.MSHFlexGrid1)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.Combo1)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.UseDate2)
        Me.Controls.Add(Me.UseDate1)
        Me.Controls.Add(Me._Label8_3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MainMenu1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(11, 30)
        Me.Name = "Extra1"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "Report Additional"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.SettingBox.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

	End Sub
#End Region 
End Class
