Partial Class Form11
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form11))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.List2 = New System.Windows.Forms.CheckedListBox()
        Me.List1 = New System.Windows.Forms.CheckedListBox()
        Me.SettingMakeDefault = New System.Windows.Forms.CheckBox()
        Me.ColReportSavedBox = New System.Windows.Forms.CheckedListBox()
        Me.DelSetting = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Combo3 = New System.Windows.Forms.ComboBox()
        Me.UseDate2 = New System.Windows.Forms.MaskedTextBox()
        Me.UseDate1 = New System.Windows.Forms.MaskedTextBox()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Combo2 = New System.Windows.Forms.ComboBox()
        Me.Frame2 = New System.Windows.Forms.Panel()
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
        Me._Label8_3 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label8 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.mnurpt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptdaily = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptdailysalecomp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptdailyparty = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptdailycompanywise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsale = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsaleall = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsalebill = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsaleproduct = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisprofitinvoicehead = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisprofitcommission = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisprofitorderinrpt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisprofitorderinrptordcompany = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisprofitorderinrptpartysummarygenorder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuhqtrsalesper = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsaleparty = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsalepartybill = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsalepartyproduct = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsalepartyproductbillvspayment = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsalepartygroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.FinalSettlementReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisheadquarter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptheadbill = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptheadproduct = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptheadproductcompanywise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptheadproductcompanywisesummary = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptheadproductcompanywisedetail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisarea = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsaleareabill = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsaleareaprod = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptareaproductcompanywise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptareaproductcompanywisesummary = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptareaproductcompanywisedetail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsaleprod = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusalebillcopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusalecomppartyprod = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusalebillcopypackchallan = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusalebillcopypackchallanbillwise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusalebillcopypackchallanproduct = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusalebillcopypackchallanheadqtrproduct = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusalebillcopypackchallansalebillwise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusalebillcopypackchallansaleproduct = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusalebillcopypackchallanvanloading = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusalebillcopypackchallansaleproductbychallanhead = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusalebillcopypackchallanbillpack = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusalebillcopypackchallanbill = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusalebillcopypackchallanprodwise = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChallanWithoutSaleOrderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusalebillcopypackchallanbillquot = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusalebillcopypackchallanbillquotation = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusalebillcopypackchallanproductquotation = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuvanload = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuotationWithoutSaleOrderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuotationRegisterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnureversecharge = New System.Windows.Forms.ToolStripMenuItem()
        Me.DailyProductReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaleWithoutOrderAndQuotationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptout = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptoutbillwiseparty = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptoutbillwisehead = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptoutbillwiseallpartyDueDate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptoutbillwiseseries = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuoutstandingpaymentdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnupurrpt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptpurbill = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnupurrptcomp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnupurrptall = New System.Windows.Forms.ToolStripMenuItem()
        Me.PurchaseAndSaleReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptpurbillcopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptpurbillcopybycompany = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptpurbillcopybyproduct = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptpurbillcopybyproductdetail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptpurbillcopybyproductsingle = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptpurbillcopydebit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptpurproduct = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptpurprodall = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptpurprodcomp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptpurprodcompsuppprodpur = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptpurchallan = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptpurchallanbillwise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptpurchallanproductwise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnupurchaseorder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuorderandchalan = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptpur = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsalesstockstat = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusalesstockstatement = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusalesstockstatementcompany = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusalesstockstatementall = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusalesstockstatementfree = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnudatewisestockstatement = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptstock = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptstockledger = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptstockcompbatch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptstockledgersinglebatchwise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptstockgroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptstockcomp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptstockall = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptstockallbatch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptstockallonlybatch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptstockallbankreport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptstockeval = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptstockevalcomp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptstockcompbatchwise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptstockcompwithbatch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptstockevalall = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptstockallbatchwise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptstockallwithoutbatchwise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptstockrack = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptstockdetailB = New System.Windows.Forms.ToolStripMenuItem()
        Me.StockReportDetailBatchwiseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptprice = New System.Windows.Forms.ToolStripMenuItem()
        Me.menurptprice = New System.Windows.Forms.ToolStripMenuItem()
        Me.menurptpricelatest = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptdump = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptdumplist = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptdumpdetail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptshort = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptshortall = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptshortbyminmax = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptnear = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsalebreakexp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsalebreakexpiryparty = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsalebreakexpiryrecon = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsalebreakexpiryreconall = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsalebreakexpiryreconcompany = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptcreditrptall = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptcreditrptbreakexp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsalebreakexpreconrpl = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptsalebreakexpiryprodcomp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuana = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisrate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisprofit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisprofitdatewise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisprofitbillwise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisprofitcustomerdatewise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisprofitcustomerbillwise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisprofitcustomerwise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisprofitproductdatewise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisprofitproductwise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisprofitcompanywise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisprofitgroupwise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisprofitbillwisedetail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisprofitlossproduct = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnucollectionwiseprofitreport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisout = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisoutparty = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisouthead = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisoutarea = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisoutall = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisoutsummary = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisoutallheadqtr = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisoutallparty = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisoutdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysispartyprodinv = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisgroupbysalepur = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysispartyledger = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysispartyledgerparty = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysispartyledgerhead = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuledgerareawise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysis = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisparty = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysissingleparty = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysishead = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisheadall = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysiscollstatedetail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysiscollectioncomp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysiscollectionpaymentdetail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnucompanywiseoutstanding = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnupartylistcollection = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnulist = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnulistprod = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnulistaccmaster = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnulistingaccgroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnulistaccgroupdetail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccgrouplabel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnulistaccall = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnulistaccallCustomgroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptlisthierarchy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptlistofopeningaccount = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnulistaccgroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnulistrack = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnulistlog = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnucritical = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnucomana = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnucompanapartycomp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnucriticalcomppartyprod = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnucrisalesstockall = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnucrisalesstockcompany = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumonthlyparty = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumonthlyallcompany = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisprofitcompanywisemonthly = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisprofitcompanywisemonthlypartysumm = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisprofitcompanywisemonthlypartysummPaCoSumm = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalysisprofitcompanywisemonthlypartysummPaCoSummstock = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnucomanamonthly = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnucomanamonthlytransaction = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccount = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountbooks = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountbookscash = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountbookssales = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountbookspurchaseR = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountbookssalesdatewise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountbookssalesaccount = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountbookssalecreditregister = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountbookspurchase1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountbookssaleparty = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountbookspurchaseparty = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountbookscredit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountbooksdebit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountbooksexpense = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountbooksjournalregister = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountbooksroad = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountbooksbankreconciliation = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountbooksdispatch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountbooksvat = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountaccountLedger = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountaccountageoutstanding = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountaccountindividual = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountaccountgroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountaccountsummary = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountaccountledgerdetatil = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountaccountmonthly = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountaccountmonthlyLedger = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountaccountmonthlygroupled = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountledger = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountledgertrial = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountledgerprofit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountledgerbalance = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuwindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopupMenuForm11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopupMenuOpenNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopupMenuUnfreeze = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopupMenuChangeDate = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopupMenuCurrentReportPeriod = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRefreshTaxAcTable = New System.Windows.Forms.ToolStripMenuItem()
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
        Me.List2.BackColor = System.Drawing.SystemColors.Window
        Me.List2.Cursor = System.Windows.Forms.Cursors.Default
        Me.List2.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List2.Location = New System.Drawing.Point(126, 66)
        Me.List2.Name = "List2"
        Me.List2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List2.Size = New System.Drawing.Size(217, 123)
        Me.List2.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.List2, "F3 - Check All, Shift + F3 Clear All, Ctrl + F3 Revert Selection")
        Me.List2.Visible = False
        '
        'List1
        '
        Me.List1.BackColor = System.Drawing.SystemColors.Window
        Me.List1.Cursor = System.Windows.Forms.Cursors.Default
        Me.List1.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List1.Location = New System.Drawing.Point(376, 64)
        Me.List1.Name = "List1"
        Me.List1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List1.Size = New System.Drawing.Size(233, 259)
        Me.List1.Sorted = True
        Me.List1.TabIndex = 17
        Me.ToolTip1.SetToolTip(Me.List1, "F3 - Check All, Shift + F3 Clear All, Ctrl + F3 Revert Selection")
        Me.List1.Visible = False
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
        Me.ColReportSavedBox.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ColReportSavedBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ColReportSavedBox.CausesValidation = False
        Me.ColReportSavedBox.CheckOnClick = True
        Me.ColReportSavedBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ColReportSavedBox.Dock = System.Windows.Forms.DockStyle.Left
        Me.ColReportSavedBox.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ColReportSavedBox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ColReportSavedBox.Items.AddRange(New Object() {"ItemReport1"})
        Me.ColReportSavedBox.Location = New System.Drawing.Point(9, 16)
        Me.ColReportSavedBox.Name = "ColReportSavedBox"
        Me.ColReportSavedBox.Size = New System.Drawing.Size(434, 25)
        Me.ColReportSavedBox.Sorted = True
        Me.ColReportSavedBox.TabIndex = 2
        Me.ColReportSavedBox.TabStop = False
        Me.ToolTip1.SetToolTip(Me.ColReportSavedBox, "Check true to show customizing report (only show saved fields).")
        '
        'DelSetting
        '
        Me.DelSetting.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DelSetting.Dock = System.Windows.Forms.DockStyle.Right
        Me.DelSetting.FlatAppearance.BorderSize = 0
        Me.DelSetting.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.DelSetting.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DelSetting.Location = New System.Drawing.Point(839, 16)
        Me.DelSetting.Name = "DelSetting"
        Me.DelSetting.Size = New System.Drawing.Size(187, 25)
        Me.DelSetting.TabIndex = 4
        Me.DelSetting.Text = "Delete Selected Setting"
        Me.ToolTip1.SetToolTip(Me.DelSetting, "To delete checked any items from saved setting and" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Uncheck" & _
                "ed make default setting.")
        Me.DelSetting.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1
        '
        'Command3
        '
        Me.Command3.BackColor = System.Drawing.Color.Lime
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Location = New System.Drawing.Point(392, 512)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(81, 25)
        Me.Command3.TabIndex = 19
        Me.Command3.TabStop = False
        Me.Command3.Text = "Tool&Bar"
        Me.Command3.UseVisualStyleBackColor = False
        '
        'Combo3
        '
        Me.Combo3.AllowDrop = True
        Me.Combo3.BackColor = System.Drawing.SystemColors.Window
        Me.Combo3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Combo3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo3.Location = New System.Drawing.Point(413, 29)
        Me.Combo3.Name = "Combo3"
        Me.Combo3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo3.Size = New System.Drawing.Size(201, 24)
        Me.Combo3.Sorted = True
        Me.Combo3.TabIndex = 4
        Me.Combo3.Visible = False
        '
        'UseDate2
        '
        Me.UseDate2.AllowPromptAsInput = False
        Me.UseDate2.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UseDate2.Location = New System.Drawing.Point(704, 520)
        Me.UseDate2.Mask = "##/##/####"
        Me.UseDate2.Name = "UseDate2"
        Me.UseDate2.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.UseDate2.Size = New System.Drawing.Size(81, 20)
        Me.UseDate2.TabIndex = 1
        Me.UseDate2.TabStop = False
        '
        'UseDate1
        '
        Me.UseDate1.AllowPromptAsInput = False
        Me.UseDate1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UseDate1.Location = New System.Drawing.Point(618, 520)
        Me.UseDate1.Mask = "##/##/####"
        Me.UseDate1.Name = "UseDate1"
        Me.UseDate1.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.UseDate1.Size = New System.Drawing.Size(81, 20)
        Me.UseDate1.TabIndex = 0
        Me.UseDate1.TabStop = False
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.Color.Lime
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(272, 512)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(113, 25)
        Me.Command2.TabIndex = 7
        Me.Command2.Text = "&Print / Preview"
        Me.Command2.UseVisualStyleBackColor = False
        '
        'Combo2
        '
        Me.Combo2.AllowDrop = True
        Me.Combo2.BackColor = System.Drawing.SystemColors.Window
        Me.Combo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Combo2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo2.Location = New System.Drawing.Point(189, 29)
        Me.Combo2.Name = "Combo2"
        Me.Combo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo2.Size = New System.Drawing.Size(225, 24)
        Me.Combo2.Sorted = True
        Me.Combo2.TabIndex = 3
        Me.Combo2.Visible = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.Command7)
        Me.Frame2.Controls.Add(Me.OptionButton2)
        Me.Frame2.Controls.Add(Me.OptionButton1)
        Me.Frame2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(620, 20)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(162, 33)
        Me.Frame2.TabIndex = 11
        '
        'Command7
        '
        Me.Command7.BackColor = System.Drawing.SystemColors.Control
        Me.Command7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Command7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command7.Location = New System.Drawing.Point(109, 4)
        Me.Command7.Name = "Command7"
        Me.Command7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command7.Size = New System.Drawing.Size(50, 25)
        Me.Command7.TabIndex = 10
        Me.Command7.Text = "Sort"
        Me.Command7.UseVisualStyleBackColor = False
        '
        'OptionButton2
        '
        Me.OptionButton2.AutoSize = True
        Me.OptionButton2.Location = New System.Drawing.Point(56, 7)
        Me.OptionButton2.Name = "OptionButton2"
        Me.OptionButton2.Size = New System.Drawing.Size(45, 18)
        Me.OptionButton2.TabIndex = 9
        Me.OptionButton2.Text = "DES"
        '
        'OptionButton1
        '
        Me.OptionButton1.AutoSize = True
        Me.OptionButton1.Location = New System.Drawing.Point(3, 6)
        Me.OptionButton1.Name = "OptionButton1"
        Me.OptionButton1.Size = New System.Drawing.Size(47, 18)
        Me.OptionButton1.TabIndex = 8
        Me.OptionButton1.Text = "ASC"
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.AllowDrop = True
        Me.MSHFlexGrid1.DataSource = Nothing
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(5, 63)
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.OcxState = CType(resources.GetObject("MSHFlexGrid1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(785, 449)
        Me.MSHFlexGrid1.TabIndex = 5
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox1.Location = New System.Drawing.Point(832, 446)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.RichTextBox1.Size = New System.Drawing.Size(113, 25)
        Me.RichTextBox1.TabIndex = 12
        Me.RichTextBox1.TabStop = False
        Me.RichTextBox1.Text = "RichTextBox1"
        Me.RichTextBox1.Visible = False
        '
        'Combo1
        '
        Me.Combo1.AllowDrop = True
        Me.Combo1.BackColor = System.Drawing.SystemColors.Window
        Me.Combo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Combo1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo1.Location = New System.Drawing.Point(29, 29)
        Me.Combo1.Name = "Combo1"
        Me.Combo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo1.Size = New System.Drawing.Size(241, 24)
        Me.Combo1.Sorted = True
        Me.Combo1.TabIndex = 2
        Me.Combo1.Visible = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(192, 512)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(73, 25)
        Me.Command1.TabIndex = 6
        Me.Command1.Text = "Re&Ject"
        Me.Command1.UseVisualStyleBackColor = False
        '
        '_Label8_3
        '
        Me._Label8_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label8_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label8_3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.SetIndex(Me._Label8_3, CType(3, Short))
        Me._Label8_3.Location = New System.Drawing.Point(472, 520)
        Me._Label8_3.Name = "_Label8_3"
        Me._Label8_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_3.Size = New System.Drawing.Size(145, 25)
        Me._Label8_3.TabIndex = 20
        Me._Label8_3.Text = "Current Report Period :"
        Me._Label8_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(12, 36)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(753, 17)
        Me.Label3.TabIndex = 15
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(496, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(41, 17)
        Me.Label4.TabIndex = 16
        Me.Label4.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(528, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(49, 17)
        Me.Label2.TabIndex = 14
        Me.Label2.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(32, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(129, 17)
        Me.Label1.TabIndex = 13
        Me.Label1.Visible = False
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurpt, Me.mnuana, Me.mnulist, Me.mnucritical, Me.mnuaccount, Me.mnuwindow, Me.PopupMenuForm11, Me.mnuRefreshTaxAcTable})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(1029, 24)
        Me.MainMenu1.TabIndex = 21
        '
        'mnurpt
        '
        Me.mnurpt.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptdaily, Me.mnurptsale, Me.mnurptout, Me.mnupurrpt, Me.mnurptpur, Me.mnurptsalesstockstat, Me.mnurptstock, Me.mnurptprice, Me.mnurptdump, Me.mnurptshort, Me.mnurptnear, Me.mnurptsalebreakexp})
        Me.mnurpt.Name = "mnurpt"
        Me.mnurpt.Size = New System.Drawing.Size(54, 20)
        Me.mnurpt.Text = "&Report"
        '
        'mnurptdaily
        '
        Me.mnurptdaily.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptdailysalecomp, Me.mnurptdailyparty, Me.mnurptdailycompanywise})
        Me.mnurptdaily.Name = "mnurptdaily"
        Me.mnurptdaily.Size = New System.Drawing.Size(202, 22)
        Me.mnurptdaily.Text = "D-W-M Report"
        '
        'mnurptdailysalecomp
        '
        Me.mnurptdailysalecomp.Name = "mnurptdailysalecomp"
        Me.mnurptdailysalecomp.Size = New System.Drawing.Size(154, 22)
        Me.mnurptdailysalecomp.Text = "Overall"
        '
        'mnurptdailyparty
        '
        Me.mnurptdailyparty.Name = "mnurptdailyparty"
        Me.mnurptdailyparty.Size = New System.Drawing.Size(154, 22)
        Me.mnurptdailyparty.Text = "Party Wise"
        '
        'mnurptdailycompanywise
        '
        Me.mnurptdailycompanywise.Name = "mnurptdailycompanywise"
        Me.mnurptdailycompanywise.Size = New System.Drawing.Size(154, 22)
        Me.mnurptdailycompanywise.Text = "Company Wise"
        '
        'mnurptsale
        '
        Me.mnurptsale.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptsaleall, Me.mnurptsaleparty, Me.mnuanalysisheadquarter, Me.mnuanalysisarea, Me.mnurptsaleprod, Me.mnusalebillcopy, Me.mnusalecomppartyprod, Me.mnusalebillcopypackchallan, Me.mnureversecharge, Me.DailyProductReportToolStripMenuItem, Me.SaleWithoutOrderAndQuotationToolStripMenuItem})
        Me.mnurptsale.Name = "mnurptsale"
        Me.mnurptsale.Size = New System.Drawing.Size(202, 22)
        Me.mnurptsale.Text = "Sale Report"
        '
        'mnurptsaleall
        '
        Me.mnurptsaleall.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptsalebill, Me.mnurptsaleproduct, Me.mnuanalysisprofitinvoicehead, Me.mnuanalysisprofitcommission, Me.mnuanalysisprofitorderinrpt, Me.mnuanalysisprofitorderinrptordcompany})
        Me.mnurptsaleall.Name = "mnurptsaleall"
        Me.mnurptsaleall.Size = New System.Drawing.Size(256, 22)
        Me.mnurptsaleall.Text = "All"
        '
        'mnurptsalebill
        '
        Me.mnurptsalebill.Name = "mnurptsalebill"
        Me.mnurptsalebill.Size = New System.Drawing.Size(179, 22)
        Me.mnurptsalebill.Text = "Bill Wise"
        '
        'mnurptsaleproduct
        '
        Me.mnurptsaleproduct.Name = "mnurptsaleproduct"
        Me.mnurptsaleproduct.Size = New System.Drawing.Size(179, 22)
        Me.mnurptsaleproduct.Text = "Product Wise"
        '
        'mnuanalysisprofitinvoicehead
        '
        Me.mnuanalysisprofitinvoicehead.Name = "mnuanalysisprofitinvoicehead"
        Me.mnuanalysisprofitinvoicehead.Size = New System.Drawing.Size(179, 22)
        Me.mnuanalysisprofitinvoicehead.Text = "By Invoice Head Qtr"
        '
        'mnuanalysisprofitcommission
        '
        Me.mnuanalysisprofitcommission.Name = "mnuanalysisprofitcommission"
        Me.mnuanalysisprofitcommission.Size = New System.Drawing.Size(179, 22)
        Me.mnuanalysisprofitcommission.Text = "Commission Report"
        '
        'mnuanalysisprofitorderinrpt
        '
        Me.mnuanalysisprofitorderinrpt.Name = "mnuanalysisprofitorderinrpt"
        Me.mnuanalysisprofitorderinrpt.Size = New System.Drawing.Size(179, 22)
        Me.mnuanalysisprofitorderinrpt.Text = "Order In Report"
        '
        'mnuanalysisprofitorderinrptordcompany
        '
        Me.mnuanalysisprofitorderinrptordcompany.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuanalysisprofitorderinrptpartysummarygenorder, Me.mnuhqtrsalesper})
        Me.mnuanalysisprofitorderinrptordcompany.Name = "mnuanalysisprofitorderinrptordcompany"
        Me.mnuanalysisprofitorderinrptordcompany.Size = New System.Drawing.Size(179, 22)
        Me.mnuanalysisprofitorderinrptordcompany.Text = "Order (Company)"
        '
        'mnuanalysisprofitorderinrptpartysummarygenorder
        '
        Me.mnuanalysisprofitorderinrptpartysummarygenorder.Name = "mnuanalysisprofitorderinrptpartysummarygenorder"
        Me.mnuanalysisprofitorderinrptpartysummarygenorder.Size = New System.Drawing.Size(236, 22)
        Me.mnuanalysisprofitorderinrptpartysummarygenorder.Text = "Generated Order (Column)"
        '
        'mnuhqtrsalesper
        '
        Me.mnuhqtrsalesper.Name = "mnuhqtrsalesper"
        Me.mnuhqtrsalesper.Size = New System.Drawing.Size(236, 22)
        Me.mnuhqtrsalesper.Text = "Party Order HQTR/Salesperson"
        '
        'mnurptsaleparty
        '
        Me.mnurptsaleparty.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptsalepartybill, Me.mnurptsalepartyproduct, Me.mnurptsalepartyproductbillvspayment, Me.mnurptsalepartygroup, Me.FinalSettlementReportToolStripMenuItem})
        Me.mnurptsaleparty.Name = "mnurptsaleparty"
        Me.mnurptsaleparty.Size = New System.Drawing.Size(256, 22)
        Me.mnurptsaleparty.Text = "&Party"
        '
        'mnurptsalepartybill
        '
        Me.mnurptsalepartybill.Name = "mnurptsalepartybill"
        Me.mnurptsalepartybill.Size = New System.Drawing.Size(197, 22)
        Me.mnurptsalepartybill.Text = "&Bill Wise"
        '
        'mnurptsalepartyproduct
        '
        Me.mnurptsalepartyproduct.Name = "mnurptsalepartyproduct"
        Me.mnurptsalepartyproduct.Size = New System.Drawing.Size(197, 22)
        Me.mnurptsalepartyproduct.Text = "&Product Wise"
        '
        'mnurptsalepartyproductbillvspayment
        '
        Me.mnurptsalepartyproductbillvspayment.Name = "mnurptsalepartyproductbillvspayment"
        Me.mnurptsalepartyproductbillvspayment.Size = New System.Drawing.Size(197, 22)
        Me.mnurptsalepartyproductbillvspayment.Text = "&Party Counter Expiry"
        '
        'mnurptsalepartygroup
        '
        Me.mnurptsalepartygroup.Name = "mnurptsalepartygroup"
        Me.mnurptsalepartygroup.Size = New System.Drawing.Size(197, 22)
        Me.mnurptsalepartygroup.Text = "Group Wise"
        '
        'FinalSettlementReportToolStripMenuItem
        '
        Me.FinalSettlementReportToolStripMenuItem.Name = "FinalSettlementReportToolStripMenuItem"
        Me.FinalSettlementReportToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.FinalSettlementReportToolStripMenuItem.Text = "Final Settlement Report"
        '
        'mnuanalysisheadquarter
        '
        Me.mnuanalysisheadquarter.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptheadbill, Me.mnurptheadproduct, Me.mnurptheadproductcompanywise})
        Me.mnuanalysisheadquarter.Name = "mnuanalysisheadquarter"
        Me.mnuanalysisheadquarter.Size = New System.Drawing.Size(256, 22)
        Me.mnuanalysisheadquarter.Text = "&Head  Quarter"
        '
        'mnurptheadbill
        '
        Me.mnurptheadbill.Name = "mnurptheadbill"
        Me.mnurptheadbill.Size = New System.Drawing.Size(154, 22)
        Me.mnurptheadbill.Text = "Bill Wise"
        '
        'mnurptheadproduct
        '
        Me.mnurptheadproduct.Name = "mnurptheadproduct"
        Me.mnurptheadproduct.Size = New System.Drawing.Size(154, 22)
        Me.mnurptheadproduct.Text = "Product Wise"
        '
        'mnurptheadproductcompanywise
        '
        Me.mnurptheadproductcompanywise.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptheadproductcompanywisesummary, Me.mnurptheadproductcompanywisedetail})
        Me.mnurptheadproductcompanywise.Name = "mnurptheadproductcompanywise"
        Me.mnurptheadproductcompanywise.Size = New System.Drawing.Size(154, 22)
        Me.mnurptheadproductcompanywise.Text = "Company Wise"
        '
        'mnurptheadproductcompanywisesummary
        '
        Me.mnurptheadproductcompanywisesummary.Name = "mnurptheadproductcompanywisesummary"
        Me.mnurptheadproductcompanywisesummary.Size = New System.Drawing.Size(125, 22)
        Me.mnurptheadproductcompanywisesummary.Text = "Summary"
        '
        'mnurptheadproductcompanywisedetail
        '
        Me.mnurptheadproductcompanywisedetail.Name = "mnurptheadproductcompanywisedetail"
        Me.mnurptheadproductcompanywisedetail.Size = New System.Drawing.Size(125, 22)
        Me.mnurptheadproductcompanywisedetail.Text = "Detail"
        '
        'mnuanalysisarea
        '
        Me.mnuanalysisarea.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptsaleareabill, Me.mnurptsaleareaprod, Me.mnurptareaproductcompanywise})
        Me.mnuanalysisarea.Name = "mnuanalysisarea"
        Me.mnuanalysisarea.Size = New System.Drawing.Size(256, 22)
        Me.mnuanalysisarea.Text = "&Area"
        '
        'mnurptsaleareabill
        '
        Me.mnurptsaleareabill.Name = "mnurptsaleareabill"
        Me.mnurptsaleareabill.Size = New System.Drawing.Size(154, 22)
        Me.mnurptsaleareabill.Text = "Bill Wise"
        '
        'mnurptsaleareaprod
        '
        Me.mnurptsaleareaprod.Name = "mnurptsaleareaprod"
        Me.mnurptsaleareaprod.Size = New System.Drawing.Size(154, 22)
        Me.mnurptsaleareaprod.Text = "Product Wise"
        '
        'mnurptareaproductcompanywise
        '
        Me.mnurptareaproductcompanywise.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptareaproductcompanywisesummary, Me.mnurptareaproductcompanywisedetail})
        Me.mnurptareaproductcompanywise.Name = "mnurptareaproductcompanywise"
        Me.mnurptareaproductcompanywise.Size = New System.Drawing.Size(154, 22)
        Me.mnurptareaproductcompanywise.Text = "Company Wise"
        '
        'mnurptareaproductcompanywisesummary
        '
        Me.mnurptareaproductcompanywisesummary.Name = "mnurptareaproductcompanywisesummary"
        Me.mnurptareaproductcompanywisesummary.Size = New System.Drawing.Size(125, 22)
        Me.mnurptareaproductcompanywisesummary.Text = "Summary"
        '
        'mnurptareaproductcompanywisedetail
        '
        Me.mnurptareaproductcompanywisedetail.Name = "mnurptareaproductcompanywisedetail"
        Me.mnurptareaproductcompanywisedetail.Size = New System.Drawing.Size(125, 22)
        Me.mnurptareaproductcompanywisedetail.Text = "Detail"
        '
        'mnurptsaleprod
        '
        Me.mnurptsaleprod.Name = "mnurptsaleprod"
        Me.mnurptsaleprod.Size = New System.Drawing.Size(256, 22)
        Me.mnurptsaleprod.Text = "P&roduct"
        '
        'mnusalebillcopy
        '
        Me.mnusalebillcopy.Name = "mnusalebillcopy"
        Me.mnusalebillcopy.Size = New System.Drawing.Size(256, 22)
        Me.mnusalebillcopy.Text = "Bill Copy"
        '
        'mnusalecomppartyprod
        '
        Me.mnusalecomppartyprod.Name = "mnusalecomppartyprod"
        Me.mnusalecomppartyprod.Size = New System.Drawing.Size(256, 22)
        Me.mnusalecomppartyprod.Text = "Company"
        '
        'mnusalebillcopypackchallan
        '
        Me.mnusalebillcopypackchallan.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnusalebillcopypackchallanbillwise, Me.mnusalebillcopypackchallanproduct, Me.mnusalebillcopypackchallanheadqtrproduct, Me.mnusalebillcopypackchallansalebillwise, Me.mnusalebillcopypackchallansaleproduct, Me.mnusalebillcopypackchallanvanloading, Me.mnusalebillcopypackchallansaleproductbychallanhead, Me.mnusalebillcopypackchallanbillpack, Me.mnusalebillcopypackchallanbillquot})
        Me.mnusalebillcopypackchallan.Name = "mnusalebillcopypackchallan"
        Me.mnusalebillcopypackchallan.Size = New System.Drawing.Size(256, 22)
        Me.mnusalebillcopypackchallan.Text = "Pack / Challan / Sale"
        '
        'mnusalebillcopypackchallanbillwise
        '
        Me.mnusalebillcopypackchallanbillwise.Name = "mnusalebillcopypackchallanbillwise"
        Me.mnusalebillcopypackchallanbillwise.Size = New System.Drawing.Size(212, 22)
        Me.mnusalebillcopypackchallanbillwise.Text = "Challan Bill Wise"
        '
        'mnusalebillcopypackchallanproduct
        '
        Me.mnusalebillcopypackchallanproduct.Name = "mnusalebillcopypackchallanproduct"
        Me.mnusalebillcopypackchallanproduct.Size = New System.Drawing.Size(212, 22)
        Me.mnusalebillcopypackchallanproduct.Text = "Challan Product Wise"
        '
        'mnusalebillcopypackchallanheadqtrproduct
        '
        Me.mnusalebillcopypackchallanheadqtrproduct.Name = "mnusalebillcopypackchallanheadqtrproduct"
        Me.mnusalebillcopypackchallanheadqtrproduct.Size = New System.Drawing.Size(212, 22)
        Me.mnusalebillcopypackchallanheadqtrproduct.Text = "Challan Head Qtr. Wise"
        '
        'mnusalebillcopypackchallansalebillwise
        '
        Me.mnusalebillcopypackchallansalebillwise.Name = "mnusalebillcopypackchallansalebillwise"
        Me.mnusalebillcopypackchallansalebillwise.Size = New System.Drawing.Size(212, 22)
        Me.mnusalebillcopypackchallansalebillwise.Text = "Sale Bill Wise"
        '
        'mnusalebillcopypackchallansaleproduct
        '
        Me.mnusalebillcopypackchallansaleproduct.Name = "mnusalebillcopypackchallansaleproduct"
        Me.mnusalebillcopypackchallansaleproduct.Size = New System.Drawing.Size(212, 22)
        Me.mnusalebillcopypackchallansaleproduct.Text = "Sale Product Wise"
        '
        'mnusalebillcopypackchallanvanloading
        '
        Me.mnusalebillcopypackchallanvanloading.Name = "mnusalebillcopypackchallanvanloading"
        Me.mnusalebillcopypackchallanvanloading.Size = New System.Drawing.Size(212, 22)
        Me.mnusalebillcopypackchallanvanloading.Text = "Van Loading Report"
        '
        'mnusalebillcopypackchallansaleproductbychallanhead
        '
        Me.mnusalebillcopypackchallansaleproductbychallanhead.Name = "mnusalebillcopypackchallansaleproductbychallanhead"
        Me.mnusalebillcopypackchallansaleproductbychallanhead.Size = New System.Drawing.Size(212, 22)
        Me.mnusalebillcopypackchallansaleproductbychallanhead.Text = "By Challan Head Qtr. Wise"
        '
        'mnusalebillcopypackchallanbillpack
        '
        Me.mnusalebillcopypackchallanbillpack.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnusalebillcopypackchallanbill, Me.mnusalebillcopypackchallanprodwise, Me.ChallanWithoutSaleOrderToolStripMenuItem})
        Me.mnusalebillcopypackchallanbillpack.Name = "mnusalebillcopypackchallanbillpack"
        Me.mnusalebillcopypackchallanbillpack.Size = New System.Drawing.Size(212, 22)
        Me.mnusalebillcopypackchallanbillpack.Text = "Sale Challan"
        '
        'mnusalebillcopypackchallanbill
        '
        Me.mnusalebillcopypackchallanbill.Name = "mnusalebillcopypackchallanbill"
        Me.mnusalebillcopypackchallanbill.Size = New System.Drawing.Size(215, 22)
        Me.mnusalebillcopypackchallanbill.Text = "Bill Wise"
        '
        'mnusalebillcopypackchallanprodwise
        '
        Me.mnusalebillcopypackchallanprodwise.Name = "mnusalebillcopypackchallanprodwise"
        Me.mnusalebillcopypackchallanprodwise.Size = New System.Drawing.Size(215, 22)
        Me.mnusalebillcopypackchallanprodwise.Text = "Product Wise"
        '
        'ChallanWithoutSaleOrderToolStripMenuItem
        '
        Me.ChallanWithoutSaleOrderToolStripMenuItem.Name = "ChallanWithoutSaleOrderToolStripMenuItem"
        Me.ChallanWithoutSaleOrderToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.ChallanWithoutSaleOrderToolStripMenuItem.Text = "Challan without Sale Order"
        '
        'mnusalebillcopypackchallanbillquot
        '
        Me.mnusalebillcopypackchallanbillquot.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnusalebillcopypackchallanbillquotation, Me.mnusalebillcopypackchallanproductquotation, Me.mnuvanload, Me.QuotationWithoutSaleOrderToolStripMenuItem, Me.QuotationRegisterToolStripMenuItem})
        Me.mnusalebillcopypackchallanbillquot.Name = "mnusalebillcopypackchallanbillquot"
        Me.mnusalebillcopypackchallanbillquot.Size = New System.Drawing.Size(212, 22)
        Me.mnusalebillcopypackchallanbillquot.Text = "Quotation"
        '
        'mnusalebillcopypackchallanbillquotation
        '
        Me.mnusalebillcopypackchallanbillquotation.Name = "mnusalebillcopypackchallanbillquotation"
        Me.mnusalebillcopypackchallanbillquotation.Size = New System.Drawing.Size(229, 22)
        Me.mnusalebillcopypackchallanbillquotation.Text = "Bill Wise"
        '
        'mnusalebillcopypackchallanproductquotation
        '
        Me.mnusalebillcopypackchallanproductquotation.Name = "mnusalebillcopypackchallanproductquotation"
        Me.mnusalebillcopypackchallanproductquotation.Size = New System.Drawing.Size(229, 22)
        Me.mnusalebillcopypackchallanproductquotation.Text = "Product Wise"
        '
        'mnuvanload
        '
        Me.mnuvanload.Name = "mnuvanload"
        Me.mnuvanload.Size = New System.Drawing.Size(229, 22)
        Me.mnuvanload.Text = "Van Loading Report"
        '
        'QuotationWithoutSaleOrderToolStripMenuItem
        '
        Me.QuotationWithoutSaleOrderToolStripMenuItem.Name = "QuotationWithoutSaleOrderToolStripMenuItem"
        Me.QuotationWithoutSaleOrderToolStripMenuItem.Size = New System.Drawing.Size(229, 22)
        Me.QuotationWithoutSaleOrderToolStripMenuItem.Text = "Quotation without Sale Order"
        '
        'QuotationRegisterToolStripMenuItem
        '
        Me.QuotationRegisterToolStripMenuItem.Name = "QuotationRegisterToolStripMenuItem"
        Me.QuotationRegisterToolStripMenuItem.Size = New System.Drawing.Size(229, 22)
        Me.QuotationRegisterToolStripMenuItem.Text = "Quotation Register"
        '
        'mnureversecharge
        '
        Me.mnureversecharge.Name = "mnureversecharge"
        Me.mnureversecharge.Size = New System.Drawing.Size(256, 22)
        Me.mnureversecharge.Text = "Reverse Charge Report"
        '
        'DailyProductReportToolStripMenuItem
        '
        Me.DailyProductReportToolStripMenuItem.Name = "DailyProductReportToolStripMenuItem"
        Me.DailyProductReportToolStripMenuItem.Size = New System.Drawing.Size(256, 22)
        Me.DailyProductReportToolStripMenuItem.Text = "Daily Product Report"
        '
        'SaleWithoutOrderAndQuotationToolStripMenuItem
        '
        Me.SaleWithoutOrderAndQuotationToolStripMenuItem.Name = "SaleWithoutOrderAndQuotationToolStripMenuItem"
        Me.SaleWithoutOrderAndQuotationToolStripMenuItem.Size = New System.Drawing.Size(256, 22)
        Me.SaleWithoutOrderAndQuotationToolStripMenuItem.Text = "Sale Without Order And Quotation"
        '
        'mnurptout
        '
        Me.mnurptout.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptoutbillwiseparty, Me.mnurptoutbillwisehead, Me.mnurptoutbillwiseallpartyDueDate, Me.mnurptoutbillwiseseries, Me.mnuoutstandingpaymentdate})
        Me.mnurptout.Name = "mnurptout"
        Me.mnurptout.Size = New System.Drawing.Size(202, 22)
        Me.mnurptout.Text = "Sales Outstanding"
        '
        'mnurptoutbillwiseparty
        '
        Me.mnurptoutbillwiseparty.Name = "mnurptoutbillwiseparty"
        Me.mnurptoutbillwiseparty.Size = New System.Drawing.Size(239, 22)
        Me.mnurptoutbillwiseparty.Text = "Party"
        '
        'mnurptoutbillwisehead
        '
        Me.mnurptoutbillwisehead.Name = "mnurptoutbillwisehead"
        Me.mnurptoutbillwisehead.Size = New System.Drawing.Size(239, 22)
        Me.mnurptoutbillwisehead.Text = "Head Quarter / Area Wise"
        '
        'mnurptoutbillwiseallpartyDueDate
        '
        Me.mnurptoutbillwiseallpartyDueDate.Name = "mnurptoutbillwiseallpartyDueDate"
        Me.mnurptoutbillwiseallpartyDueDate.Size = New System.Drawing.Size(239, 22)
        Me.mnurptoutbillwiseallpartyDueDate.Text = "All Party By Due Days/Due Date"
        '
        'mnurptoutbillwiseseries
        '
        Me.mnurptoutbillwiseseries.Name = "mnurptoutbillwiseseries"
        Me.mnurptoutbillwiseseries.Size = New System.Drawing.Size(239, 22)
        Me.mnurptoutbillwiseseries.Text = "Series / Head Qtr wise"
        '
        'mnuoutstandingpaymentdate
        '
        Me.mnuoutstandingpaymentdate.Name = "mnuoutstandingpaymentdate"
        Me.mnuoutstandingpaymentdate.Size = New System.Drawing.Size(239, 22)
        Me.mnuoutstandingpaymentdate.Text = "Payment Date Wise"
        '
        'mnupurrpt
        '
        Me.mnupurrpt.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptpurbill, Me.mnurptpurbillcopy, Me.mnurptpurproduct, Me.mnurptpurchallan, Me.mnupurchaseorder, Me.mnuorderandchalan})
        Me.mnupurrpt.Name = "mnupurrpt"
        Me.mnupurrpt.Size = New System.Drawing.Size(202, 22)
        Me.mnupurrpt.Text = "Purchase Report"
        '
        'mnurptpurbill
        '
        Me.mnurptpurbill.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnupurrptcomp, Me.mnupurrptall, Me.PurchaseAndSaleReportToolStripMenuItem})
        Me.mnurptpurbill.Name = "mnurptpurbill"
        Me.mnurptpurbill.Size = New System.Drawing.Size(210, 22)
        Me.mnurptpurbill.Text = "Bill Wise"
        '
        'mnupurrptcomp
        '
        Me.mnupurrptcomp.Name = "mnupurrptcomp"
        Me.mnupurrptcomp.Size = New System.Drawing.Size(209, 22)
        Me.mnupurrptcomp.Text = "Company Wise "
        '
        'mnupurrptall
        '
        Me.mnupurrptall.Name = "mnupurrptall"
        Me.mnupurrptall.Size = New System.Drawing.Size(209, 22)
        Me.mnupurrptall.Text = "All"
        '
        'PurchaseAndSaleReportToolStripMenuItem
        '
        Me.PurchaseAndSaleReportToolStripMenuItem.Name = "PurchaseAndSaleReportToolStripMenuItem"
        Me.PurchaseAndSaleReportToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.PurchaseAndSaleReportToolStripMenuItem.Text = "Purchase And Sale Report"
        '
        'mnurptpurbillcopy
        '
        Me.mnurptpurbillcopy.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptpurbillcopybycompany, Me.mnurptpurbillcopybyproduct, Me.mnurptpurbillcopybyproductdetail, Me.mnurptpurbillcopybyproductsingle, Me.mnurptpurbillcopydebit})
        Me.mnurptpurbillcopy.Name = "mnurptpurbillcopy"
        Me.mnurptpurbillcopy.Size = New System.Drawing.Size(210, 22)
        Me.mnurptpurbillcopy.Text = "Bill &Copy"
        '
        'mnurptpurbillcopybycompany
        '
        Me.mnurptpurbillcopybycompany.Name = "mnurptpurbillcopybycompany"
        Me.mnurptpurbillcopybycompany.Size = New System.Drawing.Size(278, 22)
        Me.mnurptpurbillcopybycompany.Text = "Bill By Company"
        '
        'mnurptpurbillcopybyproduct
        '
        Me.mnurptpurbillcopybyproduct.Name = "mnurptpurbillcopybyproduct"
        Me.mnurptpurbillcopybyproduct.Size = New System.Drawing.Size(278, 22)
        Me.mnurptpurbillcopybyproduct.Text = "Bill By Product"
        '
        'mnurptpurbillcopybyproductdetail
        '
        Me.mnurptpurbillcopybyproductdetail.Name = "mnurptpurbillcopybyproductdetail"
        Me.mnurptpurbillcopybyproductdetail.Size = New System.Drawing.Size(278, 22)
        Me.mnurptpurbillcopybyproductdetail.Text = "Bill By Product [Date wise / Detail]"
        '
        'mnurptpurbillcopybyproductsingle
        '
        Me.mnurptpurbillcopybyproductsingle.Name = "mnurptpurbillcopybyproductsingle"
        Me.mnurptpurbillcopybyproductsingle.Size = New System.Drawing.Size(278, 22)
        Me.mnurptpurbillcopybyproductsingle.Text = "Bill By Single Product"
        '
        'mnurptpurbillcopydebit
        '
        Me.mnurptpurbillcopydebit.Name = "mnurptpurbillcopydebit"
        Me.mnurptpurbillcopydebit.Size = New System.Drawing.Size(278, 22)
        Me.mnurptpurbillcopydebit.Text = "Debit Report Bill Copy Party / Datewise"
        '
        'mnurptpurproduct
        '
        Me.mnurptpurproduct.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptpurprodall, Me.mnurptpurprodcomp, Me.mnurptpurprodcompsuppprodpur})
        Me.mnurptpurproduct.Name = "mnurptpurproduct"
        Me.mnurptpurproduct.Size = New System.Drawing.Size(210, 22)
        Me.mnurptpurproduct.Text = "Product Wise"
        '
        'mnurptpurprodall
        '
        Me.mnurptpurprodall.Name = "mnurptpurprodall"
        Me.mnurptpurprodall.Size = New System.Drawing.Size(229, 22)
        Me.mnurptpurprodall.Text = "All"
        '
        'mnurptpurprodcomp
        '
        Me.mnurptpurprodcomp.Name = "mnurptpurprodcomp"
        Me.mnurptpurprodcomp.Size = New System.Drawing.Size(229, 22)
        Me.mnurptpurprodcomp.Text = "Company Wise "
        '
        'mnurptpurprodcompsuppprodpur
        '
        Me.mnurptpurprodcompsuppprodpur.Name = "mnurptpurprodcompsuppprodpur"
        Me.mnurptpurprodcompsuppprodpur.Size = New System.Drawing.Size(229, 22)
        Me.mnurptpurprodcompsuppprodpur.Text = "Supplier Product By Purchase"
        '
        'mnurptpurchallan
        '
        Me.mnurptpurchallan.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptpurchallanbillwise, Me.mnurptpurchallanproductwise})
        Me.mnurptpurchallan.Name = "mnurptpurchallan"
        Me.mnurptpurchallan.Size = New System.Drawing.Size(210, 22)
        Me.mnurptpurchallan.Text = "Purchase Challan"
        '
        'mnurptpurchallanbillwise
        '
        Me.mnurptpurchallanbillwise.Name = "mnurptpurchallanbillwise"
        Me.mnurptpurchallanbillwise.Size = New System.Drawing.Size(144, 22)
        Me.mnurptpurchallanbillwise.Text = "Bill Wise"
        '
        'mnurptpurchallanproductwise
        '
        Me.mnurptpurchallanproductwise.Name = "mnurptpurchallanproductwise"
        Me.mnurptpurchallanproductwise.Size = New System.Drawing.Size(144, 22)
        Me.mnurptpurchallanproductwise.Text = "Product Wise"
        '
        'mnupurchaseorder
        '
        Me.mnupurchaseorder.Name = "mnupurchaseorder"
        Me.mnupurchaseorder.Size = New System.Drawing.Size(210, 22)
        Me.mnupurchaseorder.Text = "Purchase Order"
        '
        'mnuorderandchalan
        '
        Me.mnuorderandchalan.Name = "mnuorderandchalan"
        Me.mnuorderandchalan.Size = New System.Drawing.Size(210, 22)
        Me.mnuorderandchalan.Text = "Order Vs Purchase Chalan"
        '
        'mnurptpur
        '
        Me.mnurptpur.Name = "mnurptpur"
        Me.mnurptpur.Size = New System.Drawing.Size(202, 22)
        Me.mnurptpur.Text = "Purchase Outstanding"
        '
        'mnurptsalesstockstat
        '
        Me.mnurptsalesstockstat.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnusalesstockstatement, Me.mnusalesstockstatementcompany, Me.mnusalesstockstatementall, Me.mnusalesstockstatementfree, Me.mnudatewisestockstatement})
        Me.mnurptsalesstockstat.Name = "mnurptsalesstockstat"
        Me.mnurptsalesstockstat.Size = New System.Drawing.Size(202, 22)
        Me.mnurptsalesstockstat.Text = "Sales && Stock Statement"
        '
        'mnusalesstockstatement
        '
        Me.mnusalesstockstatement.Name = "mnusalesstockstatement"
        Me.mnusalesstockstatement.Size = New System.Drawing.Size(153, 22)
        Me.mnusalesstockstatement.Text = "Group"
        '
        'mnusalesstockstatementcompany
        '
        Me.mnusalesstockstatementcompany.Name = "mnusalesstockstatementcompany"
        Me.mnusalesstockstatementcompany.Size = New System.Drawing.Size(153, 22)
        Me.mnusalesstockstatementcompany.Text = "Company"
        '
        'mnusalesstockstatementall
        '
        Me.mnusalesstockstatementall.Name = "mnusalesstockstatementall"
        Me.mnusalesstockstatementall.Size = New System.Drawing.Size(153, 22)
        Me.mnusalesstockstatementall.Text = "All"
        '
        'mnusalesstockstatementfree
        '
        Me.mnusalesstockstatementfree.Name = "mnusalesstockstatementfree"
        Me.mnusalesstockstatementfree.Size = New System.Drawing.Size(153, 22)
        Me.mnusalesstockstatementfree.Text = "Free Statement"
        '
        'mnudatewisestockstatement
        '
        Me.mnudatewisestockstatement.Name = "mnudatewisestockstatement"
        Me.mnudatewisestockstatement.Size = New System.Drawing.Size(153, 22)
        Me.mnudatewisestockstatement.Text = "Date Wise"
        '
        'mnurptstock
        '
        Me.mnurptstock.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptstockledger, Me.mnurptstockcompbatch, Me.mnurptstockallbankreport, Me.mnurptstockeval, Me.mnurptstockrack, Me.mnurptstockdetailB, Me.StockReportDetailBatchwiseToolStripMenuItem})
        Me.mnurptstock.Name = "mnurptstock"
        Me.mnurptstock.Size = New System.Drawing.Size(202, 22)
        Me.mnurptstock.Text = "Stock Report"
        '
        'mnurptstockledger
        '
        Me.mnurptstockledger.Name = "mnurptstockledger"
        Me.mnurptstockledger.Size = New System.Drawing.Size(235, 22)
        Me.mnurptstockledger.Text = "Stock Ledger"
        '
        'mnurptstockcompbatch
        '
        Me.mnurptstockcompbatch.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptstockledgersinglebatchwise, Me.mnurptstockgroup, Me.mnurptstockcomp, Me.mnurptstockall})
        Me.mnurptstockcompbatch.Name = "mnurptstockcompbatch"
        Me.mnurptstockcompbatch.Size = New System.Drawing.Size(235, 22)
        Me.mnurptstockcompbatch.Text = "Batch Wise"
        '
        'mnurptstockledgersinglebatchwise
        '
        Me.mnurptstockledgersinglebatchwise.Name = "mnurptstockledgersinglebatchwise"
        Me.mnurptstockledgersinglebatchwise.Size = New System.Drawing.Size(186, 22)
        Me.mnurptstockledgersinglebatchwise.Text = "Single Ledger (Batch)"
        '
        'mnurptstockgroup
        '
        Me.mnurptstockgroup.Name = "mnurptstockgroup"
        Me.mnurptstockgroup.Size = New System.Drawing.Size(186, 22)
        Me.mnurptstockgroup.Text = "Group"
        '
        'mnurptstockcomp
        '
        Me.mnurptstockcomp.Name = "mnurptstockcomp"
        Me.mnurptstockcomp.Size = New System.Drawing.Size(186, 22)
        Me.mnurptstockcomp.Text = "Company"
        '
        'mnurptstockall
        '
        Me.mnurptstockall.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptstockallbatch, Me.mnurptstockallonlybatch})
        Me.mnurptstockall.Name = "mnurptstockall"
        Me.mnurptstockall.Size = New System.Drawing.Size(186, 22)
        Me.mnurptstockall.Text = "All"
        '
        'mnurptstockallbatch
        '
        Me.mnurptstockallbatch.Name = "mnurptstockallbatch"
        Me.mnurptstockallbatch.Size = New System.Drawing.Size(132, 22)
        Me.mnurptstockallbatch.Text = "Batch Wise"
        '
        'mnurptstockallonlybatch
        '
        Me.mnurptstockallonlybatch.Name = "mnurptstockallonlybatch"
        Me.mnurptstockallonlybatch.Size = New System.Drawing.Size(132, 22)
        Me.mnurptstockallonlybatch.Text = "Only Batch"
        '
        'mnurptstockallbankreport
        '
        Me.mnurptstockallbankreport.Name = "mnurptstockallbankreport"
        Me.mnurptstockallbankreport.Size = New System.Drawing.Size(235, 22)
        Me.mnurptstockallbankreport.Text = "Bank Report (Stock)"
        '
        'mnurptstockeval
        '
        Me.mnurptstockeval.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptstockevalcomp, Me.mnurptstockevalall})
        Me.mnurptstockeval.Name = "mnurptstockeval"
        Me.mnurptstockeval.Size = New System.Drawing.Size(235, 22)
        Me.mnurptstockeval.Text = "Stock Evaluation"
        '
        'mnurptstockevalcomp
        '
        Me.mnurptstockevalcomp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptstockcompbatchwise, Me.mnurptstockcompwithbatch})
        Me.mnurptstockevalcomp.Name = "mnurptstockevalcomp"
        Me.mnurptstockevalcomp.Size = New System.Drawing.Size(126, 22)
        Me.mnurptstockevalcomp.Text = "Company"
        '
        'mnurptstockcompbatchwise
        '
        Me.mnurptstockcompbatchwise.Name = "mnurptstockcompbatchwise"
        Me.mnurptstockcompbatchwise.Size = New System.Drawing.Size(155, 22)
        Me.mnurptstockcompbatchwise.Text = "&Batch Wise"
        '
        'mnurptstockcompwithbatch
        '
        Me.mnurptstockcompwithbatch.Name = "mnurptstockcompwithbatch"
        Me.mnurptstockcompwithbatch.Size = New System.Drawing.Size(155, 22)
        Me.mnurptstockcompwithbatch.Text = "&With Out Batch"
        '
        'mnurptstockevalall
        '
        Me.mnurptstockevalall.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptstockallbatchwise, Me.mnurptstockallwithoutbatchwise})
        Me.mnurptstockevalall.Name = "mnurptstockevalall"
        Me.mnurptstockevalall.Size = New System.Drawing.Size(126, 22)
        Me.mnurptstockevalall.Text = "All"
        '
        'mnurptstockallbatchwise
        '
        Me.mnurptstockallbatchwise.Name = "mnurptstockallbatchwise"
        Me.mnurptstockallbatchwise.Size = New System.Drawing.Size(155, 22)
        Me.mnurptstockallbatchwise.Text = "&Batch Wise"
        '
        'mnurptstockallwithoutbatchwise
        '
        Me.mnurptstockallwithoutbatchwise.Name = "mnurptstockallwithoutbatchwise"
        Me.mnurptstockallwithoutbatchwise.Size = New System.Drawing.Size(155, 22)
        Me.mnurptstockallwithoutbatchwise.Text = "&With Out Batch"
        '
        'mnurptstockrack
        '
        Me.mnurptstockrack.Name = "mnurptstockrack"
        Me.mnurptstockrack.Size = New System.Drawing.Size(235, 22)
        Me.mnurptstockrack.Text = "Rack Wise Stock"
        '
        'mnurptstockdetailB
        '
        Me.mnurptstockdetailB.Name = "mnurptstockdetailB"
        Me.mnurptstockdetailB.Size = New System.Drawing.Size(235, 22)
        Me.mnurptstockdetailB.Text = "Stock Report Detail"
        '
        'StockReportDetailBatchwiseToolStripMenuItem
        '
        Me.StockReportDetailBatchwiseToolStripMenuItem.Name = "StockReportDetailBatchwiseToolStripMenuItem"
        Me.StockReportDetailBatchwiseToolStripMenuItem.Size = New System.Drawing.Size(235, 22)
        Me.StockReportDetailBatchwiseToolStripMenuItem.Text = "Stock Report Detail(Batchwise)"
        '
        'mnurptprice
        '
        Me.mnurptprice.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menurptprice, Me.menurptpricelatest})
        Me.mnurptprice.Name = "mnurptprice"
        Me.mnurptprice.Size = New System.Drawing.Size(202, 22)
        Me.mnurptprice.Text = "Price List"
        '
        'menurptprice
        '
        Me.menurptprice.Name = "menurptprice"
        Me.menurptprice.Size = New System.Drawing.Size(190, 22)
        Me.menurptprice.Text = "Price List (Latest)"
        '
        'menurptpricelatest
        '
        Me.menurptpricelatest.Name = "menurptpricelatest"
        Me.menurptpricelatest.Size = New System.Drawing.Size(190, 22)
        Me.menurptpricelatest.Text = "Price List (Batch Wise)"
        '
        'mnurptdump
        '
        Me.mnurptdump.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptdumplist, Me.mnurptdumpdetail})
        Me.mnurptdump.Name = "mnurptdump"
        Me.mnurptdump.Size = New System.Drawing.Size(202, 22)
        Me.mnurptdump.Text = "Dump List"
        '
        'mnurptdumplist
        '
        Me.mnurptdumplist.Name = "mnurptdumplist"
        Me.mnurptdumplist.Size = New System.Drawing.Size(172, 22)
        Me.mnurptdumplist.Text = "List"
        '
        'mnurptdumpdetail
        '
        Me.mnurptdumpdetail.Name = "mnurptdumpdetail"
        Me.mnurptdumpdetail.Size = New System.Drawing.Size(172, 22)
        Me.mnurptdumpdetail.Text = "Dump Stock Detail"
        '
        'mnurptshort
        '
        Me.mnurptshort.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptshortall, Me.mnurptshortbyminmax})
        Me.mnurptshort.Name = "mnurptshort"
        Me.mnurptshort.Size = New System.Drawing.Size(202, 22)
        Me.mnurptshort.Text = "Short List"
        '
        'mnurptshortall
        '
        Me.mnurptshortall.Name = "mnurptshortall"
        Me.mnurptshortall.Size = New System.Drawing.Size(168, 22)
        Me.mnurptshortall.Text = "All"
        '
        'mnurptshortbyminmax
        '
        Me.mnurptshortbyminmax.Name = "mnurptshortbyminmax"
        Me.mnurptshortbyminmax.Size = New System.Drawing.Size(168, 22)
        Me.mnurptshortbyminmax.Text = "By Minimum Qty."
        '
        'mnurptnear
        '
        Me.mnurptnear.Name = "mnurptnear"
        Me.mnurptnear.Size = New System.Drawing.Size(202, 22)
        Me.mnurptnear.Text = "Near Expiry"
        '
        'mnurptsalebreakexp
        '
        Me.mnurptsalebreakexp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptsalebreakexpiryparty, Me.mnurptsalebreakexpiryrecon, Me.mnurptcreditrptall, Me.mnurptcreditrptbreakexp, Me.mnurptsalebreakexpreconrpl, Me.mnurptsalebreakexpiryprodcomp})
        Me.mnurptsalebreakexp.Name = "mnurptsalebreakexp"
        Me.mnurptsalebreakexp.Size = New System.Drawing.Size(202, 22)
        Me.mnurptsalebreakexp.Text = "Breakage / Expiry"
        '
        'mnurptsalebreakexpiryparty
        '
        Me.mnurptsalebreakexpiryparty.Name = "mnurptsalebreakexpiryparty"
        Me.mnurptsalebreakexpiryparty.Size = New System.Drawing.Size(225, 22)
        Me.mnurptsalebreakexpiryparty.Text = "Party"
        '
        'mnurptsalebreakexpiryrecon
        '
        Me.mnurptsalebreakexpiryrecon.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptsalebreakexpiryreconall, Me.mnurptsalebreakexpiryreconcompany})
        Me.mnurptsalebreakexpiryrecon.Name = "mnurptsalebreakexpiryrecon"
        Me.mnurptsalebreakexpiryrecon.Size = New System.Drawing.Size(225, 22)
        Me.mnurptsalebreakexpiryrecon.Text = "Reconciliation"
        '
        'mnurptsalebreakexpiryreconall
        '
        Me.mnurptsalebreakexpiryreconall.Name = "mnurptsalebreakexpiryreconall"
        Me.mnurptsalebreakexpiryreconall.Size = New System.Drawing.Size(126, 22)
        Me.mnurptsalebreakexpiryreconall.Text = "All"
        '
        'mnurptsalebreakexpiryreconcompany
        '
        Me.mnurptsalebreakexpiryreconcompany.Name = "mnurptsalebreakexpiryreconcompany"
        Me.mnurptsalebreakexpiryreconcompany.Size = New System.Drawing.Size(126, 22)
        Me.mnurptsalebreakexpiryreconcompany.Text = "Company"
        '
        'mnurptcreditrptall
        '
        Me.mnurptcreditrptall.Name = "mnurptcreditrptall"
        Me.mnurptcreditrptall.Size = New System.Drawing.Size(225, 22)
        Me.mnurptcreditrptall.Text = "Credit Report All"
        '
        'mnurptcreditrptbreakexp
        '
        Me.mnurptcreditrptbreakexp.Name = "mnurptcreditrptbreakexp"
        Me.mnurptcreditrptbreakexp.Size = New System.Drawing.Size(225, 22)
        Me.mnurptcreditrptbreakexp.Text = "Credit Report (Break. / Exp.)"
        '
        'mnurptsalebreakexpreconrpl
        '
        Me.mnurptsalebreakexpreconrpl.Name = "mnurptsalebreakexpreconrpl"
        Me.mnurptsalebreakexpreconrpl.Size = New System.Drawing.Size(225, 22)
        Me.mnurptsalebreakexpreconrpl.Text = "Rpl / Breakage Reconcilation"
        '
        'mnurptsalebreakexpiryprodcomp
        '
        Me.mnurptsalebreakexpiryprodcomp.Name = "mnurptsalebreakexpiryprodcomp"
        Me.mnurptsalebreakexpiryprodcomp.Size = New System.Drawing.Size(225, 22)
        Me.mnurptsalebreakexpiryprodcomp.Text = "Product / Company wise"
        '
        'mnuana
        '
        Me.mnuana.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuanalysisrate, Me.mnuanalysisprofit, Me.mnuanalysisout, Me.mnuanalysispartyprodinv, Me.mnuanalysisgroupbysalepur, Me.mnuanalysispartyledger, Me.mnuanalysis})
        Me.mnuana.Name = "mnuana"
        Me.mnuana.Size = New System.Drawing.Size(62, 20)
        Me.mnuana.Text = "&Analysis"
        '
        'mnuanalysisrate
        '
        Me.mnuanalysisrate.Name = "mnuanalysisrate"
        Me.mnuanalysisrate.Size = New System.Drawing.Size(218, 22)
        Me.mnuanalysisrate.Text = "Rate List"
        '
        'mnuanalysisprofit
        '
        Me.mnuanalysisprofit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuanalysisprofitdatewise, Me.mnuanalysisprofitbillwise, Me.mnuanalysisprofitcustomerdatewise, Me.mnuanalysisprofitcustomerbillwise, Me.mnuanalysisprofitcustomerwise, Me.mnuanalysisprofitproductdatewise, Me.mnuanalysisprofitproductwise, Me.mnuanalysisprofitcompanywise, Me.mnuanalysisprofitgroupwise, Me.mnuanalysisprofitbillwisedetail, Me.mnuanalysisprofitlossproduct, Me.mnucollectionwiseprofitreport})
        Me.mnuanalysisprofit.Name = "mnuanalysisprofit"
        Me.mnuanalysisprofit.Size = New System.Drawing.Size(218, 22)
        Me.mnuanalysisprofit.Text = "Profit"
        '
        'mnuanalysisprofitdatewise
        '
        Me.mnuanalysisprofitdatewise.Name = "mnuanalysisprofitdatewise"
        Me.mnuanalysisprofitdatewise.Size = New System.Drawing.Size(206, 22)
        Me.mnuanalysisprofitdatewise.Text = "Date Wise"
        '
        'mnuanalysisprofitbillwise
        '
        Me.mnuanalysisprofitbillwise.Name = "mnuanalysisprofitbillwise"
        Me.mnuanalysisprofitbillwise.Size = New System.Drawing.Size(206, 22)
        Me.mnuanalysisprofitbillwise.Text = "Bill Wise"
        '
        'mnuanalysisprofitcustomerdatewise
        '
        Me.mnuanalysisprofitcustomerdatewise.Name = "mnuanalysisprofitcustomerdatewise"
        Me.mnuanalysisprofitcustomerdatewise.Size = New System.Drawing.Size(206, 22)
        Me.mnuanalysisprofitcustomerdatewise.Text = "Customer Date Wise"
        '
        'mnuanalysisprofitcustomerbillwise
        '
        Me.mnuanalysisprofitcustomerbillwise.Name = "mnuanalysisprofitcustomerbillwise"
        Me.mnuanalysisprofitcustomerbillwise.Size = New System.Drawing.Size(206, 22)
        Me.mnuanalysisprofitcustomerbillwise.Text = "Customer Bill Wise"
        '
        'mnuanalysisprofitcustomerwise
        '
        Me.mnuanalysisprofitcustomerwise.Name = "mnuanalysisprofitcustomerwise"
        Me.mnuanalysisprofitcustomerwise.Size = New System.Drawing.Size(206, 22)
        Me.mnuanalysisprofitcustomerwise.Text = "Customer Wise"
        '
        'mnuanalysisprofitproductdatewise
        '
        Me.mnuanalysisprofitproductdatewise.Name = "mnuanalysisprofitproductdatewise"
        Me.mnuanalysisprofitproductdatewise.Size = New System.Drawing.Size(206, 22)
        Me.mnuanalysisprofitproductdatewise.Text = "Product Date Wise"
        '
        'mnuanalysisprofitproductwise
        '
        Me.mnuanalysisprofitproductwise.Name = "mnuanalysisprofitproductwise"
        Me.mnuanalysisprofitproductwise.Size = New System.Drawing.Size(206, 22)
        Me.mnuanalysisprofitproductwise.Text = "Product Wise"
        '
        'mnuanalysisprofitcompanywise
        '
        Me.mnuanalysisprofitcompanywise.Name = "mnuanalysisprofitcompanywise"
        Me.mnuanalysisprofitcompanywise.Size = New System.Drawing.Size(206, 22)
        Me.mnuanalysisprofitcompanywise.Text = "Company Wise"
        '
        'mnuanalysisprofitgroupwise
        '
        Me.mnuanalysisprofitgroupwise.Name = "mnuanalysisprofitgroupwise"
        Me.mnuanalysisprofitgroupwise.Size = New System.Drawing.Size(206, 22)
        Me.mnuanalysisprofitgroupwise.Text = "Group Wise"
        '
        'mnuanalysisprofitbillwisedetail
        '
        Me.mnuanalysisprofitbillwisedetail.Name = "mnuanalysisprofitbillwisedetail"
        Me.mnuanalysisprofitbillwisedetail.Size = New System.Drawing.Size(206, 22)
        Me.mnuanalysisprofitbillwisedetail.Text = "Billwise Detail"
        '
        'mnuanalysisprofitlossproduct
        '
        Me.mnuanalysisprofitlossproduct.Name = "mnuanalysisprofitlossproduct"
        Me.mnuanalysisprofitlossproduct.Size = New System.Drawing.Size(206, 22)
        Me.mnuanalysisprofitlossproduct.Text = "Product wise Loss Report"
        '
        'mnucollectionwiseprofitreport
        '
        Me.mnucollectionwiseprofitreport.Name = "mnucollectionwiseprofitreport"
        Me.mnucollectionwiseprofitreport.Size = New System.Drawing.Size(206, 22)
        Me.mnucollectionwiseprofitreport.Text = "Collection Wise"
        '
        'mnuanalysisout
        '
        Me.mnuanalysisout.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuanalysisoutparty, Me.mnuanalysisouthead, Me.mnuanalysisoutarea, Me.mnuanalysisoutall, Me.mnuanalysisoutsummary, Me.mnuanalysisoutallheadqtr, Me.mnuanalysisoutallparty, Me.mnuanalysisoutdate})
        Me.mnuanalysisout.Name = "mnuanalysisout"
        Me.mnuanalysisout.Size = New System.Drawing.Size(218, 22)
        Me.mnuanalysisout.Text = "Outstanding Age Wise"
        '
        'mnuanalysisoutparty
        '
        Me.mnuanalysisoutparty.Name = "mnuanalysisoutparty"
        Me.mnuanalysisoutparty.Size = New System.Drawing.Size(145, 22)
        Me.mnuanalysisoutparty.Text = "Party"
        '
        'mnuanalysisouthead
        '
        Me.mnuanalysisouthead.Name = "mnuanalysisouthead"
        Me.mnuanalysisouthead.Size = New System.Drawing.Size(145, 22)
        Me.mnuanalysisouthead.Text = "Head Quarter"
        '
        'mnuanalysisoutarea
        '
        Me.mnuanalysisoutarea.Name = "mnuanalysisoutarea"
        Me.mnuanalysisoutarea.Size = New System.Drawing.Size(145, 22)
        Me.mnuanalysisoutarea.Text = "Area"
        '
        'mnuanalysisoutall
        '
        Me.mnuanalysisoutall.Name = "mnuanalysisoutall"
        Me.mnuanalysisoutall.Size = New System.Drawing.Size(145, 22)
        Me.mnuanalysisoutall.Text = "All"
        '
        'mnuanalysisoutsummary
        '
        Me.mnuanalysisoutsummary.Name = "mnuanalysisoutsummary"
        Me.mnuanalysisoutsummary.Size = New System.Drawing.Size(145, 22)
        Me.mnuanalysisoutsummary.Text = "Summary"
        '
        'mnuanalysisoutallheadqtr
        '
        Me.mnuanalysisoutallheadqtr.Name = "mnuanalysisoutallheadqtr"
        Me.mnuanalysisoutallheadqtr.Size = New System.Drawing.Size(145, 22)
        Me.mnuanalysisoutallheadqtr.Text = "All Head Qtr."
        '
        'mnuanalysisoutallparty
        '
        Me.mnuanalysisoutallparty.Name = "mnuanalysisoutallparty"
        Me.mnuanalysisoutallparty.Size = New System.Drawing.Size(145, 22)
        Me.mnuanalysisoutallparty.Text = "All Party"
        '
        'mnuanalysisoutdate
        '
        Me.mnuanalysisoutdate.Name = "mnuanalysisoutdate"
        Me.mnuanalysisoutdate.Size = New System.Drawing.Size(145, 22)
        Me.mnuanalysisoutdate.Text = "As on Date"
        '
        'mnuanalysispartyprodinv
        '
        Me.mnuanalysispartyprodinv.Name = "mnuanalysispartyprodinv"
        Me.mnuanalysispartyprodinv.Size = New System.Drawing.Size(218, 22)
        Me.mnuanalysispartyprodinv.Text = "Party / Product By Invoice"
        '
        'mnuanalysisgroupbysalepur
        '
        Me.mnuanalysisgroupbysalepur.Name = "mnuanalysisgroupbysalepur"
        Me.mnuanalysisgroupbysalepur.Size = New System.Drawing.Size(218, 22)
        Me.mnuanalysisgroupbysalepur.Text = "Group Wise Sale / Purchase"
        '
        'mnuanalysispartyledger
        '
        Me.mnuanalysispartyledger.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuanalysispartyledgerparty, Me.mnuanalysispartyledgerhead, Me.mnuledgerareawise})
        Me.mnuanalysispartyledger.Name = "mnuanalysispartyledger"
        Me.mnuanalysispartyledger.Size = New System.Drawing.Size(218, 22)
        Me.mnuanalysispartyledger.Text = "Party Ledger"
        '
        'mnuanalysispartyledgerparty
        '
        Me.mnuanalysispartyledgerparty.Name = "mnuanalysispartyledgerparty"
        Me.mnuanalysispartyledgerparty.Size = New System.Drawing.Size(145, 22)
        Me.mnuanalysispartyledgerparty.Text = "Party"
        '
        'mnuanalysispartyledgerhead
        '
        Me.mnuanalysispartyledgerhead.Name = "mnuanalysispartyledgerhead"
        Me.mnuanalysispartyledgerhead.Size = New System.Drawing.Size(145, 22)
        Me.mnuanalysispartyledgerhead.Text = "Head Quarter"
        '
        'mnuledgerareawise
        '
        Me.mnuledgerareawise.Name = "mnuledgerareawise"
        Me.mnuledgerareawise.Size = New System.Drawing.Size(145, 22)
        Me.mnuledgerareawise.Text = "Area Wise"
        '
        'mnuanalysis
        '
        Me.mnuanalysis.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuanalysisparty, Me.mnuanalysissingleparty, Me.mnuanalysishead, Me.mnuanalysisheadall, Me.mnuanalysiscollstatedetail, Me.mnuanalysiscollectioncomp, Me.mnuanalysiscollectionpaymentdetail, Me.mnucompanywiseoutstanding, Me.mnupartylistcollection})
        Me.mnuanalysis.Name = "mnuanalysis"
        Me.mnuanalysis.Size = New System.Drawing.Size(218, 22)
        Me.mnuanalysis.Text = "Collection Report"
        '
        'mnuanalysisparty
        '
        Me.mnuanalysisparty.Name = "mnuanalysisparty"
        Me.mnuanalysisparty.Size = New System.Drawing.Size(227, 22)
        Me.mnuanalysisparty.Text = "All"
        '
        'mnuanalysissingleparty
        '
        Me.mnuanalysissingleparty.Name = "mnuanalysissingleparty"
        Me.mnuanalysissingleparty.Size = New System.Drawing.Size(227, 22)
        Me.mnuanalysissingleparty.Text = "Party Wise"
        '
        'mnuanalysishead
        '
        Me.mnuanalysishead.Name = "mnuanalysishead"
        Me.mnuanalysishead.Size = New System.Drawing.Size(227, 22)
        Me.mnuanalysishead.Text = "Head Quarter"
        '
        'mnuanalysisheadall
        '
        Me.mnuanalysisheadall.Name = "mnuanalysisheadall"
        Me.mnuanalysisheadall.Size = New System.Drawing.Size(227, 22)
        Me.mnuanalysisheadall.Text = "All Head Quarter"
        '
        'mnuanalysiscollstatedetail
        '
        Me.mnuanalysiscollstatedetail.Name = "mnuanalysiscollstatedetail"
        Me.mnuanalysiscollstatedetail.Size = New System.Drawing.Size(227, 22)
        Me.mnuanalysiscollstatedetail.Text = "State / Party wise"
        '
        'mnuanalysiscollectioncomp
        '
        Me.mnuanalysiscollectioncomp.Name = "mnuanalysiscollectioncomp"
        Me.mnuanalysiscollectioncomp.Size = New System.Drawing.Size(227, 22)
        Me.mnuanalysiscollectioncomp.Text = "Company wise"
        '
        'mnuanalysiscollectionpaymentdetail
        '
        Me.mnuanalysiscollectionpaymentdetail.Name = "mnuanalysiscollectionpaymentdetail"
        Me.mnuanalysiscollectionpaymentdetail.Size = New System.Drawing.Size(227, 22)
        Me.mnuanalysiscollectionpaymentdetail.Text = "Party Payment Detail"
        '
        'mnucompanywiseoutstanding
        '
        Me.mnucompanywiseoutstanding.Name = "mnucompanywiseoutstanding"
        Me.mnucompanywiseoutstanding.Size = New System.Drawing.Size(227, 22)
        Me.mnucompanywiseoutstanding.Text = "Company Wise Outstanding"
        '
        'mnupartylistcollection
        '
        Me.mnupartylistcollection.Name = "mnupartylistcollection"
        Me.mnupartylistcollection.Size = New System.Drawing.Size(227, 22)
        Me.mnupartylistcollection.Text = "Party List On Collection Basis"
        '
        'mnulist
        '
        Me.mnulist.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnulistprod, Me.mnulistaccmaster, Me.mnulistaccgroup, Me.mnulistrack, Me.mnulistlog})
        Me.mnulist.Name = "mnulist"
        Me.mnulist.Size = New System.Drawing.Size(54, 20)
        Me.mnulist.Text = "&Listing"
        '
        'mnulistprod
        '
        Me.mnulistprod.Name = "mnulistprod"
        Me.mnulistprod.Size = New System.Drawing.Size(191, 22)
        Me.mnulistprod.Text = "Product"
        '
        'mnulistaccmaster
        '
        Me.mnulistaccmaster.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnulistingaccgroup, Me.mnulistaccall, Me.mnulistaccallCustomgroup, Me.mnurptlisthierarchy, Me.mnurptlistofopeningaccount})
        Me.mnulistaccmaster.Name = "mnulistaccmaster"
        Me.mnulistaccmaster.Size = New System.Drawing.Size(191, 22)
        Me.mnulistaccmaster.Text = "Account Master"
        '
        'mnulistingaccgroup
        '
        Me.mnulistingaccgroup.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnulistaccgroupdetail, Me.mnuaccgrouplabel})
        Me.mnulistingaccgroup.Name = "mnulistingaccgroup"
        Me.mnulistingaccgroup.Size = New System.Drawing.Size(205, 22)
        Me.mnulistingaccgroup.Text = "Group"
        '
        'mnulistaccgroupdetail
        '
        Me.mnulistaccgroupdetail.Name = "mnulistaccgroupdetail"
        Me.mnulistaccgroupdetail.Size = New System.Drawing.Size(109, 22)
        Me.mnulistaccgroupdetail.Text = "Details"
        '
        'mnuaccgrouplabel
        '
        Me.mnuaccgrouplabel.Name = "mnuaccgrouplabel"
        Me.mnuaccgrouplabel.Size = New System.Drawing.Size(109, 22)
        Me.mnuaccgrouplabel.Text = "Label"
        '
        'mnulistaccall
        '
        Me.mnulistaccall.Name = "mnulistaccall"
        Me.mnulistaccall.Size = New System.Drawing.Size(205, 22)
        Me.mnulistaccall.Text = "All"
        '
        'mnulistaccallCustomgroup
        '
        Me.mnulistaccallCustomgroup.Name = "mnulistaccallCustomgroup"
        Me.mnulistaccallCustomgroup.Size = New System.Drawing.Size(205, 22)
        Me.mnulistaccallCustomgroup.Text = "A/C Info (Customise)"
        '
        'mnurptlisthierarchy
        '
        Me.mnurptlisthierarchy.Name = "mnurptlisthierarchy"
        Me.mnurptlisthierarchy.Size = New System.Drawing.Size(205, 22)
        Me.mnurptlisthierarchy.Text = "Hierarchy"
        '
        'mnurptlistofopeningaccount
        '
        Me.mnurptlistofopeningaccount.Name = "mnurptlistofopeningaccount"
        Me.mnurptlistofopeningaccount.Size = New System.Drawing.Size(205, 22)
        Me.mnurptlistofopeningaccount.Text = "List Of Opening Account"
        '
        'mnulistaccgroup
        '
        Me.mnulistaccgroup.Name = "mnulistaccgroup"
        Me.mnulistaccgroup.Size = New System.Drawing.Size(191, 22)
        Me.mnulistaccgroup.Text = "Account Group"
        '
        'mnulistrack
        '
        Me.mnulistrack.Name = "mnulistrack"
        Me.mnulistrack.Size = New System.Drawing.Size(191, 22)
        Me.mnulistrack.Text = "Rack List with Product"
        '
        'mnulistlog
        '
        Me.mnulistlog.Name = "mnulistlog"
        Me.mnulistlog.Size = New System.Drawing.Size(191, 22)
        Me.mnulistlog.Text = "User Log Report"
        '
        'mnucritical
        '
        Me.mnucritical.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnucomana, Me.mnucomanamonthly})
        Me.mnucritical.Name = "mnucritical"
        Me.mnucritical.Size = New System.Drawing.Size(99, 20)
        Me.mnucritical.Text = "&Critical Reports"
        '
        'mnucomana
        '
        Me.mnucomana.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnucompanapartycomp, Me.mnucriticalcomppartyprod, Me.mnucrisalesstockall, Me.mnucrisalesstockcompany, Me.mnumonthlyparty, Me.mnumonthlyallcompany, Me.mnuanalysisprofitcompanywisemonthly, Me.mnuanalysisprofitcompanywisemonthlypartysumm, Me.mnuanalysisprofitcompanywisemonthlypartysummPaCoSumm, Me.mnuanalysisprofitcompanywisemonthlypartysummPaCoSummstock})
        Me.mnucomana.Name = "mnucomana"
        Me.mnucomana.Size = New System.Drawing.Size(188, 22)
        Me.mnucomana.Text = "Comparative Analysis"
        '
        'mnucompanapartycomp
        '
        Me.mnucompanapartycomp.Name = "mnucompanapartycomp"
        Me.mnucompanapartycomp.Size = New System.Drawing.Size(255, 22)
        Me.mnucompanapartycomp.Text = "Party / Company"
        '
        'mnucriticalcomppartyprod
        '
        Me.mnucriticalcomppartyprod.Name = "mnucriticalcomppartyprod"
        Me.mnucriticalcomppartyprod.Size = New System.Drawing.Size(255, 22)
        Me.mnucriticalcomppartyprod.Text = "Company / Party / Product"
        '
        'mnucrisalesstockall
        '
        Me.mnucrisalesstockall.Name = "mnucrisalesstockall"
        Me.mnucrisalesstockall.Size = New System.Drawing.Size(255, 22)
        Me.mnucrisalesstockall.Text = "All SOPC"
        '
        'mnucrisalesstockcompany
        '
        Me.mnucrisalesstockcompany.Name = "mnucrisalesstockcompany"
        Me.mnucrisalesstockcompany.Size = New System.Drawing.Size(255, 22)
        Me.mnucrisalesstockcompany.Text = "Company Wise SOPC"
        '
        'mnumonthlyparty
        '
        Me.mnumonthlyparty.Name = "mnumonthlyparty"
        Me.mnumonthlyparty.Size = New System.Drawing.Size(255, 22)
        Me.mnumonthlyparty.Text = "Monthly Party"
        '
        'mnumonthlyallcompany
        '
        Me.mnumonthlyallcompany.Name = "mnumonthlyallcompany"
        Me.mnumonthlyallcompany.Size = New System.Drawing.Size(255, 22)
        Me.mnumonthlyallcompany.Text = "Monthly Company"
        '
        'mnuanalysisprofitcompanywisemonthly
        '
        Me.mnuanalysisprofitcompanywisemonthly.Name = "mnuanalysisprofitcompanywisemonthly"
        Me.mnuanalysisprofitcompanywisemonthly.Size = New System.Drawing.Size(255, 22)
        Me.mnuanalysisprofitcompanywisemonthly.Text = "Company Wise (Monthly)"
        '
        'mnuanalysisprofitcompanywisemonthlypartysumm
        '
        Me.mnuanalysisprofitcompanywisemonthlypartysumm.Name = "mnuanalysisprofitcompanywisemonthlypartysumm"
        Me.mnuanalysisprofitcompanywisemonthlypartysumm.Size = New System.Drawing.Size(255, 22)
        Me.mnuanalysisprofitcompanywisemonthlypartysumm.Text = "Party Summary"
        '
        'mnuanalysisprofitcompanywisemonthlypartysummPaCoSumm
        '
        Me.mnuanalysisprofitcompanywisemonthlypartysummPaCoSumm.Name = "mnuanalysisprofitcompanywisemonthlypartysummPaCoSumm"
        Me.mnuanalysisprofitcompanywisemonthlypartysummPaCoSumm.Size = New System.Drawing.Size(255, 22)
        Me.mnuanalysisprofitcompanywisemonthlypartysummPaCoSumm.Text = "Party Company Summary"
        '
        'mnuanalysisprofitcompanywisemonthlypartysummPaCoSummstock
        '
        Me.mnuanalysisprofitcompanywisemonthlypartysummPaCoSummstock.Name = "mnuanalysisprofitcompanywisemonthlypartysummPaCoSummstock"
        Me.mnuanalysisprofitcompanywisemonthlypartysummPaCoSummstock.Size = New System.Drawing.Size(255, 22)
        Me.mnuanalysisprofitcompanywisemonthlypartysummPaCoSummstock.Text = "Stock Report (Transacted Product)"
        '
        'mnucomanamonthly
        '
        Me.mnucomanamonthly.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnucomanamonthlytransaction})
        Me.mnucomanamonthly.Name = "mnucomanamonthly"
        Me.mnucomanamonthly.Size = New System.Drawing.Size(188, 22)
        Me.mnucomanamonthly.Text = "Monthly Analysis"
        '
        'mnucomanamonthlytransaction
        '
        Me.mnucomanamonthlytransaction.Name = "mnucomanamonthlytransaction"
        Me.mnucomanamonthlytransaction.Size = New System.Drawing.Size(208, 22)
        Me.mnucomanamonthlytransaction.Text = "Monthly Sale/Purchase...."
        '
        'mnuaccount
        '
        Me.mnuaccount.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuaccountbooks, Me.mnuaccountaccountLedger, Me.mnuaccountledger})
        Me.mnuaccount.Name = "mnuaccount"
        Me.mnuaccount.Size = New System.Drawing.Size(70, 20)
        Me.mnuaccount.Text = "Account&S"
        '
        'mnuaccountbooks
        '
        Me.mnuaccountbooks.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuaccountbookscash, Me.mnuaccountbookssales, Me.mnuaccountbookspurchaseR, Me.mnuaccountbookssalesdatewise, Me.mnuaccountbookssalesaccount, Me.mnuaccountbookssalecreditregister, Me.mnuaccountbookspurchase1, Me.mnuaccountbookssaleparty, Me.mnuaccountbookspurchaseparty, Me.mnuaccountbookscredit, Me.mnuaccountbooksdebit, Me.mnuaccountbooksexpense, Me.mnuaccountbooksjournalregister, Me.mnuaccountbooksroad, Me.mnuaccountbooksbankreconciliation, Me.mnuaccountbooksdispatch, Me.mnuaccountbooksvat})
        Me.mnuaccountbooks.Name = "mnuaccountbooks"
        Me.mnuaccountbooks.Size = New System.Drawing.Size(158, 22)
        Me.mnuaccountbooks.Text = "&Account Books"
        '
        'mnuaccountbookscash
        '
        Me.mnuaccountbookscash.Name = "mnuaccountbookscash"
        Me.mnuaccountbookscash.Size = New System.Drawing.Size(221, 22)
        Me.mnuaccountbookscash.Text = "&Cash Book"
        '
        'mnuaccountbookssales
        '
        Me.mnuaccountbookssales.Name = "mnuaccountbookssales"
        Me.mnuaccountbookssales.Size = New System.Drawing.Size(221, 22)
        Me.mnuaccountbookssales.Text = "Sale R"
        '
        'mnuaccountbookspurchaseR
        '
        Me.mnuaccountbookspurchaseR.Name = "mnuaccountbookspurchaseR"
        Me.mnuaccountbookspurchaseR.Size = New System.Drawing.Size(221, 22)
        Me.mnuaccountbookspurchaseR.Text = "Purchase R"
        '
        'mnuaccountbookssalesdatewise
        '
        Me.mnuaccountbookssalesdatewise.Name = "mnuaccountbookssalesdatewise"
        Me.mnuaccountbookssalesdatewise.Size = New System.Drawing.Size(221, 22)
        Me.mnuaccountbookssalesdatewise.Text = "Sale Register (Date Wise)"
        '
        'mnuaccountbookssalesaccount
        '
        Me.mnuaccountbookssalesaccount.Name = "mnuaccountbookssalesaccount"
        Me.mnuaccountbookssalesaccount.Size = New System.Drawing.Size(221, 22)
        Me.mnuaccountbookssalesaccount.Text = "Sale Register Account"
        '
        'mnuaccountbookssalecreditregister
        '
        Me.mnuaccountbookssalecreditregister.Name = "mnuaccountbookssalecreditregister"
        Me.mnuaccountbookssalecreditregister.Size = New System.Drawing.Size(221, 22)
        Me.mnuaccountbookssalecreditregister.Text = "Sale / Credit &Register"
        '
        'mnuaccountbookspurchase1
        '
        Me.mnuaccountbookspurchase1.Name = "mnuaccountbookspurchase1"
        Me.mnuaccountbookspurchase1.Size = New System.Drawing.Size(221, 22)
        Me.mnuaccountbookspurchase1.Text = "&Purchase Register"
        '
        'mnuaccountbookssaleparty
        '
        Me.mnuaccountbookssaleparty.Name = "mnuaccountbookssaleparty"
        Me.mnuaccountbookssaleparty.Size = New System.Drawing.Size(221, 22)
        Me.mnuaccountbookssaleparty.Text = "Sale Re&Gister (Party)"
        '
        'mnuaccountbookspurchaseparty
        '
        Me.mnuaccountbookspurchaseparty.Name = "mnuaccountbookspurchaseparty"
        Me.mnuaccountbookspurchaseparty.Size = New System.Drawing.Size(221, 22)
        Me.mnuaccountbookspurchaseparty.Text = "Purchase Register (Supplier)"
        '
        'mnuaccountbookscredit
        '
        Me.mnuaccountbookscredit.Name = "mnuaccountbookscredit"
        Me.mnuaccountbookscredit.Size = New System.Drawing.Size(221, 22)
        Me.mnuaccountbookscredit.Text = "Credit Note Register"
        '
        'mnuaccountbooksdebit
        '
        Me.mnuaccountbooksdebit.Name = "mnuaccountbooksdebit"
        Me.mnuaccountbooksdebit.Size = New System.Drawing.Size(221, 22)
        Me.mnuaccountbooksdebit.Text = "Debit Note Register"
        '
        'mnuaccountbooksexpense
        '
        Me.mnuaccountbooksexpense.Name = "mnuaccountbooksexpense"
        Me.mnuaccountbooksexpense.Size = New System.Drawing.Size(221, 22)
        Me.mnuaccountbooksexpense.Text = "&Expense Register"
        '
        'mnuaccountbooksjournalregister
        '
        Me.mnuaccountbooksjournalregister.Name = "mnuaccountbooksjournalregister"
        Me.mnuaccountbooksjournalregister.Size = New System.Drawing.Size(221, 22)
        Me.mnuaccountbooksjournalregister.Text = "&Journal Register"
        '
        'mnuaccountbooksroad
        '
        Me.mnuaccountbooksroad.Name = "mnuaccountbooksroad"
        Me.mnuaccountbooksroad.Size = New System.Drawing.Size(221, 22)
        Me.mnuaccountbooksroad.Text = "&Registers"
        '
        'mnuaccountbooksbankreconciliation
        '
        Me.mnuaccountbooksbankreconciliation.Name = "mnuaccountbooksbankreconciliation"
        Me.mnuaccountbooksbankreconciliation.Size = New System.Drawing.Size(221, 22)
        Me.mnuaccountbooksbankreconciliation.Text = "&Bank Reconciliation"
        '
        'mnuaccountbooksdispatch
        '
        Me.mnuaccountbooksdispatch.Name = "mnuaccountbooksdispatch"
        Me.mnuaccountbooksdispatch.Size = New System.Drawing.Size(221, 22)
        Me.mnuaccountbooksdispatch.Text = "Dispatch Register"
        '
        'mnuaccountbooksvat
        '
        Me.mnuaccountbooksvat.Name = "mnuaccountbooksvat"
        Me.mnuaccountbooksvat.Size = New System.Drawing.Size(221, 22)
        Me.mnuaccountbooksvat.Text = "Vat Reports"
        '
        'mnuaccountaccountLedger
        '
        Me.mnuaccountaccountLedger.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuaccountaccountageoutstanding, Me.mnuaccountaccountindividual, Me.mnuaccountaccountgroup, Me.mnuaccountaccountsummary, Me.mnuaccountaccountledgerdetatil, Me.mnuaccountaccountmonthly})
        Me.mnuaccountaccountLedger.Name = "mnuaccountaccountLedger"
        Me.mnuaccountaccountLedger.Size = New System.Drawing.Size(158, 22)
        Me.mnuaccountaccountLedger.Text = "Account &Ledger"
        '
        'mnuaccountaccountageoutstanding
        '
        Me.mnuaccountaccountageoutstanding.Name = "mnuaccountaccountageoutstanding"
        Me.mnuaccountaccountageoutstanding.Size = New System.Drawing.Size(179, 22)
        Me.mnuaccountaccountageoutstanding.Text = "Age Outstanding"
        '
        'mnuaccountaccountindividual
        '
        Me.mnuaccountaccountindividual.Name = "mnuaccountaccountindividual"
        Me.mnuaccountaccountindividual.Size = New System.Drawing.Size(179, 22)
        Me.mnuaccountaccountindividual.Text = "&Individual Ledger"
        '
        'mnuaccountaccountgroup
        '
        Me.mnuaccountaccountgroup.Name = "mnuaccountaccountgroup"
        Me.mnuaccountaccountgroup.Size = New System.Drawing.Size(179, 22)
        Me.mnuaccountaccountgroup.Text = "&Group Ledger "
        '
        'mnuaccountaccountsummary
        '
        Me.mnuaccountaccountsummary.Name = "mnuaccountaccountsummary"
        Me.mnuaccountaccountsummary.Size = New System.Drawing.Size(179, 22)
        Me.mnuaccountaccountsummary.Text = "Group &Summary"
        '
        'mnuaccountaccountledgerdetatil
        '
        Me.mnuaccountaccountledgerdetatil.Name = "mnuaccountaccountledgerdetatil"
        Me.mnuaccountaccountledgerdetatil.Size = New System.Drawing.Size(179, 22)
        Me.mnuaccountaccountledgerdetatil.Text = "Group Ledger &Detail"
        '
        'mnuaccountaccountmonthly
        '
        Me.mnuaccountaccountmonthly.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuaccountaccountmonthlyLedger, Me.mnuaccountaccountmonthlygroupled})
        Me.mnuaccountaccountmonthly.Name = "mnuaccountaccountmonthly"
        Me.mnuaccountaccountmonthly.Size = New System.Drawing.Size(179, 22)
        Me.mnuaccountaccountmonthly.Text = "Monthly Ledgers"
        '
        'mnuaccountaccountmonthlyLedger
        '
        Me.mnuaccountaccountmonthlyLedger.Name = "mnuaccountaccountmonthlyLedger"
        Me.mnuaccountaccountmonthlyLedger.Size = New System.Drawing.Size(129, 22)
        Me.mnuaccountaccountmonthlyLedger.Text = "Individual "
        '
        'mnuaccountaccountmonthlygroupled
        '
        Me.mnuaccountaccountmonthlygroupled.Name = "mnuaccountaccountmonthlygroupled"
        Me.mnuaccountaccountmonthlygroupled.Size = New System.Drawing.Size(129, 22)
        Me.mnuaccountaccountmonthlygroupled.Text = "Group"
        '
        'mnuaccountledger
        '
        Me.mnuaccountledger.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuaccountledgertrial, Me.mnuaccountledgerprofit, Me.mnuaccountledgerbalance})
        Me.mnuaccountledger.Name = "mnuaccountledger"
        Me.mnuaccountledger.Size = New System.Drawing.Size(158, 22)
        Me.mnuaccountledger.Text = "&Final Account"
        '
        'mnuaccountledgertrial
        '
        Me.mnuaccountledgertrial.Name = "mnuaccountledgertrial"
        Me.mnuaccountledgertrial.Size = New System.Drawing.Size(147, 22)
        Me.mnuaccountledgertrial.Text = "&Trial Balance"
        '
        'mnuaccountledgerprofit
        '
        Me.mnuaccountledgerprofit.Name = "mnuaccountledgerprofit"
        Me.mnuaccountledgerprofit.Size = New System.Drawing.Size(147, 22)
        Me.mnuaccountledgerprofit.Text = "&Profit && Loss"
        '
        'mnuaccountledgerbalance
        '
        Me.mnuaccountledgerbalance.Name = "mnuaccountledgerbalance"
        Me.mnuaccountledgerbalance.Size = New System.Drawing.Size(147, 22)
        Me.mnuaccountledgerbalance.Text = "&Balance Sheet"
        '
        'mnuwindow
        '
        Me.mnuwindow.Name = "mnuwindow"
        Me.mnuwindow.Size = New System.Drawing.Size(63, 20)
        Me.mnuwindow.Text = "&Window"
        '
        'PopupMenuForm11
        '
        Me.PopupMenuForm11.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PopupMenuOpenNew, Me.PopupMenuUnfreeze, Me.PopupMenuChangeDate, Me.PopupMenuCurrentReportPeriod})
        Me.PopupMenuForm11.Name = "PopupMenuForm11"
        Me.PopupMenuForm11.Size = New System.Drawing.Size(88, 20)
        Me.PopupMenuForm11.Text = "Popup Menu"
        Me.PopupMenuForm11.Visible = False
        '
        'PopupMenuOpenNew
        '
        Me.PopupMenuOpenNew.Name = "PopupMenuOpenNew"
        Me.PopupMenuOpenNew.Size = New System.Drawing.Size(233, 22)
        Me.PopupMenuOpenNew.Text = "Open Reports In New Window"
        '
        'PopupMenuUnfreeze
        '
        Me.PopupMenuUnfreeze.Name = "PopupMenuUnfreeze"
        Me.PopupMenuUnfreeze.Size = New System.Drawing.Size(233, 22)
        Me.PopupMenuUnfreeze.Text = "UnFreeze Grid"
        '
        'PopupMenuChangeDate
        '
        Me.PopupMenuChangeDate.Name = "PopupMenuChangeDate"
        Me.PopupMenuChangeDate.Size = New System.Drawing.Size(233, 22)
        Me.PopupMenuChangeDate.Text = "Change Date"
        '
        'PopupMenuCurrentReportPeriod
        '
        Me.PopupMenuCurrentReportPeriod.Name = "PopupMenuCurrentReportPeriod"
        Me.PopupMenuCurrentReportPeriod.Size = New System.Drawing.Size(233, 22)
        Me.PopupMenuCurrentReportPeriod.Text = "Use Current Report Period"
        '
        'mnuRefreshTaxAcTable
        '
        Me.mnuRefreshTaxAcTable.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuRefreshTaxAcTable.Name = "mnuRefreshTaxAcTable"
        Me.mnuRefreshTaxAcTable.Size = New System.Drawing.Size(178, 20)
        Me.mnuRefreshTaxAcTable.Text = "Refresh Tax Account Database"
        Me.mnuRefreshTaxAcTable.ToolTipText = "Refresh Tax Account Database."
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
        Me.SettingBox.Location = New System.Drawing.Point(0, 576)
        Me.SettingBox.Name = "SettingBox"
        Me.SettingBox.Padding = New System.Windows.Forms.Padding(9, 3, 3, 3)
        Me.SettingBox.Size = New System.Drawing.Size(1029, 44)
        Me.SettingBox.TabIndex = 40
        Me.SettingBox.TabStop = False
        Me.SettingBox.Text = "Saved Setting"
        Me.SettingBox.Visible = False
        '
        'Form11
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.Command1
        Me.ClientSize = New System.Drawing.Size(1029, 620)
        Me.Controls.Add(Me.SettingBox)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.Combo3)
        Me.Controls.Add(Me.UseDate2)
        Me.Controls.Add(Me.UseDate1)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.List2)
        Me.Controls.Add(Me.List1)
        Me.Controls.Add(Me.Combo2)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.MSHFlexGrid1)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.Combo1)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me._Label8_3)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MainMenu1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(11, 30)
        Me.Name = "Form11"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "Report  Analysis"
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
