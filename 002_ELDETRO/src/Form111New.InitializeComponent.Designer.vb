Partial Class Form111New

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SettingMakeDefault = New System.Windows.Forms.ToolStripMenuItem()
        Me.DelSetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSaveMakeDefaultSetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComboSavedBox = New System.Windows.Forms.ToolStripComboBox()
        Me.MenuOverwriteSetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysissamplehqtr = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysissample = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalprofitanalysisheadqtr = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalprofitanalysisheadsalesexp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalprofitanalysis = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuinventoryDetailallstockdetail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuinventoryDetailallstockdetailproductwise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuinventoryDetailsecondary = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuinventoryhqtrstockhold = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuinventoryareastockhold = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuinventorySecondarySaleReportCompanyWise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuinventoryDetail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumonthlyhead = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumonthlyarea = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumonthlystate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumonthlyallProduct = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumonthly = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumonthlyallparty = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumonthlyallhaed = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumonthlyallarea = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumonthlyallall = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumonthlyall = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuproductledbyinvall = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuproductledbyinvhead = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuproductledbyinvarea = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuproductledbyinv = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterrtargetstate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterrtargetarea = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterrtargethqtr = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterrtargethqtrdetail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterrtargetachive = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterrtargetachivehead = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterrtargetachivearea = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterrtargetachivestate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterrtargetmonth = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterrtarget = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterrstatebillwise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterrstateproduct = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterrstatelr = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterrstatesaletype = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterrstatesaletypecoll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterrstatesaletypeoutstanding = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterrstate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterranalysisPrhqtr = New System.Windows.Forms.ToolStripMenuItem()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.List1 = New System.Windows.Forms.CheckedListBox()
        Me.Combo2 = New System.Windows.Forms.ComboBox()
        Me.Command7 = New System.Windows.Forms.Button()
        Me.OptionButton2 = New System.Windows.Forms.RadioButton()
        Me.OptionButton1 = New System.Windows.Forms.RadioButton()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.Combo1 = New System.Windows.Forms.ComboBox()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.UseDate2 = New System.Windows.Forms.MaskedTextBox()
        Me.UseDate1 = New System.Windows.Forms.MaskedTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.mnumgtlistall = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtlist = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalbillmsr = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalbillasm = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalbill = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalbyentityasm = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalbyentityrsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalbyentitydsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalbyentity = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalmonthlymsr = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalmonthlyasm = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalmonthly = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalyticalmsr = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalyticaloverallasm = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalyticalrsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalyticaloverallall = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuanalyticoverall = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticaloverallbyprodmsr = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticaloverallbyprodasm = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticaloverallbyprodrsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticaloverallbyprod = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalmsrperformancecopymonth = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalmsrperformancecopymonthly = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalmsrcollection = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalmsroutstanding = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalmsroutstandingoverall = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterranalysisTgt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterranalysisTgtmonthly = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterranalysisTgtmonthlyhqtr = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterranalysistargetquar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterranalysisgroupproduct = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterranalysisHqtrperformance = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterranalysisMasterParty = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterranalysis = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysis = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.RSMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ASMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MSRToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HeirarchyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopupMenuForm11 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.PopupMenuOpenNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopupMenuUnfreeze = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopupMenuChangeDate = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopupMenuCurrentReportPeriod = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalmsroutstandingoveralldetail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalmsrperformancecopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcritical = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysispasthead = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysispastarea = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterrhqtrbudget = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysispast = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysiscontributionproduct = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysiscontributionparty = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysiscontributionhead = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysiscontributionTarSaleColl = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysiscontribution = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysisterritoryproduct = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysisterritoryhead = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysisterritoryarea = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysisterritory = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysiscompparty = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysiscomphead = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysiscomparea = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysiscompstate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysiscomp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysisoverallpartyprsec = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysisoverallparty = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysisoverallhead = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysisoverallallhead = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysisoverallarea = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysisoverallallparty = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysisoverallhqtr = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysisoverallhqtrproduct = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysisoverallnet = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysisoverallnetoppcscs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysisoverall = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysissamplehead = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysissamplearea = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysissamplestatewise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysisByBillMgt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysisByProdMgt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysissampleheadallocat = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysissamplestate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.OutletTargetVsAchievementToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.SharingReportToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TargetReportToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MSRAnalysisToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ASMToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ALLToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnucriticaltargetmsr = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnucriticaltargetasm = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalmsranalratio = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalmsranalgift = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalmsranalsalary = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalmsranalmsrTarget = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalmsranalmsrsalecredit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalmsranalmsrcollection = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalmsranalprojection = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalmsranalmsrTargetAch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuasmrsmdsmwise = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.MasterReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaleToutPartyMonthlyMasterHQTRWiseReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaleToutHQTRMonthlyMasterReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaleToutAreaMonthlyMasterReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TargetListingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MSRToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ASMToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MSRASMWISEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RSMToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlMenuArrangement = New System.Windows.Forms.Panel()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.lblCallHelp = New System.Windows.Forms.Label()
        Me.ToolBar = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator48 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripBtnClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator290 = New System.Windows.Forms.ToolStripSeparator()
        Me.SplitBtnSort = New System.Windows.Forms.ToolStripMenuItem()
        Me.AscendingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DescendingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator300 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSplitBtnExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToExcelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToWordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToHTMLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToPDFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator310 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSplitBtnSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.FindToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReplaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator320 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSplitBtnSetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveDefaultColPosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GetDefaultColPosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator330 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSplitBtnGrid = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FreezeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator34 = New System.Windows.Forms.ToolStripSeparator()
        Me.InsertRowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsertColToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveRowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveColToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSplitBtnSTotal = New System.Windows.Forms.ToolStripMenuItem()
        Me.SubTotalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearSubTotalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator36 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSplitBtnFunction = New System.Windows.Forms.ToolStripMenuItem()
        Me.SUMRowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SUMColumnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator37 = New System.Windows.Forms.ToolStripSeparator()
        Me.MaxRowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MaxColumnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator38 = New System.Windows.Forms.ToolStripSeparator()
        Me.MinRowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MinColumnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator39 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripBtnPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator40 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripBtnMail = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator51 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripBtnExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.SettingBox = New System.Windows.Forms.ToolStrip()
        Me.ColReportSavedBox = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator47 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator41 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnOption = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator45 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator42 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripDDButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator44 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator46 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator43 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ProductWiseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MSRToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ASMToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RSMToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DSMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFav1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFavorite = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFrequent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFre1 = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Command3
        '
        Me.Command3.Location = New System.Drawing.Point(12, 30)
        Me.Command3.Size = New System.Drawing.Size(110, 20)
        Me.Command3.Name = "Command3"
        Me.Command3.TabIndex = 0
        Me.Command3.Text = "Command3"
        '
        'Command2
        '
        Me.Command2.Location = New System.Drawing.Point(132, 30)
        Me.Command2.Size = New System.Drawing.Size(110, 20)
        Me.Command2.Name = "Command2"
        Me.Command2.TabIndex = 1
        Me.Command2.Text = "Command2"
        '
        'List1
        '
        Me.List1.Location = New System.Drawing.Point(252, 30)
        Me.List1.Size = New System.Drawing.Size(200, 60)
        Me.List1.Name = "List1"
        Me.List1.TabIndex = 2
        '
        'Combo2
        '
        Me.Combo2.Location = New System.Drawing.Point(462, 30)
        Me.Combo2.Size = New System.Drawing.Size(110, 20)
        Me.Combo2.Name = "Combo2"
        Me.Combo2.TabIndex = 3
        '
        'Command7
        '
        Me.Command7.Location = New System.Drawing.Point(582, 30)
        Me.Command7.Size = New System.Drawing.Size(110, 20)
        Me.Command7.Name = "Command7"
        Me.Command7.TabIndex = 4
        Me.Command7.Text = "Sort"
        '
        'OptionButton2
        '
        Me.OptionButton2.Location = New System.Drawing.Point(12, 58)
        Me.OptionButton2.Size = New System.Drawing.Size(110, 20)
        Me.OptionButton2.Name = "OptionButton2"
        Me.OptionButton2.TabIndex = 5
        Me.OptionButton2.Text = "DES"
        '
        'OptionButton1
        '
        Me.OptionButton1.Location = New System.Drawing.Point(132, 58)
        Me.OptionButton1.Size = New System.Drawing.Size(110, 20)
        Me.OptionButton1.Name = "OptionButton1"
        Me.OptionButton1.TabIndex = 6
        Me.OptionButton1.Text = "ASC"
        '
        'Frame2
        '
        Me.Frame2.Location = New System.Drawing.Point(252, 58)
        Me.Frame2.Size = New System.Drawing.Size(110, 60)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Text = "Frame2"
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.TabIndex = 7
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Location = New System.Drawing.Point(372, 58)
        Me.RichTextBox1.Size = New System.Drawing.Size(200, 60)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.TabIndex = 8
        '
        'Combo1
        '
        Me.Combo1.Location = New System.Drawing.Point(582, 58)
        Me.Combo1.Size = New System.Drawing.Size(110, 20)
        Me.Combo1.Name = "Combo1"
        Me.Combo1.TabIndex = 9
        '
        'Command1
        '
        Me.Command1.Location = New System.Drawing.Point(12, 86)
        Me.Command1.Size = New System.Drawing.Size(110, 20)
        Me.Command1.Name = "Command1"
        Me.Command1.TabIndex = 10
        Me.Command1.Text = "Command1"
        '
        'UseDate2
        '
        Me.UseDate2.Location = New System.Drawing.Point(132, 86)
        Me.UseDate2.Size = New System.Drawing.Size(110, 20)
        Me.UseDate2.Name = "UseDate2"
        Me.UseDate2.TabIndex = 11
        '
        'UseDate1
        '
        Me.UseDate1.Location = New System.Drawing.Point(252, 86)
        Me.UseDate1.Size = New System.Drawing.Size(110, 20)
        Me.UseDate1.Name = "UseDate1"
        Me.UseDate1.TabIndex = 12
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(372, 86)
        Me.Label4.Size = New System.Drawing.Size(110, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Label4"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(492, 86)
        Me.Label3.Size = New System.Drawing.Size(110, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(612, 86)
        Me.Label2.Size = New System.Drawing.Size(110, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Label2"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 114)
        Me.Label1.Size = New System.Drawing.Size(110, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Label1"
        '
        'MainMenu1
        '
        Me.mnumgtlist.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnumgtlistall, Me.RSMToolStripMenuItem, Me.ASMToolStripMenuItem, Me.MSRToolStripMenuItem, Me.HeirarchyToolStripMenuItem})
        Me.SharingReportToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ASMToolStripMenuItem1, Me.ALLToolStripMenuItem1})
        Me.TargetReportToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnucriticaltargetmsr, Me.mnucriticaltargetasm})
        Me.MSRAnalysisToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuanalyticalmsr, Me.mnuanalyticalrsm})
        Me.mnuanalyticoverall.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuanalyticaloverallasm, Me.mnuanalyticaloverallall})
        Me.MasterReportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaleToutPartyMonthlyMasterHQTRWiseReportToolStripMenuItem, Me.SaleToutHQTRMonthlyMasterReportToolStripMenuItem, Me.SaleToutAreaMonthlyMasterReportToolStripMenuItem})
        Me.TargetListingToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RSMToolStripMenuItem1, Me.ASMToolStripMenuItem2, Me.MSRToolStripMenuItem1, Me.MSRASMWISEToolStripMenuItem})
        Me.ProductWiseToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RSMToolStripMenuItem2, Me.ASMToolStripMenuItem3, Me.MSRToolStripMenuItem2, Me.DSMToolStripMenuItem, Me.mnuasmrsmdsmwise})
        Me.MainMenu1.Dock = System.Windows.Forms.DockStyle.Top
        Me.MainMenu1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.MainMenu1.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuterritorycriticalprofitanalysis, Me.mnuinventoryhqtrstockhold, Me.mnuinventoryareastockhold, Me.mnuinventorySecondarySaleReportCompanyWise, Me.mnuinventoryDetail, Me.mnumonthly, Me.mnuproductledbyinv, Me.mnuterrtarget, Me.mnuterrstate, Me.mnumgtlist, Me.mnuanalyticoverall, Me.mnuterranalysis, Me.mnuterritorycriticalanalysis, Me.mnumgtcritical, Me.mnuterrhqtrbudget, Me.OutletTargetVsAchievementToolStripMenuItem, Me.SharingReportToolStripMenuItem1, Me.TargetReportToolStripMenuItem1, Me.MSRAnalysisToolStripMenuItem1, Me.MasterReportToolStripMenuItem, Me.TargetListingToolStripMenuItem, Me.ProductWiseToolStripMenuItem, Me.mnuFavorite, Me.mnuFrequent})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.AllowMerge = False
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(132, 114)
        Me.Label5.Size = New System.Drawing.Size(110, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = ""
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(252, 114)
        Me.ComboBox1.Size = New System.Drawing.Size(110, 20)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.TabIndex = 13
        '
        'pnlMenuArrangement
        '
        Me.pnlMenuArrangement.Location = New System.Drawing.Point(372, 114)
        Me.pnlMenuArrangement.Size = New System.Drawing.Size(110, 60)
        Me.pnlMenuArrangement.Name = "pnlMenuArrangement"
        '
        'PictureBox3
        '
        Me.PictureBox3.Location = New System.Drawing.Point(492, 114)
        Me.PictureBox3.Size = New System.Drawing.Size(110, 60)
        Me.PictureBox3.Name = "PictureBox3"
        '
        'lblCallHelp
        '
        Me.lblCallHelp.Location = New System.Drawing.Point(612, 114)
        Me.lblCallHelp.Size = New System.Drawing.Size(110, 20)
        Me.lblCallHelp.Name = "lblCallHelp"
        Me.lblCallHelp.Text = "lblCallHelp"
        '
        'ToolBar
        '
        '
        'ToolStripContainer1
        '
        Me.ToolStripContainer1.Location = New System.Drawing.Point(12, 142)
        Me.ToolStripContainer1.Size = New System.Drawing.Size(110, 60)
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(12, 182)
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(760, 180)
        '
        'mnuterritorycriticalanalysissample
        '
        Me.mnuterritorycriticalanalysissample.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuterritorycriticalanalysissamplehqtr, Me.mnuterritorycriticalanalysissamplehead, Me.mnuterritorycriticalanalysissamplearea, Me.mnuterritorycriticalanalysissamplestate})
        '
        'mnuterritorycriticalanalysis
        '
        Me.mnuterritorycriticalanalysis.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuterritorycriticalanalysissample, Me.mnuterritorycriticalanalysispast, Me.mnuterritorycriticalanalysiscontribution, Me.mnuterritorycriticalanalysisterritory, Me.mnuterritorycriticalanalysiscomp, Me.mnuterritorycriticalanalysisoverall, Me.mnuterritorycriticalanalysisByBillMgt, Me.mnuterritorycriticalanalysisByProdMgt})
        '
        'mnuterritorycriticalprofitanalysis
        '
        Me.mnuterritorycriticalprofitanalysis.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuterritorycriticalprofitanalysisheadqtr, Me.mnuterritorycriticalprofitanalysisheadsalesexp})
        '
        'mnuinventoryDetail
        '
        Me.mnuinventoryDetail.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuinventoryDetailallstockdetail, Me.mnuinventoryDetailsecondary})
        '
        'mnuinventoryDetailallstockdetail
        '
        Me.mnuinventoryDetailallstockdetail.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuinventoryDetailallstockdetailproductwise})
        '
        'mnumonthly
        '
        Me.mnumonthly.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnumonthlyhead, Me.mnumonthlyarea, Me.mnumonthlystate, Me.mnumonthlyall})
        '
        'mnumonthlyall
        '
        Me.mnumonthlyall.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnumonthlyallProduct, Me.mnumonthlyallparty, Me.mnumonthlyallhaed, Me.mnumonthlyallarea, Me.mnumonthlyallall})
        '
        'mnuproductledbyinv
        '
        Me.mnuproductledbyinv.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuproductledbyinvall, Me.mnuproductledbyinvhead, Me.mnuproductledbyinvarea})
        '
        'mnuterrtarget
        '
        Me.mnuterrtarget.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuterrtargetstate, Me.mnuterrtargetarea, Me.mnuterrtargethqtr, Me.mnuterrtargetachive, Me.mnuterrtargetmonth})
        '
        'mnuterrtargethqtr
        '
        Me.mnuterrtargethqtr.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuterrtargethqtrdetail})
        '
        'mnuterrtargetachive
        '
        Me.mnuterrtargetachive.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuterrtargetachivehead, Me.mnuterrtargetachivearea, Me.mnuterrtargetachivestate})
        '
        'mnuterrstate
        '
        Me.mnuterrstate.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuterrstatebillwise, Me.mnuterrstateproduct, Me.mnuterrstatelr, Me.mnuterrstatesaletype})
        '
        'mnuterrstatesaletype
        '
        Me.mnuterrstatesaletype.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuterrstatesaletypecoll, Me.mnuterrstatesaletypeoutstanding})
        '
        'mnuterranalysis
        '
        Me.mnuterranalysis.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuterranalysisPrhqtr, Me.mnuterranalysisTgt, Me.mnuterranalysistargetquar, Me.mnuterranalysisgroupproduct, Me.mnuterranalysisHqtrperformance, Me.mnuterranalysisMasterParty})
        '
        'mnumgtlist
        '
        '
        'mnumgtcriticalbill
        '
        Me.mnumgtcriticalbill.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnumgtcriticalbillmsr, Me.mnumgtcriticalbillasm})
        '
        'mnumgtcritical
        '
        Me.mnumgtcritical.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnumgtcriticalbill, Me.mnumgtcriticalbyentity, Me.mnumgtcriticalmonthly, Me.mnumgtcriticaloverallbyprod, Me.mnumgtcriticalmsrcollection, Me.mnumgtcriticalmsroutstanding, Me.mnumgtcriticalmsrperformancecopy, Me.mnumgtcriticalmsranalratio, Me.mnumgtcriticalmsranalgift, Me.mnumgtcriticalmsranalsalary, Me.mnumgtcriticalmsranalmsrTarget, Me.mnumgtcriticalmsranalmsrsalecredit, Me.mnumgtcriticalmsranalmsrcollection, Me.mnumgtcriticalmsranalprojection})
        '
        'mnumgtcriticalbyentity
        '
        Me.mnumgtcriticalbyentity.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnumgtcriticalbyentityasm, Me.mnumgtcriticalbyentityrsm, Me.mnumgtcriticalbyentitydsm})
        '
        'mnumgtcriticalmonthly
        '
        Me.mnumgtcriticalmonthly.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnumgtcriticalmonthlymsr, Me.mnumgtcriticalmonthlyasm})
        '
        'mnumgtcriticaloverallbyprod
        '
        Me.mnumgtcriticaloverallbyprod.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnumgtcriticaloverallbyprodmsr, Me.mnumgtcriticaloverallbyprodasm, Me.mnumgtcriticaloverallbyprodrsm})
        '
        'mnumgtcriticalmsrperformancecopy
        '
        Me.mnumgtcriticalmsrperformancecopy.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnumgtcriticalmsrperformancecopymonth})
        '
        'mnumgtcriticalmsrperformancecopymonth
        '
        Me.mnumgtcriticalmsrperformancecopymonth.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnumgtcriticalmsrperformancecopymonthly})
        '
        'mnumgtcriticalmsroutstanding
        '
        Me.mnumgtcriticalmsroutstanding.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnumgtcriticalmsroutstandingoverall})
        '
        'mnuterranalysisTgt
        '
        Me.mnuterranalysisTgt.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuterranalysisTgtmonthly})
        '
        'mnuterranalysisTgtmonthly
        '
        Me.mnuterranalysisTgtmonthly.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuterranalysisTgtmonthlyhqtr})
        '
        'mnumgtcriticalmsroutstandingoverall
        '
        Me.mnumgtcriticalmsroutstandingoverall.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnumgtcriticalmsroutstandingoveralldetail})
        '
        'mnuterritorycriticalanalysispast
        '
        Me.mnuterritorycriticalanalysispast.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuterritorycriticalanalysispasthead, Me.mnuterritorycriticalanalysispastarea})
        '
        'mnuterritorycriticalanalysiscontribution
        '
        Me.mnuterritorycriticalanalysiscontribution.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuterritorycriticalanalysiscontributionproduct, Me.mnuterritorycriticalanalysiscontributionparty, Me.mnuterritorycriticalanalysiscontributionhead, Me.mnuterritorycriticalanalysiscontributionTarSaleColl})
        '
        'mnuterritorycriticalanalysisterritory
        '
        Me.mnuterritorycriticalanalysisterritory.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuterritorycriticalanalysisterritoryproduct, Me.mnuterritorycriticalanalysisterritoryhead, Me.mnuterritorycriticalanalysisterritoryarea})
        '
        'mnuterritorycriticalanalysiscomp
        '
        Me.mnuterritorycriticalanalysiscomp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuterritorycriticalanalysiscompparty, Me.mnuterritorycriticalanalysiscomphead, Me.mnuterritorycriticalanalysiscomparea, Me.mnuterritorycriticalanalysiscompstate})
        '
        'mnuterritorycriticalanalysisoverallparty
        '
        Me.mnuterritorycriticalanalysisoverallparty.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuterritorycriticalanalysisoverallpartyprsec})
        '
        'mnuterritorycriticalanalysisoverall
        '
        Me.mnuterritorycriticalanalysisoverall.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuterritorycriticalanalysisoverallparty, Me.mnuterritorycriticalanalysisoverallhead, Me.mnuterritorycriticalanalysisoverallallhead, Me.mnuterritorycriticalanalysisoverallarea, Me.mnuterritorycriticalanalysisoverallallparty, Me.mnuterritorycriticalanalysisoverallhqtr, Me.mnuterritorycriticalanalysisoverallnet})
        '
        'mnuterritorycriticalanalysisoverallhqtr
        '
        Me.mnuterritorycriticalanalysisoverallhqtr.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuterritorycriticalanalysisoverallhqtrproduct})
        '
        'mnuterritorycriticalanalysisoverallnet
        '
        Me.mnuterritorycriticalanalysisoverallnet.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuterritorycriticalanalysisoverallnetoppcscs})
        '
        'mnuterritorycriticalanalysissamplestate
        '
        Me.mnuterritorycriticalanalysissamplestate.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuterritorycriticalanalysissamplestatewise})
        '
        'mnuterritorycriticalanalysissamplehead
        '
        Me.mnuterritorycriticalanalysissamplehead.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuterritorycriticalanalysissampleheadallocat})
        '
        'ASMToolStripMenuItem
        '
        '
        'mnumgtcriticalmsranalmsrTarget
        '
        Me.mnumgtcriticalmsranalmsrTarget.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnumgtcriticalmsranalmsrTargetAch})
        '
        'MSRToolStripMenuItem
        '
        '
        'RSMToolStripMenuItem
        '
        Me.mnuterritorycriticalanalysissamplehqtr.Name = "mnuterritorycriticalanalysissamplehqtr"
        Me.mnuterritorycriticalanalysissamplehqtr.Text = "Hqtr"
        Me.mnuterritorycriticalanalysissample.Name = "mnuterritorycriticalanalysissample"
        Me.mnuterritorycriticalanalysissample.Text = "Sample"
        Me.mnuterritorycriticalprofitanalysisheadqtr.Name = "mnuterritorycriticalprofitanalysisheadqtr"
        Me.mnuterritorycriticalprofitanalysisheadqtr.Text = "Headqtr"
        Me.mnuterritorycriticalprofitanalysisheadsalesexp.Name = "mnuterritorycriticalprofitanalysisheadsalesexp"
        Me.mnuterritorycriticalprofitanalysisheadsalesexp.Text = "Headsalesexp"
        Me.mnuterritorycriticalprofitanalysis.Name = "mnuterritorycriticalprofitanalysis"
        Me.mnuterritorycriticalprofitanalysis.Text = "Profit Analysis"
        Me.mnuinventoryDetailallstockdetail.Name = "mnuinventoryDetailallstockdetail"
        Me.mnuinventoryDetailallstockdetail.Text = "Allstockdetail"
        Me.mnuinventoryDetailallstockdetailproductwise.Name = "mnuinventoryDetailallstockdetailproductwise"
        Me.mnuinventoryDetailallstockdetailproductwise.Text = "Productwise"
        Me.mnuinventoryDetailsecondary.Name = "mnuinventoryDetailsecondary"
        Me.mnuinventoryDetailsecondary.Text = "Secondary"
        Me.mnuinventoryhqtrstockhold.Name = "mnuinventoryhqtrstockhold"
        Me.mnuinventoryhqtrstockhold.Text = "Stock Holding Headquarter Wise"
        Me.mnuinventoryareastockhold.Name = "mnuinventoryareastockhold"
        Me.mnuinventoryareastockhold.Text = "Stock Holding Area Wise"
        Me.mnuinventorySecondarySaleReportCompanyWise.Name = "mnuinventorySecondarySaleReportCompanyWise"
        Me.mnuinventorySecondarySaleReportCompanyWise.Text = "Inventory Secondary Sale Report Company Wise"
        Me.mnuinventoryDetail.Name = "mnuinventoryDetail"
        Me.mnuinventoryDetail.Text = "Inventory Detail"
        Me.mnumonthlyhead.Name = "mnumonthlyhead"
        Me.mnumonthlyhead.Text = "Head"
        Me.mnumonthlyarea.Name = "mnumonthlyarea"
        Me.mnumonthlyarea.Text = "Area"
        Me.mnumonthlystate.Name = "mnumonthlystate"
        Me.mnumonthlystate.Text = "State"
        Me.mnumonthlyallProduct.Name = "mnumonthlyallProduct"
        Me.mnumonthlyallProduct.Text = "Product"
        Me.mnumonthly.Name = "mnumonthly"
        Me.mnumonthly.Text = "Monthly"
        Me.mnumonthlyallparty.Name = "mnumonthlyallparty"
        Me.mnumonthlyallparty.Text = "Party"
        Me.mnumonthlyallhaed.Name = "mnumonthlyallhaed"
        Me.mnumonthlyallhaed.Text = "Haed"
        Me.mnumonthlyallarea.Name = "mnumonthlyallarea"
        Me.mnumonthlyallarea.Text = "Area"
        Me.mnumonthlyallall.Name = "mnumonthlyallall"
        Me.mnumonthlyallall.Text = "All"
        Me.mnumonthlyall.Name = "mnumonthlyall"
        Me.mnumonthlyall.Text = "All"
        Me.mnuproductledbyinvall.Name = "mnuproductledbyinvall"
        Me.mnuproductledbyinvall.Text = "All"
        Me.mnuproductledbyinvhead.Name = "mnuproductledbyinvhead"
        Me.mnuproductledbyinvhead.Text = "Head"
        Me.mnuproductledbyinvarea.Name = "mnuproductledbyinvarea"
        Me.mnuproductledbyinvarea.Text = "Area"
        Me.mnuproductledbyinv.Name = "mnuproductledbyinv"
        Me.mnuproductledbyinv.Text = "Product Ledger By Invoice"
        Me.mnuterrtargetstate.Name = "mnuterrtargetstate"
        Me.mnuterrtargetstate.Text = "State"
        Me.mnuterrtargetarea.Name = "mnuterrtargetarea"
        Me.mnuterrtargetarea.Text = "Area"
        Me.mnuterrtargethqtr.Name = "mnuterrtargethqtr"
        Me.mnuterrtargethqtr.Text = "Hqtr"
        Me.mnuterrtargethqtrdetail.Name = "mnuterrtargethqtrdetail"
        Me.mnuterrtargethqtrdetail.Text = "Detail"
        Me.mnuterrtargetachive.Name = "mnuterrtargetachive"
        Me.mnuterrtargetachive.Text = "Achive"
        Me.mnuterrtargetachivehead.Name = "mnuterrtargetachivehead"
        Me.mnuterrtargetachivehead.Text = "Head"
        Me.mnuterrtargetachivearea.Name = "mnuterrtargetachivearea"
        Me.mnuterrtargetachivearea.Text = "Area"
        Me.mnuterrtargetachivestate.Name = "mnuterrtargetachivestate"
        Me.mnuterrtargetachivestate.Text = "State"
        Me.mnuterrtargetmonth.Name = "mnuterrtargetmonth"
        Me.mnuterrtargetmonth.Text = "Month"
        Me.mnuterrtarget.Name = "mnuterrtarget"
        Me.mnuterrtarget.Text = "Target"
        Me.mnuterrstatebillwise.Name = "mnuterrstatebillwise"
        Me.mnuterrstatebillwise.Text = "Billwise"
        Me.mnuterrstateproduct.Name = "mnuterrstateproduct"
        Me.mnuterrstateproduct.Text = "Product"
        Me.mnuterrstatelr.Name = "mnuterrstatelr"
        Me.mnuterrstatelr.Text = "Lr"
        Me.mnuterrstatesaletype.Name = "mnuterrstatesaletype"
        Me.mnuterrstatesaletype.Text = "Saletype"
        Me.mnuterrstatesaletypecoll.Name = "mnuterrstatesaletypecoll"
        Me.mnuterrstatesaletypecoll.Text = "Coll"
        Me.mnuterrstatesaletypeoutstanding.Name = "mnuterrstatesaletypeoutstanding"
        Me.mnuterrstatesaletypeoutstanding.Text = "Outstanding"
        Me.mnuterrstate.Name = "mnuterrstate"
        Me.mnuterrstate.Text = "State"
        Me.mnuterranalysisPrhqtr.Name = "mnuterranalysisPrhqtr"
        Me.mnuterranalysisPrhqtr.Text = "Prhqtr"
        Me.mnumgtlistall.Name = "mnumgtlistall"
        Me.mnumgtlistall.Text = "All"
        Me.mnumgtlist.Name = "mnumgtlist"
        Me.mnumgtlist.Text = "Listing"
        Me.mnumgtcriticalbillmsr.Name = "mnumgtcriticalbillmsr"
        Me.mnumgtcriticalbillmsr.Text = "Msr"
        Me.mnumgtcriticalbillasm.Name = "mnumgtcriticalbillasm"
        Me.mnumgtcriticalbillasm.Text = "Asm"
        Me.mnumgtcriticalbill.Name = "mnumgtcriticalbill"
        Me.mnumgtcriticalbill.Text = "Bill"
        Me.mnumgtcriticalbyentityasm.Name = "mnumgtcriticalbyentityasm"
        Me.mnumgtcriticalbyentityasm.Text = "Asm"
        Me.mnumgtcriticalbyentityrsm.Name = "mnumgtcriticalbyentityrsm"
        Me.mnumgtcriticalbyentityrsm.Text = "Rsm"
        Me.mnumgtcriticalbyentitydsm.Name = "mnumgtcriticalbyentitydsm"
        Me.mnumgtcriticalbyentitydsm.Text = "Dsm"
        Me.mnumgtcriticalbyentity.Name = "mnumgtcriticalbyentity"
        Me.mnumgtcriticalbyentity.Text = "Byentity"
        Me.mnumgtcriticalmonthlymsr.Name = "mnumgtcriticalmonthlymsr"
        Me.mnumgtcriticalmonthlymsr.Text = "Msr"
        Me.mnumgtcriticalmonthlyasm.Name = "mnumgtcriticalmonthlyasm"
        Me.mnumgtcriticalmonthlyasm.Text = "Asm"
        Me.mnumgtcriticalmonthly.Name = "mnumgtcriticalmonthly"
        Me.mnumgtcriticalmonthly.Text = "Monthly"
        Me.mnuanalyticalmsr.Name = "mnuanalyticalmsr"
        Me.mnuanalyticalmsr.Text = "Analyticalmsr"
        Me.mnuanalyticaloverallasm.Name = "mnuanalyticaloverallasm"
        Me.mnuanalyticaloverallasm.Text = "Analyticaloverallasm"
        Me.mnuanalyticalrsm.Name = "mnuanalyticalrsm"
        Me.mnuanalyticalrsm.Text = "Analyticalrsm"
        Me.mnuanalyticaloverallall.Name = "mnuanalyticaloverallall"
        Me.mnuanalyticaloverallall.Text = "Analyticaloverallall"
        Me.mnuanalyticoverall.Name = "mnuanalyticoverall"
        Me.mnuanalyticoverall.Text = "Overall Performance"
        Me.mnumgtcriticaloverallbyprodmsr.Name = "mnumgtcriticaloverallbyprodmsr"
        Me.mnumgtcriticaloverallbyprodmsr.Text = "Msr"
        Me.mnumgtcriticaloverallbyprodasm.Name = "mnumgtcriticaloverallbyprodasm"
        Me.mnumgtcriticaloverallbyprodasm.Text = "Asm"
        Me.mnumgtcriticaloverallbyprodrsm.Name = "mnumgtcriticaloverallbyprodrsm"
        Me.mnumgtcriticaloverallbyprodrsm.Text = "Rsm"
        Me.mnumgtcriticaloverallbyprod.Name = "mnumgtcriticaloverallbyprod"
        Me.mnumgtcriticaloverallbyprod.Text = "Overallbyprod"
        Me.mnumgtcriticalmsrperformancecopymonth.Name = "mnumgtcriticalmsrperformancecopymonth"
        Me.mnumgtcriticalmsrperformancecopymonth.Text = "Month"
        Me.mnumgtcriticalmsrperformancecopymonthly.Name = "mnumgtcriticalmsrperformancecopymonthly"
        Me.mnumgtcriticalmsrperformancecopymonthly.Text = "Ly"
        Me.mnumgtcriticalmsrcollection.Name = "mnumgtcriticalmsrcollection"
        Me.mnumgtcriticalmsrcollection.Text = "Msrcollection"
        Me.mnumgtcriticalmsroutstanding.Name = "mnumgtcriticalmsroutstanding"
        Me.mnumgtcriticalmsroutstanding.Text = "Msroutstanding"
        Me.mnumgtcriticalmsroutstandingoverall.Name = "mnumgtcriticalmsroutstandingoverall"
        Me.mnumgtcriticalmsroutstandingoverall.Text = "Overall"
        Me.mnuterranalysisTgt.Name = "mnuterranalysisTgt"
        Me.mnuterranalysisTgt.Text = "Tgt"
        Me.mnuterranalysisTgtmonthly.Name = "mnuterranalysisTgtmonthly"
        Me.mnuterranalysisTgtmonthly.Text = "Monthly"
        Me.mnuterranalysisTgtmonthlyhqtr.Name = "mnuterranalysisTgtmonthlyhqtr"
        Me.mnuterranalysisTgtmonthlyhqtr.Text = "Hqtr"
        Me.mnuterranalysistargetquar.Name = "mnuterranalysistargetquar"
        Me.mnuterranalysistargetquar.Text = "Targetquar"
        Me.mnuterranalysisgroupproduct.Name = "mnuterranalysisgroupproduct"
        Me.mnuterranalysisgroupproduct.Text = "Groupproduct"
        Me.mnuterranalysisHqtrperformance.Name = "mnuterranalysisHqtrperformance"
        Me.mnuterranalysisHqtrperformance.Text = "Hqtrperformance"
        Me.mnuterranalysisMasterParty.Name = "mnuterranalysisMasterParty"
        Me.mnuterranalysisMasterParty.Text = "Master Party"
        Me.mnuterranalysis.Name = "mnuterranalysis"
        Me.mnuterranalysis.Text = "Analysis"
        Me.mnuterritorycriticalanalysis.Name = "mnuterritorycriticalanalysis"
        Me.mnuterritorycriticalanalysis.Text = "Territorycriticalanalysis"
        Me.RSMToolStripMenuItem.Name = "RSMToolStripMenuItem"
        Me.RSMToolStripMenuItem.Text = "RSM"
        Me.ASMToolStripMenuItem.Name = "ASMToolStripMenuItem"
        Me.ASMToolStripMenuItem.Text = "ASM"
        Me.MSRToolStripMenuItem.Name = "MSRToolStripMenuItem"
        Me.MSRToolStripMenuItem.Text = "MSR"
        Me.HeirarchyToolStripMenuItem.Name = "HeirarchyToolStripMenuItem"
        Me.HeirarchyToolStripMenuItem.Text = "Heirarchy"
        Me.PopupMenuOpenNew.Name = "PopupMenuOpenNew"
        Me.PopupMenuOpenNew.Text = "Open Reports In New Window"
        Me.PopupMenuUnfreeze.Name = "PopupMenuUnfreeze"
        Me.PopupMenuUnfreeze.Text = "UnFreeze Grid"
        Me.PopupMenuChangeDate.Name = "PopupMenuChangeDate"
        Me.PopupMenuChangeDate.Text = "Change Date"
        Me.PopupMenuCurrentReportPeriod.Name = "PopupMenuCurrentReportPeriod"
        Me.PopupMenuCurrentReportPeriod.Text = "Use Current Report Period"
        Me.mnumgtcriticalmsroutstandingoveralldetail.Name = "mnumgtcriticalmsroutstandingoveralldetail"
        Me.mnumgtcriticalmsroutstandingoveralldetail.Text = "Detail"
        Me.mnumgtcriticalmsrperformancecopy.Name = "mnumgtcriticalmsrperformancecopy"
        Me.mnumgtcriticalmsrperformancecopy.Text = "Msrperformancecopy"
        Me.mnumgtcritical.Name = "mnumgtcritical"
        Me.mnumgtcritical.Text = "Mgtcritical"
        Me.mnuterritorycriticalanalysispasthead.Name = "mnuterritorycriticalanalysispasthead"
        Me.mnuterritorycriticalanalysispasthead.Text = "Head"
        Me.mnuterritorycriticalanalysispastarea.Name = "mnuterritorycriticalanalysispastarea"
        Me.mnuterritorycriticalanalysispastarea.Text = "Area"
        Me.mnuterrhqtrbudget.Name = "mnuterrhqtrbudget"
        Me.mnuterrhqtrbudget.Text = "Hqtr Budget Planning"
        Me.mnuterritorycriticalanalysispast.Name = "mnuterritorycriticalanalysispast"
        Me.mnuterritorycriticalanalysispast.Text = "Past"
        Me.mnuterritorycriticalanalysiscontributionproduct.Name = "mnuterritorycriticalanalysiscontributionproduct"
        Me.mnuterritorycriticalanalysiscontributionproduct.Text = "Product"
        Me.mnuterritorycriticalanalysiscontributionparty.Name = "mnuterritorycriticalanalysiscontributionparty"
        Me.mnuterritorycriticalanalysiscontributionparty.Text = "Party"
        Me.mnuterritorycriticalanalysiscontributionhead.Name = "mnuterritorycriticalanalysiscontributionhead"
        Me.mnuterritorycriticalanalysiscontributionhead.Text = "Head"
        Me.mnuterritorycriticalanalysiscontributionTarSaleColl.Name = "mnuterritorycriticalanalysiscontributionTarSaleColl"
        Me.mnuterritorycriticalanalysiscontributionTarSaleColl.Text = "Tar Sale Coll"
        Me.mnuterritorycriticalanalysiscontribution.Name = "mnuterritorycriticalanalysiscontribution"
        Me.mnuterritorycriticalanalysiscontribution.Text = "Contribution"
        Me.mnuterritorycriticalanalysisterritoryproduct.Name = "mnuterritorycriticalanalysisterritoryproduct"
        Me.mnuterritorycriticalanalysisterritoryproduct.Text = "Product"
        Me.mnuterritorycriticalanalysisterritoryhead.Name = "mnuterritorycriticalanalysisterritoryhead"
        Me.mnuterritorycriticalanalysisterritoryhead.Text = "Head"
        Me.mnuterritorycriticalanalysisterritoryarea.Name = "mnuterritorycriticalanalysisterritoryarea"
        Me.mnuterritorycriticalanalysisterritoryarea.Text = "Area"
        Me.mnuterritorycriticalanalysisterritory.Name = "mnuterritorycriticalanalysisterritory"
        Me.mnuterritorycriticalanalysisterritory.Text = "Territory"
        Me.mnuterritorycriticalanalysiscompparty.Name = "mnuterritorycriticalanalysiscompparty"
        Me.mnuterritorycriticalanalysiscompparty.Text = "Party"
        Me.mnuterritorycriticalanalysiscomphead.Name = "mnuterritorycriticalanalysiscomphead"
        Me.mnuterritorycriticalanalysiscomphead.Text = "Head"
        Me.mnuterritorycriticalanalysiscomparea.Name = "mnuterritorycriticalanalysiscomparea"
        Me.mnuterritorycriticalanalysiscomparea.Text = "Area"
        Me.mnuterritorycriticalanalysiscompstate.Name = "mnuterritorycriticalanalysiscompstate"
        Me.mnuterritorycriticalanalysiscompstate.Text = "State"
        Me.mnuterritorycriticalanalysiscomp.Name = "mnuterritorycriticalanalysiscomp"
        Me.mnuterritorycriticalanalysiscomp.Text = "Comp"
        Me.mnuterritorycriticalanalysisoverallpartyprsec.Name = "mnuterritorycriticalanalysisoverallpartyprsec"
        Me.mnuterritorycriticalanalysisoverallpartyprsec.Text = "Prsec"
        Me.mnuterritorycriticalanalysisoverallparty.Name = "mnuterritorycriticalanalysisoverallparty"
        Me.mnuterritorycriticalanalysisoverallparty.Text = "Party"
        Me.mnuterritorycriticalanalysisoverallhead.Name = "mnuterritorycriticalanalysisoverallhead"
        Me.mnuterritorycriticalanalysisoverallhead.Text = "Head"
        Me.mnuterritorycriticalanalysisoverallallhead.Name = "mnuterritorycriticalanalysisoverallallhead"
        Me.mnuterritorycriticalanalysisoverallallhead.Text = "Allhead"
        Me.mnuterritorycriticalanalysisoverallarea.Name = "mnuterritorycriticalanalysisoverallarea"
        Me.mnuterritorycriticalanalysisoverallarea.Text = "Area"
        Me.mnuterritorycriticalanalysisoverallallparty.Name = "mnuterritorycriticalanalysisoverallallparty"
        Me.mnuterritorycriticalanalysisoverallallparty.Text = "Allparty"
        Me.mnuterritorycriticalanalysisoverallhqtr.Name = "mnuterritorycriticalanalysisoverallhqtr"
        Me.mnuterritorycriticalanalysisoverallhqtr.Text = "Hqtr"
        Me.mnuterritorycriticalanalysisoverallhqtrproduct.Name = "mnuterritorycriticalanalysisoverallhqtrproduct"
        Me.mnuterritorycriticalanalysisoverallhqtrproduct.Text = "Product"
        Me.mnuterritorycriticalanalysisoverallnet.Name = "mnuterritorycriticalanalysisoverallnet"
        Me.mnuterritorycriticalanalysisoverallnet.Text = "Net"
        Me.mnuterritorycriticalanalysisoverallnetoppcscs.Name = "mnuterritorycriticalanalysisoverallnetoppcscs"
        Me.mnuterritorycriticalanalysisoverallnetoppcscs.Text = "Oppcscs"
        Me.mnuterritorycriticalanalysisoverall.Name = "mnuterritorycriticalanalysisoverall"
        Me.mnuterritorycriticalanalysisoverall.Text = "Overall"
        Me.mnuterritorycriticalanalysissamplehead.Name = "mnuterritorycriticalanalysissamplehead"
        Me.mnuterritorycriticalanalysissamplehead.Text = "Head"
        Me.mnuterritorycriticalanalysissamplearea.Name = "mnuterritorycriticalanalysissamplearea"
        Me.mnuterritorycriticalanalysissamplearea.Text = "Area"
        Me.mnuterritorycriticalanalysissamplestatewise.Name = "mnuterritorycriticalanalysissamplestatewise"
        Me.mnuterritorycriticalanalysissamplestatewise.Text = "Wise"
        Me.mnuterritorycriticalanalysisByBillMgt.Name = "mnuterritorycriticalanalysisByBillMgt"
        Me.mnuterritorycriticalanalysisByBillMgt.Text = "By Bill Mgt"
        Me.mnuterritorycriticalanalysisByProdMgt.Name = "mnuterritorycriticalanalysisByProdMgt"
        Me.mnuterritorycriticalanalysisByProdMgt.Text = "By Prod Mgt"
        Me.mnuterritorycriticalanalysissampleheadallocat.Name = "mnuterritorycriticalanalysissampleheadallocat"
        Me.mnuterritorycriticalanalysissampleheadallocat.Text = "Allocat"
        Me.mnuterritorycriticalanalysissamplestate.Name = "mnuterritorycriticalanalysissamplestate"
        Me.mnuterritorycriticalanalysissamplestate.Text = "State"
        Me.OutletTargetVsAchievementToolStripMenuItem.Name = "OutletTargetVsAchievementToolStripMenuItem"
        Me.OutletTargetVsAchievementToolStripMenuItem.Text = "Outlet Target Vs Achievement"
        Me.SharingReportToolStripMenuItem1.Name = "SharingReportToolStripMenuItem1"
        Me.SharingReportToolStripMenuItem1.Text = "Sharing Report"
        Me.TargetReportToolStripMenuItem1.Name = "TargetReportToolStripMenuItem1"
        Me.TargetReportToolStripMenuItem1.Text = "Target Report"
        Me.MSRAnalysisToolStripMenuItem1.Name = "MSRAnalysisToolStripMenuItem1"
        Me.MSRAnalysisToolStripMenuItem1.Text = "MSRAnalysis"
        Me.ASMToolStripMenuItem1.Name = "ASMToolStripMenuItem1"
        Me.ASMToolStripMenuItem1.Text = "ASM"
        Me.ALLToolStripMenuItem1.Name = "ALLToolStripMenuItem1"
        Me.ALLToolStripMenuItem1.Text = "ALL"
        Me.mnucriticaltargetmsr.Name = "mnucriticaltargetmsr"
        Me.mnucriticaltargetmsr.Text = "Criticaltargetmsr"
        Me.mnucriticaltargetasm.Name = "mnucriticaltargetasm"
        Me.mnucriticaltargetasm.Text = "Criticaltargetasm"
        Me.mnumgtcriticalmsranalratio.Name = "mnumgtcriticalmsranalratio"
        Me.mnumgtcriticalmsranalratio.Text = "Msranalratio"
        Me.mnumgtcriticalmsranalgift.Name = "mnumgtcriticalmsranalgift"
        Me.mnumgtcriticalmsranalgift.Text = "Msranalgift"
        Me.mnumgtcriticalmsranalsalary.Name = "mnumgtcriticalmsranalsalary"
        Me.mnumgtcriticalmsranalsalary.Text = "Msranalsalary"
        Me.mnumgtcriticalmsranalmsrTarget.Name = "mnumgtcriticalmsranalmsrTarget"
        Me.mnumgtcriticalmsranalmsrTarget.Text = "Msranalmsr Target"
        Me.mnumgtcriticalmsranalmsrsalecredit.Name = "mnumgtcriticalmsranalmsrsalecredit"
        Me.mnumgtcriticalmsranalmsrsalecredit.Text = "Msranalmsrsalecredit"
        Me.mnumgtcriticalmsranalmsrcollection.Name = "mnumgtcriticalmsranalmsrcollection"
        Me.mnumgtcriticalmsranalmsrcollection.Text = "Msranalmsrcollection"
        Me.mnumgtcriticalmsranalprojection.Name = "mnumgtcriticalmsranalprojection"
        Me.mnumgtcriticalmsranalprojection.Text = "Msranalprojection"
        Me.mnumgtcriticalmsranalmsrTargetAch.Name = "mnumgtcriticalmsranalmsrTargetAch"
        Me.mnumgtcriticalmsranalmsrTargetAch.Text = "Ach"
        Me.mnuasmrsmdsmwise.Name = "mnuasmrsmdsmwise"
        Me.mnuasmrsmdsmwise.Text = "Asmrsmdsmwise"
        Me.MasterReportToolStripMenuItem.Name = "MasterReportToolStripMenuItem"
        Me.MasterReportToolStripMenuItem.Text = "Master Report"
        Me.SaleToutPartyMonthlyMasterHQTRWiseReportToolStripMenuItem.Name = "SaleToutPartyMonthlyMasterHQTRWiseReportToolStripMenuItem"
        Me.SaleToutPartyMonthlyMasterHQTRWiseReportToolStripMenuItem.Text = "Sale Tout Party Monthly Master HQTRWise Report"
        Me.SaleToutHQTRMonthlyMasterReportToolStripMenuItem.Name = "SaleToutHQTRMonthlyMasterReportToolStripMenuItem"
        Me.SaleToutHQTRMonthlyMasterReportToolStripMenuItem.Text = "Sale Tout HQTRMonthly Master Report"
        Me.SaleToutAreaMonthlyMasterReportToolStripMenuItem.Name = "SaleToutAreaMonthlyMasterReportToolStripMenuItem"
        Me.SaleToutAreaMonthlyMasterReportToolStripMenuItem.Text = "Sale Tout Area Monthly Master Report"
        Me.TargetListingToolStripMenuItem.Name = "TargetListingToolStripMenuItem"
        Me.TargetListingToolStripMenuItem.Text = "Target Listing"
        Me.MSRToolStripMenuItem1.Name = "MSRToolStripMenuItem1"
        Me.MSRToolStripMenuItem1.Text = "MSR"
        Me.ASMToolStripMenuItem2.Name = "ASMToolStripMenuItem2"
        Me.ASMToolStripMenuItem2.Text = "ASM"
        Me.MSRASMWISEToolStripMenuItem.Name = "MSRASMWISEToolStripMenuItem"
        Me.MSRASMWISEToolStripMenuItem.Text = "MSRASMWISE"
        Me.RSMToolStripMenuItem1.Name = "RSMToolStripMenuItem1"
        Me.RSMToolStripMenuItem1.Text = "RSM"
        Me.ProductWiseToolStripMenuItem.Name = "ProductWiseToolStripMenuItem"
        Me.ProductWiseToolStripMenuItem.Text = "Product Wise"
        Me.MSRToolStripMenuItem2.Name = "MSRToolStripMenuItem2"
        Me.MSRToolStripMenuItem2.Text = "MSR"
        Me.ASMToolStripMenuItem3.Name = "ASMToolStripMenuItem3"
        Me.ASMToolStripMenuItem3.Text = "ASM"
        Me.RSMToolStripMenuItem2.Name = "RSMToolStripMenuItem2"
        Me.RSMToolStripMenuItem2.Text = "RSM"
        Me.DSMToolStripMenuItem.Name = "DSMToolStripMenuItem"
        Me.DSMToolStripMenuItem.Text = "DSM"
        Me.mnuFav1.Name = "mnuFav1"
        Me.mnuFav1.Text = "Fav1"
        Me.mnuFavorite.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFav1})
        Me.mnuFavorite.Name = "mnuFavorite"
        Me.mnuFavorite.Text = "Favorite"
        Me.mnuFrequent.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFre1})
        Me.mnuFrequent.Name = "mnuFrequent"
        Me.mnuFrequent.Text = "Frequent"
        Me.mnuFre1.Name = "mnuFre1"
        Me.mnuFre1.Text = "Fre1"
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        '
        Me.MSHFlexGrid1.AllowDrop = True
        Me.MSHFlexGrid1.DataSource = Nothing
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.TabIndex = 5
        Me.SaveDefaultColPosToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.SaveDefaultColPosToolStripMenuItem.Image = My.Resources.save_tool
        Me.SaveDefaultColPosToolStripMenuItem.Name = "SaveDefaultColPosToolStripMenuItem"
        Me.SaveDefaultColPosToolStripMenuItem.Tag = "sdefcp"
        Me.SaveDefaultColPosToolStripMenuItem.Text = "Save Default Col/Pos"
        Me.GetDefaultColPosToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.GetDefaultColPosToolStripMenuItem.Name = "GetDefaultColPosToolStripMenuItem"
        Me.GetDefaultColPosToolStripMenuItem.Tag = "gdefcp"
        Me.GetDefaultColPosToolStripMenuItem.Text = "Get Default Col/Pos"
        Me.ToolStripSeparator330.Name = "ToolStripSeparator330"
        Me.ToolStripSplitBtnGrid.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditableToolStripMenuItem, Me.SplitToolStripMenuItem, Me.FreezeToolStripMenuItem, Me.ToolStripSeparator34, Me.InsertRowToolStripMenuItem, Me.InsertColToolStripMenuItem, Me.RemoveRowToolStripMenuItem, Me.RemoveColToolStripMenuItem})
        Me.ToolStripSplitBtnGrid.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSplitBtnGrid.Image = My.Resources.grid_tool
        Me.ToolStripSplitBtnGrid.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitBtnGrid.Name = "ToolStripSplitBtnGrid"
        Me.ToolStripSplitBtnGrid.Text = "Grid"
        Me.ToolStripSplitBtnGrid.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.EditableToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.EditableToolStripMenuItem.Name = "EditableToolStripMenuItem"
        Me.EditableToolStripMenuItem.Tag = "EditGrid"
        Me.EditableToolStripMenuItem.Text = "Editable"
        Me.SplitToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.SplitToolStripMenuItem.Name = "SplitToolStripMenuItem"
        Me.SplitToolStripMenuItem.Tag = "SplitGrid"
        Me.SplitToolStripMenuItem.Text = "Split"
        Me.FreezeToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.FreezeToolStripMenuItem.Name = "FreezeToolStripMenuItem"
        Me.FreezeToolStripMenuItem.Tag = "FreezeGrid"
        Me.FreezeToolStripMenuItem.Text = "Freeze"
        Me.ToolStripSeparator34.BackColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSeparator34.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        Me.InsertRowToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.InsertRowToolStripMenuItem.Name = "InsertRowToolStripMenuItem"
        Me.InsertRowToolStripMenuItem.Tag = "irow"
        Me.InsertRowToolStripMenuItem.Text = "Insert Row"
        Me.InsertColToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.InsertColToolStripMenuItem.Name = "InsertColToolStripMenuItem"
        Me.InsertColToolStripMenuItem.Tag = "icol"
        Me.InsertColToolStripMenuItem.Text = "Insert Col"
        Me.RemoveRowToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.RemoveRowToolStripMenuItem.Name = "RemoveRowToolStripMenuItem"
        Me.RemoveRowToolStripMenuItem.Tag = "rrow"
        Me.RemoveRowToolStripMenuItem.Text = "Remove Row"
        Me.RemoveColToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.RemoveColToolStripMenuItem.Name = "RemoveColToolStripMenuItem"
        Me.RemoveColToolStripMenuItem.Tag = "rcol"
        Me.RemoveColToolStripMenuItem.Text = "Remove Col"
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSplitBtnSTotal.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SubTotalToolStripMenuItem, Me.ClearSubTotalToolStripMenuItem})
        Me.ToolStripSplitBtnSTotal.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSplitBtnSTotal.Image = My.Resources.sum
        Me.ToolStripSplitBtnSTotal.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitBtnSTotal.Name = "ToolStripSplitBtnSTotal"
        Me.ToolStripSplitBtnSTotal.Text = "S. Tota&l"
        Me.ToolStripSplitBtnSTotal.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.SubTotalToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.SubTotalToolStripMenuItem.Name = "SubTotalToolStripMenuItem"
        Me.SubTotalToolStripMenuItem.Tag = "stotal"
        Me.SubTotalToolStripMenuItem.Text = "Sub Total"
        Me.ClearSubTotalToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ClearSubTotalToolStripMenuItem.Name = "ClearSubTotalToolStripMenuItem"
        Me.ClearSubTotalToolStripMenuItem.Tag = "ctotal"
        Me.ClearSubTotalToolStripMenuItem.Text = "Clear Sub Total"
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        Me.ToolStripSplitBtnFunction.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SUMRowToolStripMenuItem, Me.SUMColumnToolStripMenuItem, Me.ToolStripSeparator37, Me.MaxRowToolStripMenuItem, Me.MaxColumnToolStripMenuItem, Me.ToolStripSeparator38, Me.MinRowToolStripMenuItem, Me.MinColumnToolStripMenuItem})
        Me.ToolStripSplitBtnFunction.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSplitBtnFunction.Image = My.Resources.function_tool
        Me.ToolStripSplitBtnFunction.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitBtnFunction.Name = "ToolStripSplitBtnFunction"
        Me.ToolStripSplitBtnFunction.Text = "Function"
        Me.ToolStripSplitBtnFunction.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.SUMRowToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.SUMRowToolStripMenuItem.Name = "SUMRowToolStripMenuItem"
        Me.SUMRowToolStripMenuItem.Tag = "fsumr"
        Me.SUMRowToolStripMenuItem.Text = "SUM(Row)"
        Me.SUMColumnToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.SUMColumnToolStripMenuItem.Name = "SUMColumnToolStripMenuItem"
        Me.SUMColumnToolStripMenuItem.Tag = "fsumc"
        Me.SUMColumnToolStripMenuItem.Text = "SUM(Column)"
        Me.ToolStripSeparator37.BackColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSeparator37.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSeparator37.Name = "ToolStripSeparator37"
        Me.MaxRowToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.MaxRowToolStripMenuItem.Name = "MaxRowToolStripMenuItem"
        Me.MaxRowToolStripMenuItem.Tag = "fmaxr"
        Me.MaxRowToolStripMenuItem.Text = "Max(Row)"
        Me.MaxColumnToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.MaxColumnToolStripMenuItem.Name = "MaxColumnToolStripMenuItem"
        Me.MaxColumnToolStripMenuItem.Tag = "fmaxc"
        Me.MaxColumnToolStripMenuItem.Text = "Max(Column)"
        Me.ToolStripSeparator38.BackColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSeparator38.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSeparator38.Name = "ToolStripSeparator38"
        Me.MinRowToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.MinRowToolStripMenuItem.Name = "MinRowToolStripMenuItem"
        Me.MinRowToolStripMenuItem.Tag = "fminr"
        Me.MinRowToolStripMenuItem.Text = "Min(Row)"
        Me.MinColumnToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.MinColumnToolStripMenuItem.Name = "MinColumnToolStripMenuItem"
        Me.MinColumnToolStripMenuItem.Tag = "fminc"
        Me.MinColumnToolStripMenuItem.Text = "Min(Column)"
        Me.ToolStripSeparator39.Name = "ToolStripSeparator39"
        Me.ToolStripBtnPrint.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripBtnPrint.Image = My.Resources.print_tool
        Me.ToolStripBtnPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBtnPrint.Name = "ToolStripBtnPrint"
        Me.ToolStripBtnPrint.Text = "&Print"
        Me.ToolStripBtnPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripSeparator40.Name = "ToolStripSeparator40"
        Me.ToolStripBtnMail.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripBtnMail.Image = My.Resources.mailPng
        Me.ToolStripBtnMail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBtnMail.Name = "ToolStripBtnMail"
        Me.ToolStripBtnMail.Text = "E-Mail"
        Me.ToolStripBtnMail.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripSeparator51.Name = "ToolStripSeparator51"
        Me.ToolStripBtnExit.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripBtnExit.Image = My.Resources.exit_tool
        Me.ToolStripBtnExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBtnExit.Name = "ToolStripBtnExit"
        Me.ToolStripBtnExit.Text = "&Close"
        Me.ToolStripBtnExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.SettingBox.Dock = System.Windows.Forms.DockStyle.None
        Me.SettingBox.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.SettingBox.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator47, Me.ToolStripLabel1, Me.ColReportSavedBox, Me.ToolStripSeparator41, Me.btnOption, Me.ToolStripSeparator42, Me.ToolStripDDButton, Me.ToolStripSeparator43, Me.ToolStripLabel2})
        Me.SettingBox.Name = "SettingBox"
        Me.SettingBox.TabIndex = 0
        Me.ToolStripSeparator47.Name = "ToolStripSeparator47"
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Text = "Custom Settings"
        Me.ColReportSavedBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ColReportSavedBox.Name = "ColReportSavedBox"
        Me.ToolStripSeparator41.Name = "ToolStripSeparator41"
        Me.btnOption.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnOption.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SettingMakeDefault, Me.ToolStripSeparator45, Me.DelSetting})
        Me.btnOption.Image = My.Resources.Resources.EMIPART
        Me.btnOption.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnOption.Name = "btnOption"
        Me.btnOption.Text = "Option"
        Me.btnOption.ToolTipText = "Option For Selected Setting"
        Me.SettingMakeDefault.Name = "SettingMakeDefault"
        Me.SettingMakeDefault.Text = "Make Default"
        Me.ToolStripSeparator45.Name = "ToolStripSeparator45"
        Me.DelSetting.Name = "DelSetting"
        Me.DelSetting.Text = "Delete Selected Setting"
        Me.ToolStripSeparator42.Name = "ToolStripSeparator42"
        Me.ToolStripDDButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDDButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuSaveMakeDefaultSetting, Me.ToolStripSeparator44, Me.ComboSavedBox, Me.MenuOverwriteSetting, Me.ToolStripSeparator46})
        Me.ToolStripDDButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDDButton.Name = "ToolStripDDButton"
        Me.ToolStripDDButton.Text = "Save Setting"
        Me.MenuSaveMakeDefaultSetting.Image = My.Resources.Resources.save_tool
        Me.MenuSaveMakeDefaultSetting.Name = "MenuSaveMakeDefaultSetting"
        Me.MenuSaveMakeDefaultSetting.Text = "Save As New"
        Me.ToolStripSeparator44.Name = "ToolStripSeparator44"
        Me.ComboSavedBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboSavedBox.Name = "ComboSavedBox"
        Me.ComboSavedBox.ToolTipText = "Select Custom Setting To Overwrite"
        Me.MenuOverwriteSetting.Enabled = False
        Me.MenuOverwriteSetting.Image = My.Resources.Resources.Notebook_Save
        Me.MenuOverwriteSetting.Name = "MenuOverwriteSetting"
        Me.MenuOverwriteSetting.Text = "Save As Selected"
        Me.ToolStripSeparator46.Name = "ToolStripSeparator46"
        Me.ToolStripSeparator43.Name = "ToolStripSeparator43"
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Text = "                                          "
        Me.ToolStripContainer1.AllowDrop = True
        Me.ToolStripContainer1.BottomToolStripPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ToolStripContainer1.BottomToolStripPanel.Controls.Add(Me.SettingBox)
        Me.ToolStripContainer1.ContentPanel.AutoScroll = True
        Me.ToolStripContainer1.ContentPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Command3)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.UseDate2)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.UseDate1)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Command2)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.List1)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Combo2)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Frame2)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.MSHFlexGrid1)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.RichTextBox1)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Combo1)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Command1)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Label3)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Label4)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Label2)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Label1)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.pnlMenuArrangement)
        Me.ToolStripContainer1.ContentPanel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ToolStripContainer1.RightToolStripPanel.Controls.Add(Me.ToolBar)
        Me.ToolStripContainer1.TabIndex = 41
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.TabIndex = 16
        Me.Command3.TabStop = False
        Me.Command3.Text = "Tool&Bar"
        Me.Command3.UseVisualStyleBackColor = False
        Me.Command2.BackColor = System.Drawing.Color.Lime
        Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.TabIndex = 7
        Me.Command2.Text = "&Print / Preview"
        Me.Command2.UseVisualStyleBackColor = False
        Me.List1.Cursor = System.Windows.Forms.Cursors.Default
        Me.List1.Name = "List1"
        Me.List1.Sorted = True
        Me.List1.TabIndex = 13
        Me.List1.Visible = False
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.Command7)
        Me.Frame2.Controls.Add(Me.OptionButton2)
        Me.Frame2.Controls.Add(Me.OptionButton1)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.TabIndex = 11
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.RichTextBox1.TabIndex = 12
        Me.RichTextBox1.TabStop = False
        Me.RichTextBox1.Text = "RichTextBox1"
        Me.RichTextBox1.Visible = False
        Me.Command1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Command1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.TabIndex = 6
        Me.Command1.Text = "Re&Ject"
        Me.Command1.UseVisualStyleBackColor = False
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.TabIndex = 16
        Me.Label4.Visible = False
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.TabIndex = 14
        Me.Label2.Visible = False
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.TabIndex = 13
        Me.Label1.Visible = False
        Me.pnlMenuArrangement.BackgroundImage = My.Resources.Resources.rptBack
        Me.pnlMenuArrangement.Controls.Add(Me.PictureBox3)
        Me.pnlMenuArrangement.Controls.Add(Me.lblCallHelp)
        Me.pnlMenuArrangement.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pnlMenuArrangement.Name = "pnlMenuArrangement"
        Me.pnlMenuArrangement.TabIndex = 99
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Image = My.Resources.Resources.cms_faq
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.TabIndex = 1
        Me.PictureBox3.TabStop = False
        Me.lblCallHelp.AutoSize = True
        Me.lblCallHelp.BackColor = System.Drawing.Color.Transparent
        Me.lblCallHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCallHelp.ForeColor = System.Drawing.Color.Black
        Me.lblCallHelp.Name = "lblCallHelp"
        Me.lblCallHelp.TabIndex = 0
        Me.lblCallHelp.Text = "Help For Menu Arrangement"
        Me.ToolBar.BackColor = System.Drawing.Color.Transparent
        Me.ToolBar.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator48, Me.ToolStripBtnClose, Me.ToolStripSeparator290, Me.SplitBtnSort, Me.ToolStripSeparator300, Me.ToolStripSplitBtnExport, Me.ToolStripSeparator310, Me.ToolStripSplitBtnSearch, Me.ToolStripSeparator320, Me.ToolStripSplitBtnSetting, Me.ToolStripSeparator330, Me.ToolStripSplitBtnGrid, Me.ToolStripSeparator35, Me.ToolStripSplitBtnSTotal, Me.ToolStripSeparator36, Me.ToolStripSplitBtnFunction, Me.ToolStripSeparator39, Me.ToolStripBtnPrint, Me.ToolStripSeparator40, Me.ToolStripBtnMail, Me.ToolStripSeparator51, Me.ToolStripBtnExit})
        Me.ToolBar.Name = "ToolBar"
        Me.ToolBar.TabIndex = 25
        Me.ToolStripSeparator48.Name = "ToolStripSeparator48"
        Me.ToolStripBtnClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripBtnClose.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(129, Byte), Integer))
        Me.ToolStripBtnClose.Image = My.Resources.Resources.remove
        Me.ToolStripBtnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolStripBtnClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBtnClose.Name = "ToolStripBtnClose"
        Me.ToolStripBtnClose.Text = " Close "
        Me.ToolStripBtnClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolStripSeparator290.Name = "ToolStripSeparator290"
        Me.SplitBtnSort.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AscendingToolStripMenuItem, Me.DescendingToolStripMenuItem})
        Me.SplitBtnSort.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(129, Byte), Integer))
        Me.SplitBtnSort.Image = My.Resources.Resources.sort_tool
        Me.SplitBtnSort.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SplitBtnSort.Name = "SplitBtnSort"
        Me.SplitBtnSort.Text = "Sor&t"
        Me.SplitBtnSort.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.AscendingToolStripMenuItem.Name = "AscendingToolStripMenuItem"
        Me.AscendingToolStripMenuItem.Tag = "sortasc"
        Me.AscendingToolStripMenuItem.Text = "Ascending"
        Me.DescendingToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.DescendingToolStripMenuItem.Image = My.Resources.descending_tool
        Me.DescendingToolStripMenuItem.Name = "DescendingToolStripMenuItem"
        Me.DescendingToolStripMenuItem.Tag = "sortdesc"
        Me.DescendingToolStripMenuItem.Text = "Descending"
        Me.ToolStripSeparator300.Name = "ToolStripSeparator300"
        Me.ToolStripSplitBtnExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToExcelToolStripMenuItem, Me.ToWordToolStripMenuItem, Me.ToHTMLToolStripMenuItem, Me.ToPDFToolStripMenuItem})
        Me.ToolStripSplitBtnExport.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSplitBtnExport.Image = My.Resources.Export
        Me.ToolStripSplitBtnExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitBtnExport.Name = "ToolStripSplitBtnExport"
        Me.ToolStripSplitBtnExport.Text = "Export"
        Me.ToolStripSplitBtnExport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToExcelToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToExcelToolStripMenuItem.Image = My.Resources.excelExport
        Me.ToExcelToolStripMenuItem.Name = "ToExcelToolStripMenuItem"
        Me.ToExcelToolStripMenuItem.Tag = "excel"
        Me.ToExcelToolStripMenuItem.Text = "To Excel"
        Me.ToWordToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToWordToolStripMenuItem.Image = My.Resources.wordexport
        Me.ToWordToolStripMenuItem.Name = "ToWordToolStripMenuItem"
        Me.ToWordToolStripMenuItem.Tag = "word"
        Me.ToWordToolStripMenuItem.Text = "To Word"
        Me.ToHTMLToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToHTMLToolStripMenuItem.Image = My.Resources.html_tool
        Me.ToHTMLToolStripMenuItem.Name = "ToHTMLToolStripMenuItem"
        Me.ToHTMLToolStripMenuItem.Tag = "html"
        Me.ToHTMLToolStripMenuItem.Text = "To HTML"
        Me.ToPDFToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToPDFToolStripMenuItem.Image = My.Resources.pdf_tool
        Me.ToPDFToolStripMenuItem.Name = "ToPDFToolStripMenuItem"
        Me.ToPDFToolStripMenuItem.Tag = "pdf"
        Me.ToPDFToolStripMenuItem.Text = "To PDF"
        Me.ToolStripSeparator310.Name = "ToolStripSeparator310"
        Me.ToolStripSplitBtnSearch.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FindToolStripMenuItem, Me.ReplaceToolStripMenuItem})
        Me.ToolStripSplitBtnSearch.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSplitBtnSearch.Image = My.Resources.search_tool
        Me.ToolStripSplitBtnSearch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitBtnSearch.Name = "ToolStripSplitBtnSearch"
        Me.ToolStripSplitBtnSearch.Text = "Searc&h"
        Me.ToolStripSplitBtnSearch.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.FindToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.FindToolStripMenuItem.Image = My.Resources.find_tool
        Me.FindToolStripMenuItem.Name = "FindToolStripMenuItem"
        Me.FindToolStripMenuItem.Tag = "find"
        Me.FindToolStripMenuItem.Text = "Find"
        Me.ReplaceToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ReplaceToolStripMenuItem.Name = "ReplaceToolStripMenuItem"
        Me.ReplaceToolStripMenuItem.Tag = "replace"
        Me.ReplaceToolStripMenuItem.Text = "Replace"
        Me.ToolStripSeparator320.Name = "ToolStripSeparator320"
        Me.ToolStripSplitBtnSetting.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveDefaultColPosToolStripMenuItem, Me.GetDefaultColPosToolStripMenuItem})
        Me.ToolStripSplitBtnSetting.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSplitBtnSetting.Image = My.Resources.tools_tool
        Me.ToolStripSplitBtnSetting.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitBtnSetting.Name = "ToolStripSplitBtnSetting"
        Me.ToolStripSplitBtnSetting.Text = "C&ustom"
        Me.ToolStripSplitBtnSetting.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(127, Byte), Integer))
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.TabIndex = 15
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Combo2.AllowDrop = True
        Me.Combo2.BackColor = System.Drawing.SystemColors.Window
        Me.Combo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Combo2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo2.Name = "Combo2"
        Me.Combo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo2.Sorted = True
        Me.Combo2.TabIndex = 3
        Me.Combo2.Visible = False
        Me.Combo1.AllowDrop = True
        Me.Combo1.BackColor = System.Drawing.SystemColors.Window
        Me.Combo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Combo1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo1.Name = "Combo1"
        Me.Combo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo1.Sorted = True
        Me.Combo1.TabIndex = 2
        Me.Combo1.Visible = False
        Me.UseDate2.AllowPromptAsInput = False
        Me.UseDate2.Mask = "##/##/####"
        Me.UseDate2.Name = "UseDate2"
        Me.UseDate2.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.UseDate2.TabIndex = 1
        Me.UseDate2.TabStop = False
        Me.UseDate1.AllowPromptAsInput = False
        Me.UseDate1.Mask = "##/##/####"
        Me.UseDate1.Name = "UseDate1"
        Me.UseDate1.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.UseDate1.TabIndex = 0
        Me.UseDate1.TabStop = False
        Me.ToolBar.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.OptionButton1)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.OptionButton2)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Command7)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.ComboBox1)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Label5)
        Me.PopupMenuForm11.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PopupMenuOpenNew, Me.PopupMenuUnfreeze, Me.PopupMenuChangeDate, Me.PopupMenuCurrentReportPeriod})
        Me.Controls.Add(Me.ToolStripContainer1)
        'Form111New
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1101, 620)
        Me.Controls.Add(Me.MainMenu1)
        Me.MainMenuStrip = Me.MainMenu1
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Name = "Form111New"
        Me.Text = "Reports"
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolBar.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.ToolStripContainer1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
