Partial Class Form111

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.mnumgtcriticalmsranalsalary = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalmsranalmsrTarget = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalmsranalmsrsalecredit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalmsranalprojection = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalmsranalmsrcollection = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalmsranalmsrTargetAch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuasmrsmdsmwise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalmsranal = New System.Windows.Forms.ToolStripMenuItem()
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
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.List1 = New System.Windows.Forms.CheckedListBox()
        Me.Command7 = New System.Windows.Forms.Button()
        Me.OptionButton2 = New System.Windows.Forms.RadioButton()
        Me.OptionButton1 = New System.Windows.Forms.RadioButton()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.UseDate2 = New System.Windows.Forms.MaskedTextBox()
        Me.UseDate1 = New System.Windows.Forms.MaskedTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.mnu2productdetail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2productdetaildescription = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2Partydetail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2saletype = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2Eplan = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2Mgtheirarchy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2Msrrate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2HeadQtrprodplan = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2mas = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2enttarent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2dataenttarmodi = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2datatardel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2enttar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2datainvent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2datainvmodi = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2datainvedel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2datainv = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2datapartyshaent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2datapartyshamodi = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2datapartyshadel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtpartycarry = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2datapartysha = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2dataSampleallocate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2datalrentry = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2datafooterparty = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2checklist = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2datamsrgift = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2dataheadtarget = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2datamgthierarchyshare = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2datapartyinventory = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysissamplestatewise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysisByBillMgt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysisByProdMgt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysissampleheadallocat = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterritorycriticalanalysissamplestate = New System.Windows.Forms.ToolStripMenuItem()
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
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.SettingBox = New System.Windows.Forms.GroupBox()
        Me.DelSetting = New System.Windows.Forms.Button()
        Me.SettingMakeDefault = New System.Windows.Forms.CheckBox()
        Me.ColReportSavedBox = New System.Windows.Forms.CheckedListBox()
        Me.mnuterrstatelr = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterrstatesaletype = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterrstatesaletypecoll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterrstatesaletypeoutstanding = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterrstate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuterranalysisPrhqtr = New System.Windows.Forms.ToolStripMenuItem()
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
        Me.Combo2 = New System.Windows.Forms.ComboBox()
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Combo1 = New System.Windows.Forms.ComboBox()
        Me.mnu2MsrSaleTransfer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu2ent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtlistall = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptmgtlistshareasm = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptmgtlistshareall = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptmgtlistshare = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtlisttarget = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtlist = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnucriticaltargetmsr = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnucriticaltargetasm = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnucriticaltargetrpt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalprodmsr = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalprodasm = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalprodrsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalproddsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalprod = New System.Windows.Forms.ToolStripMenuItem()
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
        Me.mnumgtcriticalmsroutstandingoveralldetail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalmsrperformancecopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalmsranalratio = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnumgtcriticalmsranalgift = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.OutletTargetVsAchievementToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Command3
        '
        Me.Command3.Location = New System.Drawing.Point(12, 30)
        Me.Command3.Size = New System.Drawing.Size(110, 20)
        Me.Command3.Name = "Command3"
        Me.Command3.TabIndex = 0
        Me.Command3.Text = "Tool&Bar"
        '
        'Command2
        '
        Me.Command2.Location = New System.Drawing.Point(132, 30)
        Me.Command2.Size = New System.Drawing.Size(110, 20)
        Me.Command2.Name = "Command2"
        Me.Command2.TabIndex = 1
        Me.Command2.Text = "&Print / Preview"
        '
        'List1
        '
        Me.List1.Location = New System.Drawing.Point(252, 30)
        Me.List1.Size = New System.Drawing.Size(200, 60)
        Me.List1.Name = "List1"
        Me.List1.TabIndex = 2
        '
        'Command7
        '
        Me.Command7.Location = New System.Drawing.Point(462, 30)
        Me.Command7.Size = New System.Drawing.Size(110, 20)
        Me.Command7.Name = "Command7"
        Me.Command7.TabIndex = 3
        Me.Command7.Text = "Sort"
        '
        'OptionButton2
        '
        Me.OptionButton2.Location = New System.Drawing.Point(582, 30)
        Me.OptionButton2.Size = New System.Drawing.Size(110, 20)
        Me.OptionButton2.Name = "OptionButton2"
        Me.OptionButton2.TabIndex = 4
        Me.OptionButton2.Text = "DES"
        '
        'OptionButton1
        '
        Me.OptionButton1.Location = New System.Drawing.Point(12, 58)
        Me.OptionButton1.Size = New System.Drawing.Size(110, 20)
        Me.OptionButton1.Name = "OptionButton1"
        Me.OptionButton1.TabIndex = 5
        Me.OptionButton1.Text = "ASC"
        '
        'Frame2
        '
        Me.Frame2.Location = New System.Drawing.Point(132, 58)
        Me.Frame2.Size = New System.Drawing.Size(110, 60)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Text = "Frame2"
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Location = New System.Drawing.Point(252, 58)
        Me.RichTextBox1.Size = New System.Drawing.Size(200, 60)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.TabIndex = 6
        '
        'Command1
        '
        Me.Command1.Location = New System.Drawing.Point(462, 58)
        Me.Command1.Size = New System.Drawing.Size(110, 20)
        Me.Command1.Name = "Command1"
        Me.Command1.TabIndex = 7
        Me.Command1.Text = "Re&Ject"
        '
        'UseDate2
        '
        Me.UseDate2.Location = New System.Drawing.Point(582, 58)
        Me.UseDate2.Size = New System.Drawing.Size(110, 20)
        Me.UseDate2.Name = "UseDate2"
        Me.UseDate2.TabIndex = 8
        '
        'UseDate1
        '
        Me.UseDate1.Location = New System.Drawing.Point(12, 86)
        Me.UseDate1.Size = New System.Drawing.Size(110, 20)
        Me.UseDate1.Name = "UseDate1"
        Me.UseDate1.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(132, 86)
        Me.Label4.Size = New System.Drawing.Size(110, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Visible = False
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(252, 86)
        Me.Label3.Size = New System.Drawing.Size(110, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(372, 86)
        Me.Label2.Size = New System.Drawing.Size(110, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Visible = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(492, 86)
        Me.Label1.Size = New System.Drawing.Size(110, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Visible = False
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(612, 86)
        Me.Label5.Size = New System.Drawing.Size(110, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = ""
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(12, 114)
        Me.ComboBox1.Size = New System.Drawing.Size(110, 20)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.TabIndex = 10
        '
        'SettingBox
        '
        Me.SettingBox.Location = New System.Drawing.Point(132, 114)
        Me.SettingBox.Size = New System.Drawing.Size(110, 60)
        Me.SettingBox.Name = "SettingBox"
        Me.SettingBox.Text = "SettingBox"
        '
        'DelSetting
        '
        Me.DelSetting.Location = New System.Drawing.Point(252, 114)
        Me.DelSetting.Size = New System.Drawing.Size(110, 20)
        Me.DelSetting.Name = "DelSetting"
        Me.DelSetting.TabIndex = 11
        Me.DelSetting.Text = "DelSetting"
        '
        'SettingMakeDefault
        '
        Me.SettingMakeDefault.Location = New System.Drawing.Point(372, 114)
        Me.SettingMakeDefault.Size = New System.Drawing.Size(110, 20)
        Me.SettingMakeDefault.Name = "SettingMakeDefault"
        Me.SettingMakeDefault.TabIndex = 12
        Me.SettingMakeDefault.Text = "SettingMakeDefault"
        '
        'ColReportSavedBox
        '
        Me.ColReportSavedBox.Location = New System.Drawing.Point(492, 114)
        Me.ColReportSavedBox.Size = New System.Drawing.Size(200, 60)
        Me.ColReportSavedBox.Name = "ColReportSavedBox"
        Me.ColReportSavedBox.TabIndex = 13
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuasmrsmdsmwise, Me.mnumgtcritical, Me.mnuterrhqtrbudget, Me.mnu2productdetail, Me.mnu2Partydetail, Me.mnu2saletype, Me.mnu2Eplan, Me.mnu2Mgtheirarchy, Me.mnu2Msrrate, Me.mnu2HeadQtrprodplan, Me.mnu2mas, Me.mnu2dataenttarmodi, Me.mnu2datatardel, Me.mnu2datainv, Me.mnumgtpartycarry, Me.mnu2datapartysha, Me.mnu2dataSampleallocate, Me.mnu2datalrentry, Me.mnu2datafooterparty, Me.mnu2checklist, Me.mnu2datamsrgift, Me.mnu2dataheadtarget, Me.mnu2datamgthierarchyshare, Me.mnu2datapartyinventory, Me.mnuterritorycriticalprofitanalysis, Me.mnuinventoryhqtrstockhold, Me.mnuinventoryareastockhold, Me.mnuinventorySecondarySaleReportCompanyWise, Me.mnuinventoryDetail, Me.mnumonthly, Me.mnuproductledbyinv, Me.mnuterrtarget, Me.mnuterrstate, Me.mnuterranalysis, Me.mnuterritorycriticalanalysis, Me.mnu2MsrSaleTransfer, Me.mnu2ent, Me.mnurptmgtlistshare, Me.mnumgtlist, Me.mnucriticaltargetmsr, Me.mnucriticaltargetasm, Me.mnucriticaltargetrpt, Me.mnuanalyticalmsr, Me.mnuanalyticaloverallasm, Me.mnuanalyticalrsm, Me.mnuanalyticaloverallall, Me.mnuanalyticoverall, Me.OutletTargetVsAchievementToolStripMenuItem})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        '
        'Combo2
        '
        Me.Combo2.Location = New System.Drawing.Point(12, 182)
        Me.Combo2.Size = New System.Drawing.Size(110, 20)
        Me.Combo2.Name = "Combo2"
        Me.Combo2.TabIndex = 14
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.TabIndex = 15
        '
        'Combo1
        '
        Me.Combo1.Location = New System.Drawing.Point(132, 182)
        Me.Combo1.Size = New System.Drawing.Size(110, 20)
        Me.Combo1.Name = "Combo1"
        Me.Combo1.TabIndex = 16
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(12, 222)
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(760, 180)
        '
        'mnumgtcriticalmsranal
        '
        Me.mnumgtcriticalmsranal.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnumgtcriticalmsranalsalary, Me.mnumgtcriticalmsranalmsrTarget, Me.mnumgtcriticalmsranalmsrsalecredit, Me.mnumgtcriticalmsranalprojection, Me.mnumgtcriticalmsranalmsrcollection, Me.mnumgtcriticalmsranalratio, Me.mnumgtcriticalmsranalgift})
        '
        'mnumgtcriticalmsranalmsrTarget
        '
        Me.mnumgtcriticalmsranalmsrTarget.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnumgtcriticalmsranalmsrTargetAch})
        '
        'mnumgtcritical
        '
        Me.mnumgtcritical.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnumgtcriticalmsranal, Me.mnumgtcriticalprod, Me.mnumgtcriticalbill, Me.mnumgtcriticalbyentity, Me.mnumgtcriticalmonthly, Me.mnumgtcriticaloverallbyprod, Me.mnumgtcriticalmsrcollection, Me.mnumgtcriticalmsroutstanding, Me.mnumgtcriticalmsrperformancecopy})
        '
        'mnuterritorycriticalanalysispast
        '
        Me.mnuterritorycriticalanalysispast.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuterritorycriticalanalysispasthead, Me.mnuterritorycriticalanalysispastarea})
        '
        'mnuterritorycriticalanalysis
        '
        Me.mnuterritorycriticalanalysis.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuterritorycriticalanalysispast, Me.mnuterritorycriticalanalysiscontribution, Me.mnuterritorycriticalanalysisterritory, Me.mnuterritorycriticalanalysiscomp, Me.mnuterritorycriticalanalysisoverall, Me.mnuterritorycriticalanalysisByBillMgt, Me.mnuterritorycriticalanalysisByProdMgt, Me.mnuterritorycriticalanalysissample})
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
        'mnuterritorycriticalanalysissample
        '
        Me.mnuterritorycriticalanalysissample.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuterritorycriticalanalysissamplehead, Me.mnuterritorycriticalanalysissamplearea, Me.mnuterritorycriticalanalysissamplestate, Me.mnuterritorycriticalanalysissamplehqtr})
        '
        'mnu2productdetail
        '
        Me.mnu2productdetail.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu2productdetaildescription})
        '
        'mnu2enttar
        '
        Me.mnu2enttar.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu2enttarent})
        '
        'mnu2ent
        '
        Me.mnu2ent.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu2enttar})
        '
        'mnu2datainv
        '
        Me.mnu2datainv.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu2datainvent, Me.mnu2datainvmodi, Me.mnu2datainvedel})
        '
        'mnu2datapartysha
        '
        Me.mnu2datapartysha.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu2datapartyshaent, Me.mnu2datapartyshamodi, Me.mnu2datapartyshadel})
        '
        'mnuterritorycriticalanalysissamplestate
        '
        Me.mnuterritorycriticalanalysissamplestate.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuterritorycriticalanalysissamplestatewise})
        '
        'mnuterritorycriticalanalysissamplehead
        '
        Me.mnuterritorycriticalanalysissamplehead.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuterritorycriticalanalysissampleheadallocat})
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
        'mnuterranalysisTgt
        '
        Me.mnuterranalysisTgt.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuterranalysisTgtmonthly})
        '
        'mnuterranalysisTgtmonthly
        '
        Me.mnuterranalysisTgtmonthly.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuterranalysisTgtmonthlyhqtr})
        '
        'mnumgtlist
        '
        Me.mnumgtlist.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnumgtlistall, Me.mnumgtlisttarget})
        '
        'mnurptmgtlistshare
        '
        Me.mnurptmgtlistshare.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptmgtlistshareasm, Me.mnurptmgtlistshareall})
        '
        'mnumgtcriticalprod
        '
        Me.mnumgtcriticalprod.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnumgtcriticalprodmsr, Me.mnumgtcriticalprodasm, Me.mnumgtcriticalprodrsm, Me.mnumgtcriticalproddsm})
        '
        'mnumgtcriticalbill
        '
        Me.mnumgtcriticalbill.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnumgtcriticalbillmsr, Me.mnumgtcriticalbillasm})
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
        'mnumgtcriticalmsroutstandingoverall
        '
        Me.mnumgtcriticalmsroutstandingoverall.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnumgtcriticalmsroutstandingoveralldetail})
        Me.mnumgtcriticalmsranalsalary.Name = "mnumgtcriticalmsranalsalary"
        Me.mnumgtcriticalmsranalsalary.Text = "Salary"
        Me.mnumgtcriticalmsranalmsrTarget.Name = "mnumgtcriticalmsranalmsrTarget"
        Me.mnumgtcriticalmsranalmsrTarget.Text = "Msr Target"
        Me.mnumgtcriticalmsranalmsrsalecredit.Name = "mnumgtcriticalmsranalmsrsalecredit"
        Me.mnumgtcriticalmsranalmsrsalecredit.Text = "Msrsalecredit"
        Me.mnumgtcriticalmsranalprojection.Name = "mnumgtcriticalmsranalprojection"
        Me.mnumgtcriticalmsranalprojection.Text = "Projection"
        Me.mnumgtcriticalmsranalmsrcollection.Name = "mnumgtcriticalmsranalmsrcollection"
        Me.mnumgtcriticalmsranalmsrcollection.Text = "Msrcollection"
        Me.mnumgtcriticalmsranalmsrTargetAch.Name = "mnumgtcriticalmsranalmsrTargetAch"
        Me.mnumgtcriticalmsranalmsrTargetAch.Text = "Ach"
        Me.mnuasmrsmdsmwise.Name = "mnuasmrsmdsmwise"
        Me.mnuasmrsmdsmwise.Text = "Asmrsmdsmwise"
        Me.mnumgtcriticalmsranal.Name = "mnumgtcriticalmsranal"
        Me.mnumgtcriticalmsranal.Text = "Msranal"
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
        Me.mnu2productdetail.Name = "mnu2productdetail"
        Me.mnu2productdetail.Text = "2productdetail"
        Me.mnu2productdetaildescription.Name = "mnu2productdetaildescription"
        Me.mnu2productdetaildescription.Text = "Description"
        Me.mnu2Partydetail.Name = "mnu2Partydetail"
        Me.mnu2Partydetail.Text = "2Partydetail"
        Me.mnu2saletype.Name = "mnu2saletype"
        Me.mnu2saletype.Text = "2saletype"
        Me.mnu2Eplan.Name = "mnu2Eplan"
        Me.mnu2Eplan.Text = "2Eplan"
        Me.mnu2Mgtheirarchy.Name = "mnu2Mgtheirarchy"
        Me.mnu2Mgtheirarchy.Text = "2Mgtheirarchy"
        Me.mnu2Msrrate.Name = "mnu2Msrrate"
        Me.mnu2Msrrate.Text = "2Msrrate"
        Me.mnu2HeadQtrprodplan.Name = "mnu2HeadQtrprodplan"
        Me.mnu2HeadQtrprodplan.Text = "2Head Qtrprodplan"
        Me.mnu2mas.Name = "mnu2mas"
        Me.mnu2mas.Text = "2mas"
        Me.mnu2enttarent.Name = "mnu2enttarent"
        Me.mnu2enttarent.Text = "Ent"
        Me.mnu2dataenttarmodi.Name = "mnu2dataenttarmodi"
        Me.mnu2dataenttarmodi.Text = "2dataenttarmodi"
        Me.mnu2datatardel.Name = "mnu2datatardel"
        Me.mnu2datatardel.Text = "2datatardel"
        Me.mnu2enttar.Name = "mnu2enttar"
        Me.mnu2enttar.Text = "Tar"
        Me.mnu2datainvent.Name = "mnu2datainvent"
        Me.mnu2datainvent.Text = "Ent"
        Me.mnu2datainvmodi.Name = "mnu2datainvmodi"
        Me.mnu2datainvmodi.Text = "Modi"
        Me.mnu2datainvedel.Name = "mnu2datainvedel"
        Me.mnu2datainvedel.Text = "Edel"
        Me.mnu2datainv.Name = "mnu2datainv"
        Me.mnu2datainv.Text = "2datainv"
        Me.mnu2datapartyshaent.Name = "mnu2datapartyshaent"
        Me.mnu2datapartyshaent.Text = "Ent"
        Me.mnu2datapartyshamodi.Name = "mnu2datapartyshamodi"
        Me.mnu2datapartyshamodi.Text = "Modi"
        Me.mnu2datapartyshadel.Name = "mnu2datapartyshadel"
        Me.mnu2datapartyshadel.Text = "Del"
        Me.mnumgtpartycarry.Name = "mnumgtpartycarry"
        Me.mnumgtpartycarry.Text = "Mgtpartycarry"
        Me.mnu2datapartysha.Name = "mnu2datapartysha"
        Me.mnu2datapartysha.Text = "2datapartysha"
        Me.mnu2dataSampleallocate.Name = "mnu2dataSampleallocate"
        Me.mnu2dataSampleallocate.Text = "2data Sampleallocate"
        Me.mnu2datalrentry.Name = "mnu2datalrentry"
        Me.mnu2datalrentry.Text = "2datalrentry"
        Me.mnu2datafooterparty.Name = "mnu2datafooterparty"
        Me.mnu2datafooterparty.Text = "2datafooterparty"
        Me.mnu2checklist.Name = "mnu2checklist"
        Me.mnu2checklist.Text = "2checklist"
        Me.mnu2datamsrgift.Name = "mnu2datamsrgift"
        Me.mnu2datamsrgift.Text = "2datamsrgift"
        Me.mnu2dataheadtarget.Name = "mnu2dataheadtarget"
        Me.mnu2dataheadtarget.Text = "2dataheadtarget"
        Me.mnu2datamgthierarchyshare.Name = "mnu2datamgthierarchyshare"
        Me.mnu2datamgthierarchyshare.Text = "2datamgthierarchyshare"
        Me.mnu2datapartyinventory.Name = "mnu2datapartyinventory"
        Me.mnu2datapartyinventory.Text = "2datapartyinventory"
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
        Me.mnu2MsrSaleTransfer.Name = "mnu2MsrSaleTransfer"
        Me.mnu2MsrSaleTransfer.Text = "2Msr Sale Transfer"
        Me.mnu2ent.Name = "mnu2ent"
        Me.mnu2ent.Text = "2ent"
        Me.mnumgtlistall.Name = "mnumgtlistall"
        Me.mnumgtlistall.Text = "All"
        Me.mnurptmgtlistshareasm.Name = "mnurptmgtlistshareasm"
        Me.mnurptmgtlistshareasm.Text = "Asm"
        Me.mnurptmgtlistshareall.Name = "mnurptmgtlistshareall"
        Me.mnurptmgtlistshareall.Text = "All"
        Me.mnurptmgtlistshare.Name = "mnurptmgtlistshare"
        Me.mnurptmgtlistshare.Text = "Rptmgtlistshare"
        Me.mnumgtlisttarget.Name = "mnumgtlisttarget"
        Me.mnumgtlisttarget.Text = "Target"
        Me.mnumgtlist.Name = "mnumgtlist"
        Me.mnumgtlist.Text = "Mgtlist"
        Me.mnucriticaltargetmsr.Name = "mnucriticaltargetmsr"
        Me.mnucriticaltargetmsr.Text = "Criticaltargetmsr"
        Me.mnucriticaltargetasm.Name = "mnucriticaltargetasm"
        Me.mnucriticaltargetasm.Text = "Criticaltargetasm"
        Me.mnucriticaltargetrpt.Name = "mnucriticaltargetrpt"
        Me.mnucriticaltargetrpt.Text = "Criticaltargetrpt"
        Me.mnumgtcriticalprodmsr.Name = "mnumgtcriticalprodmsr"
        Me.mnumgtcriticalprodmsr.Text = "Msr"
        Me.mnumgtcriticalprodasm.Name = "mnumgtcriticalprodasm"
        Me.mnumgtcriticalprodasm.Text = "Asm"
        Me.mnumgtcriticalprodrsm.Name = "mnumgtcriticalprodrsm"
        Me.mnumgtcriticalprodrsm.Text = "Rsm"
        Me.mnumgtcriticalproddsm.Name = "mnumgtcriticalproddsm"
        Me.mnumgtcriticalproddsm.Text = "Dsm"
        Me.mnumgtcriticalprod.Name = "mnumgtcriticalprod"
        Me.mnumgtcriticalprod.Text = "Prod"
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
        Me.mnumgtcriticalmsroutstandingoveralldetail.Name = "mnumgtcriticalmsroutstandingoveralldetail"
        Me.mnumgtcriticalmsroutstandingoveralldetail.Text = "Detail"
        Me.mnumgtcriticalmsrperformancecopy.Name = "mnumgtcriticalmsrperformancecopy"
        Me.mnumgtcriticalmsrperformancecopy.Text = "Msrperformancecopy"
        Me.mnumgtcriticalmsranalratio.Name = "mnumgtcriticalmsranalratio"
        Me.mnumgtcriticalmsranalratio.Text = "Ratio"
        Me.mnumgtcriticalmsranalgift.Name = "mnumgtcriticalmsranalgift"
        Me.mnumgtcriticalmsranalgift.Text = "Gift"
        Me.OutletTargetVsAchievementToolStripMenuItem.Name = "OutletTargetVsAchievementToolStripMenuItem"
        Me.OutletTargetVsAchievementToolStripMenuItem.Text = "Outlet Target Vs Achievement Tool Strip Menu Item"
        '
        'Form111
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(790, 422)
        Me.Controls.Add(Me.MSHFlexGrid1)
        Me.Controls.Add(Me.Combo1)
        Me.Controls.Add(Me.Combo2)
        Me.Controls.Add(Me.MainMenu1)
        Me.Controls.Add(Me.ColReportSavedBox)
        Me.Controls.Add(Me.SettingMakeDefault)
        Me.Controls.Add(Me.DelSetting)
        Me.Controls.Add(Me.SettingBox)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.UseDate1)
        Me.Controls.Add(Me.UseDate2)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.OptionButton1)
        Me.Controls.Add(Me.OptionButton2)
        Me.Controls.Add(Me.Command7)
        Me.Controls.Add(Me.List1)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command3)
        Me.MainMenuStrip = Me.MainMenu1
        Me.AutoScroll = True
        Me.Name = "Form111"
        Me.Text = "Reports"
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
