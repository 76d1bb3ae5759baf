Partial Class Form111New

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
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
        Me.Command7.Text = "Command7"
        '
        'OptionButton2
        '
        Me.OptionButton2.Location = New System.Drawing.Point(12, 58)
        Me.OptionButton2.Size = New System.Drawing.Size(110, 20)
        Me.OptionButton2.Name = "OptionButton2"
        Me.OptionButton2.TabIndex = 5
        Me.OptionButton2.Text = "OptionButton2"
        '
        'OptionButton1
        '
        Me.OptionButton1.Location = New System.Drawing.Point(132, 58)
        Me.OptionButton1.Size = New System.Drawing.Size(110, 20)
        Me.OptionButton1.Name = "OptionButton1"
        Me.OptionButton1.TabIndex = 6
        Me.OptionButton1.Text = "OptionButton1"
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
        Me.Label3.Text = "Label3"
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
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuterritorycriticalprofitanalysis, Me.mnuinventoryhqtrstockhold, Me.mnuinventoryareastockhold, Me.mnuinventorySecondarySaleReportCompanyWise, Me.mnuinventoryDetail, Me.mnumonthly, Me.mnuproductledbyinv, Me.mnuterrtarget, Me.mnuterrstate, Me.mnumgtlist, Me.mnuanalyticalmsr, Me.mnuanalyticaloverallasm, Me.mnuanalyticalrsm, Me.mnuanalyticaloverallall, Me.mnuanalyticoverall, Me.mnuterranalysis, Me.mnuterritorycriticalanalysis, Me.RSMToolStripMenuItem, Me.ASMToolStripMenuItem, Me.MSRToolStripMenuItem, Me.HeirarchyToolStripMenuItem, Me.PopupMenuOpenNew, Me.PopupMenuUnfreeze, Me.PopupMenuChangeDate, Me.PopupMenuCurrentReportPeriod, Me.mnumgtcritical, Me.mnuterrhqtrbudget, Me.OutletTargetVsAchievementToolStripMenuItem, Me.SharingReportToolStripMenuItem1, Me.TargetReportToolStripMenuItem1, Me.MSRAnalysisToolStripMenuItem1, Me.ALLToolStripMenuItem1, Me.mnucriticaltargetmsr, Me.mnucriticaltargetasm, Me.mnuasmrsmdsmwise, Me.MasterReportToolStripMenuItem, Me.SaleToutPartyMonthlyMasterHQTRWiseReportToolStripMenuItem, Me.SaleToutHQTRMonthlyMasterReportToolStripMenuItem, Me.SaleToutAreaMonthlyMasterReportToolStripMenuItem, Me.TargetListingToolStripMenuItem, Me.MSRASMWISEToolStripMenuItem, Me.ToolStripBtnClose, Me.SplitBtnSort, Me.AscendingToolStripMenuItem, Me.DescendingToolStripMenuItem, Me.ToolStripSplitBtnExport, Me.ToExcelToolStripMenuItem, Me.ToWordToolStripMenuItem, Me.ToHTMLToolStripMenuItem, Me.ToPDFToolStripMenuItem, Me.ToolStripSplitBtnSearch, Me.FindToolStripMenuItem, Me.ReplaceToolStripMenuItem, Me.ToolStripSplitBtnSetting, Me.SaveDefaultColPosToolStripMenuItem, Me.GetDefaultColPosToolStripMenuItem, Me.ToolStripSplitBtnGrid, Me.EditableToolStripMenuItem, Me.SplitToolStripMenuItem, Me.FreezeToolStripMenuItem, Me.InsertRowToolStripMenuItem, Me.InsertColToolStripMenuItem, Me.RemoveRowToolStripMenuItem, Me.RemoveColToolStripMenuItem, Me.ToolStripSplitBtnSTotal, Me.SubTotalToolStripMenuItem, Me.ClearSubTotalToolStripMenuItem, Me.ToolStripSplitBtnFunction, Me.SUMRowToolStripMenuItem, Me.SUMColumnToolStripMenuItem, Me.MaxRowToolStripMenuItem, Me.MaxColumnToolStripMenuItem, Me.MinRowToolStripMenuItem, Me.MinColumnToolStripMenuItem, Me.ToolStripBtnPrint, Me.ToolStripBtnMail, Me.ToolStripBtnExit, Me.btnOption, Me.ToolStripDDButton, Me.ProductWiseToolStripMenuItem, Me.DSMToolStripMenuItem, Me.mnuFavorite, Me.mnuFrequent})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.AllowMerge = False
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(132, 114)
        Me.Label5.Size = New System.Drawing.Size(110, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Label5"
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
        Me.ToolBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.ToolStripLabel2})
        Me.ToolBar.Name = "ToolBar"
        '
        'ToolStripContainer1
        '
        Me.ToolStripContainer1.Location = New System.Drawing.Point(12, 142)
        Me.ToolStripContainer1.Size = New System.Drawing.Size(110, 60)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.BottomToolStripPanel.Controls.Add(Me.SettingBox)
        Me.SettingBox.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.SettingBox.Items.Add(Me.ColReportSavedBox)
        Me.SettingBox.Name = "SettingBox"
        Me.ColReportSavedBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ColReportSavedBox.Name = "ColReportSavedBox"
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
        Me.mnumgtlist.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnumgtlistall})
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
        Me.ASMToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ASMToolStripMenuItem1, Me.ASMToolStripMenuItem2, Me.ASMToolStripMenuItem3})
        '
        'mnumgtcriticalmsranalmsrTarget
        '
        Me.mnumgtcriticalmsranalmsrTarget.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnumgtcriticalmsranalmsrTargetAch})
        '
        'MSRToolStripMenuItem
        '
        Me.MSRToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MSRToolStripMenuItem1, Me.MSRToolStripMenuItem2})
        '
        'RSMToolStripMenuItem
        '
        Me.RSMToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RSMToolStripMenuItem1, Me.RSMToolStripMenuItem2})
        Me.mnuterritorycriticalanalysissamplehqtr.Name = "mnuterritorycriticalanalysissamplehqtr"
        Me.mnuterritorycriticalanalysissamplehqtr.Text = "Hqtr"
        Me.mnuterritorycriticalanalysissample.Name = "mnuterritorycriticalanalysissample"
        Me.mnuterritorycriticalanalysissample.Text = "Sample"
        Me.mnuterritorycriticalprofitanalysisheadqtr.Name = "mnuterritorycriticalprofitanalysisheadqtr"
        Me.mnuterritorycriticalprofitanalysisheadqtr.Text = "Headqtr"
        Me.mnuterritorycriticalprofitanalysisheadsalesexp.Name = "mnuterritorycriticalprofitanalysisheadsalesexp"
        Me.mnuterritorycriticalprofitanalysisheadsalesexp.Text = "Headsalesexp"
        Me.mnuterritorycriticalprofitanalysis.Name = "mnuterritorycriticalprofitanalysis"
        Me.mnuterritorycriticalprofitanalysis.Text = "Territorycriticalprofitanalysis"
        Me.mnuinventoryDetailallstockdetail.Name = "mnuinventoryDetailallstockdetail"
        Me.mnuinventoryDetailallstockdetail.Text = "Allstockdetail"
        Me.mnuinventoryDetailallstockdetailproductwise.Name = "mnuinventoryDetailallstockdetailproductwise"
        Me.mnuinventoryDetailallstockdetailproductwise.Text = "Productwise"
        Me.mnuinventoryDetailsecondary.Name = "mnuinventoryDetailsecondary"
        Me.mnuinventoryDetailsecondary.Text = "Secondary"
        Me.mnuinventoryhqtrstockhold.Name = "mnuinventoryhqtrstockhold"
        Me.mnuinventoryhqtrstockhold.Text = "Inventoryhqtrstockhold"
        Me.mnuinventoryareastockhold.Name = "mnuinventoryareastockhold"
        Me.mnuinventoryareastockhold.Text = "Inventoryareastockhold"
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
        Me.mnuproductledbyinv.Text = "Productledbyinv"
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
        Me.mnuterrtarget.Text = "Terrtarget"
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
        Me.mnuterrstate.Text = "Terrstate"
        Me.mnuterranalysisPrhqtr.Name = "mnuterranalysisPrhqtr"
        Me.mnuterranalysisPrhqtr.Text = "Prhqtr"
        Me.mnumgtlistall.Name = "mnumgtlistall"
        Me.mnumgtlistall.Text = "All"
        Me.mnumgtlist.Name = "mnumgtlist"
        Me.mnumgtlist.Text = "Mgtlist"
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
        Me.mnuanalyticoverall.Text = "Analyticoverall"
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
        Me.mnuterranalysis.Text = "Terranalysis"
        Me.mnuterritorycriticalanalysis.Name = "mnuterritorycriticalanalysis"
        Me.mnuterritorycriticalanalysis.Text = "Territorycriticalanalysis"
        Me.RSMToolStripMenuItem.Name = "RSMToolStripMenuItem"
        Me.RSMToolStripMenuItem.Text = "RSMTool Strip Menu Item"
        Me.ASMToolStripMenuItem.Name = "ASMToolStripMenuItem"
        Me.ASMToolStripMenuItem.Text = "ASMTool Strip Menu Item"
        Me.MSRToolStripMenuItem.Name = "MSRToolStripMenuItem"
        Me.MSRToolStripMenuItem.Text = "MSRTool Strip Menu Item"
        Me.HeirarchyToolStripMenuItem.Name = "HeirarchyToolStripMenuItem"
        Me.HeirarchyToolStripMenuItem.Text = "Heirarchy Tool Strip Menu Item"
        Me.PopupMenuOpenNew.Name = "PopupMenuOpenNew"
        Me.PopupMenuOpenNew.Text = "Popup Menu Open New"
        Me.PopupMenuUnfreeze.Name = "PopupMenuUnfreeze"
        Me.PopupMenuUnfreeze.Text = "Popup Menu Unfreeze"
        Me.PopupMenuChangeDate.Name = "PopupMenuChangeDate"
        Me.PopupMenuChangeDate.Text = "Popup Menu Change Date"
        Me.PopupMenuCurrentReportPeriod.Name = "PopupMenuCurrentReportPeriod"
        Me.PopupMenuCurrentReportPeriod.Text = "Popup Menu Current Report Period"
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
        Me.mnuterrhqtrbudget.Text = "Terrhqtrbudget"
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
        Me.OutletTargetVsAchievementToolStripMenuItem.Text = "Outlet Target Vs Achievement Tool Strip Menu Item"
        Me.SharingReportToolStripMenuItem1.Name = "SharingReportToolStripMenuItem1"
        Me.SharingReportToolStripMenuItem1.Text = "Sharing Report Tool Strip Menu Item1"
        Me.TargetReportToolStripMenuItem1.Name = "TargetReportToolStripMenuItem1"
        Me.TargetReportToolStripMenuItem1.Text = "Target Report Tool Strip Menu Item1"
        Me.MSRAnalysisToolStripMenuItem1.Name = "MSRAnalysisToolStripMenuItem1"
        Me.MSRAnalysisToolStripMenuItem1.Text = "MSRAnalysis Tool Strip Menu Item1"
        Me.ASMToolStripMenuItem1.Name = "ASMToolStripMenuItem1"
        Me.ASMToolStripMenuItem1.Text = "1"
        Me.ALLToolStripMenuItem1.Name = "ALLToolStripMenuItem1"
        Me.ALLToolStripMenuItem1.Text = "ALLTool Strip Menu Item1"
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
        Me.MasterReportToolStripMenuItem.Text = "Master Report Tool Strip Menu Item"
        Me.SaleToutPartyMonthlyMasterHQTRWiseReportToolStripMenuItem.Name = "SaleToutPartyMonthlyMasterHQTRWiseReportToolStripMenuItem"
        Me.SaleToutPartyMonthlyMasterHQTRWiseReportToolStripMenuItem.Text = "Sale Tout Party Monthly Master HQTRWise Report Tool Strip Menu Item"
        Me.SaleToutHQTRMonthlyMasterReportToolStripMenuItem.Name = "SaleToutHQTRMonthlyMasterReportToolStripMenuItem"
        Me.SaleToutHQTRMonthlyMasterReportToolStripMenuItem.Text = "Sale Tout HQTRMonthly Master Report Tool Strip Menu Item"
        Me.SaleToutAreaMonthlyMasterReportToolStripMenuItem.Name = "SaleToutAreaMonthlyMasterReportToolStripMenuItem"
        Me.SaleToutAreaMonthlyMasterReportToolStripMenuItem.Text = "Sale Tout Area Monthly Master Report Tool Strip Menu Item"
        Me.TargetListingToolStripMenuItem.Name = "TargetListingToolStripMenuItem"
        Me.TargetListingToolStripMenuItem.Text = "Target Listing Tool Strip Menu Item"
        Me.MSRToolStripMenuItem1.Name = "MSRToolStripMenuItem1"
        Me.MSRToolStripMenuItem1.Text = "1"
        Me.ASMToolStripMenuItem2.Name = "ASMToolStripMenuItem2"
        Me.ASMToolStripMenuItem2.Text = "2"
        Me.MSRASMWISEToolStripMenuItem.Name = "MSRASMWISEToolStripMenuItem"
        Me.MSRASMWISEToolStripMenuItem.Text = "MSRASMWISETool Strip Menu Item"
        Me.RSMToolStripMenuItem1.Name = "RSMToolStripMenuItem1"
        Me.RSMToolStripMenuItem1.Text = "1"
        Me.ToolStripBtnClose.Name = "ToolStripBtnClose"
        Me.ToolStripBtnClose.Text = "Tool Strip Btn Close"
        Me.SplitBtnSort.Name = "SplitBtnSort"
        Me.SplitBtnSort.Text = "Split Btn Sort"
        Me.AscendingToolStripMenuItem.Name = "AscendingToolStripMenuItem"
        Me.AscendingToolStripMenuItem.Text = "Ascending Tool Strip Menu Item"
        Me.DescendingToolStripMenuItem.Name = "DescendingToolStripMenuItem"
        Me.DescendingToolStripMenuItem.Text = "Descending Tool Strip Menu Item"
        Me.ToolStripSplitBtnExport.Name = "ToolStripSplitBtnExport"
        Me.ToolStripSplitBtnExport.Text = "Tool Strip Split Btn Export"
        Me.ToExcelToolStripMenuItem.Name = "ToExcelToolStripMenuItem"
        Me.ToExcelToolStripMenuItem.Text = "To Excel Tool Strip Menu Item"
        Me.ToWordToolStripMenuItem.Name = "ToWordToolStripMenuItem"
        Me.ToWordToolStripMenuItem.Text = "To Word Tool Strip Menu Item"
        Me.ToHTMLToolStripMenuItem.Name = "ToHTMLToolStripMenuItem"
        Me.ToHTMLToolStripMenuItem.Text = "To HTMLTool Strip Menu Item"
        Me.ToPDFToolStripMenuItem.Name = "ToPDFToolStripMenuItem"
        Me.ToPDFToolStripMenuItem.Text = "To PDFTool Strip Menu Item"
        Me.ToolStripSplitBtnSearch.Name = "ToolStripSplitBtnSearch"
        Me.ToolStripSplitBtnSearch.Text = "Tool Strip Split Btn Search"
        Me.FindToolStripMenuItem.Name = "FindToolStripMenuItem"
        Me.FindToolStripMenuItem.Text = "Find Tool Strip Menu Item"
        Me.ReplaceToolStripMenuItem.Name = "ReplaceToolStripMenuItem"
        Me.ReplaceToolStripMenuItem.Text = "Replace Tool Strip Menu Item"
        Me.ToolStripSplitBtnSetting.Name = "ToolStripSplitBtnSetting"
        Me.ToolStripSplitBtnSetting.Text = "Tool Strip Split Btn Setting"
        Me.SaveDefaultColPosToolStripMenuItem.Name = "SaveDefaultColPosToolStripMenuItem"
        Me.SaveDefaultColPosToolStripMenuItem.Text = "Save Default Col Pos Tool Strip Menu Item"
        Me.GetDefaultColPosToolStripMenuItem.Name = "GetDefaultColPosToolStripMenuItem"
        Me.GetDefaultColPosToolStripMenuItem.Text = "Get Default Col Pos Tool Strip Menu Item"
        Me.ToolStripSplitBtnGrid.Name = "ToolStripSplitBtnGrid"
        Me.ToolStripSplitBtnGrid.Text = "Tool Strip Split Btn Grid"
        Me.EditableToolStripMenuItem.Name = "EditableToolStripMenuItem"
        Me.EditableToolStripMenuItem.Text = "Editable Tool Strip Menu Item"
        Me.SplitToolStripMenuItem.Name = "SplitToolStripMenuItem"
        Me.SplitToolStripMenuItem.Text = "Split Tool Strip Menu Item"
        Me.FreezeToolStripMenuItem.Name = "FreezeToolStripMenuItem"
        Me.FreezeToolStripMenuItem.Text = "Freeze Tool Strip Menu Item"
        Me.InsertRowToolStripMenuItem.Name = "InsertRowToolStripMenuItem"
        Me.InsertRowToolStripMenuItem.Text = "Insert Row Tool Strip Menu Item"
        Me.InsertColToolStripMenuItem.Name = "InsertColToolStripMenuItem"
        Me.InsertColToolStripMenuItem.Text = "Insert Col Tool Strip Menu Item"
        Me.RemoveRowToolStripMenuItem.Name = "RemoveRowToolStripMenuItem"
        Me.RemoveRowToolStripMenuItem.Text = "Remove Row Tool Strip Menu Item"
        Me.RemoveColToolStripMenuItem.Name = "RemoveColToolStripMenuItem"
        Me.RemoveColToolStripMenuItem.Text = "Remove Col Tool Strip Menu Item"
        Me.ToolStripSplitBtnSTotal.Name = "ToolStripSplitBtnSTotal"
        Me.ToolStripSplitBtnSTotal.Text = "Tool Strip Split Btn STotal"
        Me.SubTotalToolStripMenuItem.Name = "SubTotalToolStripMenuItem"
        Me.SubTotalToolStripMenuItem.Text = "Sub Total Tool Strip Menu Item"
        Me.ClearSubTotalToolStripMenuItem.Name = "ClearSubTotalToolStripMenuItem"
        Me.ClearSubTotalToolStripMenuItem.Text = "Clear Sub Total Tool Strip Menu Item"
        Me.ToolStripSplitBtnFunction.Name = "ToolStripSplitBtnFunction"
        Me.ToolStripSplitBtnFunction.Text = "Tool Strip Split Btn Function"
        Me.SUMRowToolStripMenuItem.Name = "SUMRowToolStripMenuItem"
        Me.SUMRowToolStripMenuItem.Text = "SUMRow Tool Strip Menu Item"
        Me.SUMColumnToolStripMenuItem.Name = "SUMColumnToolStripMenuItem"
        Me.SUMColumnToolStripMenuItem.Text = "SUMColumn Tool Strip Menu Item"
        Me.MaxRowToolStripMenuItem.Name = "MaxRowToolStripMenuItem"
        Me.MaxRowToolStripMenuItem.Text = "Max Row Tool Strip Menu Item"
        Me.MaxColumnToolStripMenuItem.Name = "MaxColumnToolStripMenuItem"
        Me.MaxColumnToolStripMenuItem.Text = "Max Column Tool Strip Menu Item"
        Me.MinRowToolStripMenuItem.Name = "MinRowToolStripMenuItem"
        Me.MinRowToolStripMenuItem.Text = "Min Row Tool Strip Menu Item"
        Me.MinColumnToolStripMenuItem.Name = "MinColumnToolStripMenuItem"
        Me.MinColumnToolStripMenuItem.Text = "Min Column Tool Strip Menu Item"
        Me.ToolStripBtnPrint.Name = "ToolStripBtnPrint"
        Me.ToolStripBtnPrint.Text = "Tool Strip Btn Print"
        Me.ToolStripBtnMail.Name = "ToolStripBtnMail"
        Me.ToolStripBtnMail.Text = "Tool Strip Btn Mail"
        Me.ToolStripBtnExit.Name = "ToolStripBtnExit"
        Me.ToolStripBtnExit.Text = "Tool Strip Btn Exit"
        Me.btnOption.Name = "btnOption"
        Me.btnOption.Text = "Btn Option"
        Me.ToolStripDDButton.Name = "ToolStripDDButton"
        Me.ToolStripDDButton.Text = "Tool Strip DDButton"
        Me.ProductWiseToolStripMenuItem.Name = "ProductWiseToolStripMenuItem"
        Me.ProductWiseToolStripMenuItem.Text = "Product Wise Tool Strip Menu Item"
        Me.MSRToolStripMenuItem2.Name = "MSRToolStripMenuItem2"
        Me.MSRToolStripMenuItem2.Text = "2"
        Me.ASMToolStripMenuItem3.Name = "ASMToolStripMenuItem3"
        Me.ASMToolStripMenuItem3.Text = "3"
        Me.RSMToolStripMenuItem2.Name = "RSMToolStripMenuItem2"
        Me.RSMToolStripMenuItem2.Text = "2"
        Me.DSMToolStripMenuItem.Name = "DSMToolStripMenuItem"
        Me.DSMToolStripMenuItem.Text = "DSMTool Strip Menu Item"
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
        Me.ToolStripSeparator48.Name = "ToolStripSeparator48"
        Me.ToolStripSeparator290.Name = "ToolStripSeparator290"
        Me.ToolStripSeparator300.Name = "ToolStripSeparator300"
        Me.ToolStripSeparator310.Name = "ToolStripSeparator310"
        Me.ToolStripSeparator320.Name = "ToolStripSeparator320"
        Me.ToolStripSeparator330.Name = "ToolStripSeparator330"
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        Me.ToolStripSeparator37.Name = "ToolStripSeparator37"
        Me.ToolStripSeparator38.Name = "ToolStripSeparator38"
        Me.ToolStripSeparator39.Name = "ToolStripSeparator39"
        Me.ToolStripSeparator40.Name = "ToolStripSeparator40"
        Me.ToolStripSeparator51.Name = "ToolStripSeparator51"
        Me.ToolStripSeparator47.Name = "ToolStripSeparator47"
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripSeparator41.Name = "ToolStripSeparator41"
        Me.ToolStripSeparator45.Name = "ToolStripSeparator45"
        Me.ToolStripSeparator42.Name = "ToolStripSeparator42"
        Me.ToolStripSeparator44.Name = "ToolStripSeparator44"
        Me.ToolStripSeparator46.Name = "ToolStripSeparator46"
        Me.ToolStripSeparator43.Name = "ToolStripSeparator43"
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        '
        'Form111New
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(790, 382)
        Me.Controls.Add(Me.MSHFlexGrid1)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Controls.Add(Me.ToolBar)
        Me.Controls.Add(Me.lblCallHelp)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.pnlMenuArrangement)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.MainMenu1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.UseDate1)
        Me.Controls.Add(Me.UseDate2)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Combo1)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.OptionButton1)
        Me.Controls.Add(Me.OptionButton2)
        Me.Controls.Add(Me.Command7)
        Me.Controls.Add(Me.Combo2)
        Me.Controls.Add(Me.List1)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command3)
        Me.MainMenuStrip = Me.MainMenu1
        Me.AutoScroll = True
        Me.Name = "Form111New"
        Me.Text = "Reports"
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
