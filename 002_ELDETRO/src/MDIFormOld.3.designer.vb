Partial Class MDIFormOld
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MDIFormOld))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer7 = New System.Windows.Forms.Timer(Me.components)
        Me.TimerSaver = New System.Windows.Forms.Timer(Me.components)
        Me.Pic_InfoVer = New System.Windows.Forms.PictureBox()
        Me.Pic_InfoHor = New System.Windows.Forms.PictureBox()
        Me.Timer6 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer5 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.CommonDialog1Open = New System.Windows.Forms.OpenFileDialog()
        Me.CommonDialog1Save = New System.Windows.Forms.SaveFileDialog()
        Me.CommonDialog1Font = New System.Windows.Forms.FontDialog()
        Me.CommonDialog1Color = New System.Windows.Forms.ColorDialog()
        Me.CommonDialog1Print = New System.Windows.Forms.PrintDialog()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.mnuAwacsEmilan = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
        Me._mnuAwacsEmilan_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExecuteAwacsMTD = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuexecuteemilan = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnuAwacsEmilan_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFav1 = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.mnusale = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusaleent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuQuickSale = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnusalepackingent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusaleord = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusalesample = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusetquotation = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnusalepackingconversin = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuquotatintosaletout = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuaccmoneyent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusalebillwisecoll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnupurexit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnupur = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnupurent = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnupurchallan = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnupurchallantopurconversion = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnupurschcirent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnupurorderform = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnupurremrpt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuprodconv = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuset = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuacccreent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusettret = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnusetstockinent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusetttraoutent = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnusetreplin = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusetreplout = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusetreplinout = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnusetsht = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusetsur = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnusetgod = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusetgodtrans = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnusethold = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurptstockrelease = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnucrea = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuprdent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnugrp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnugroupunit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnucretax = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnupmstaxstructure = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnucredis = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnucredissupplier = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnucrescheme = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnucregodown = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnucrebillseries = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnupartyent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccmaster = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountaccgroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountacc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnucreaprodveri = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuconversion = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuconmaster = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuprodgtype = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnupmsstockentry = New System.Windows.Forms.ToolStripMenuItem()
        Me.discountwiseratechange = New System.Windows.Forms.ToolStripMenuItem()
        Me.PropertyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PropertyMasterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PropertyBillingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RefByToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuacct = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuvocmainent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccjouent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccmultivoucher = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutl = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlbackup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlbackupfull = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlbackupdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlrestore = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlrestorefull = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlrestoredate = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuAutoBackupService = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmMultiUtility = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlrepair = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutldbcopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.InvoiceReArrange = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuservicedatamaint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusystemdetail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlchangeuser = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlchange = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuservicerecyclebin = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlscroll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlscrollpout = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlscrollexp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlscrollsout = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlscrollshortlist = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuimpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlFullScreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlSSaver = New System.Windows.Forms.ToolStripMenuItem()
        Me.settingdevider1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMoresettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlPartySelectionBrowser = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlBatchSelectionBrowser = New System.Windows.Forms.ToolStripMenuItem()
        Me.productsetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuQuickAccessSetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.IEInvoice = New System.Windows.Forms.ToolStripMenuItem()
        Me.Adminapp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnubarmoresetting = New System.Windows.Forms.ToolStripSeparator()
        Me.mnumailandsmssetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuMailSetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnusmssetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuActivateSMS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuactivatemail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuactivateiemail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnupmsclouddrive = New System.Windows.Forms.ToolStripMenuItem()
        Me.xmlExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.settingdevider2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnumasterprint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutmultiprint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnupurprintlabel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuprdprintlabel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlmessrema = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlcalc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlOther = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlclaim = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlcustomformentry = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlcustomformmaster = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlcustomreport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlrptanacommittment = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.pmslrentry = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlrptanalrdispatch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlfyear = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlcommissionent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlcleardate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlbankrecon = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlbankint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlBankcopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlBankChequeReceive = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlChequeIssue = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlmasterledger = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlmreceiptissue = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlinvconvert = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLoyalityPrivilageProgram = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCardTypeMaster = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChoiceMaster = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrivilageCardEntry = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrivilageSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrivilageSummery = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnurestart = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNUEMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlletter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlletterent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUtlSendLetter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutluser = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlchacomp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnureport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlrptana = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlrptanareportff = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuutlrptanamanagement = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuGSTService = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuempservice = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuemployeemanagement = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuservice = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuserviceopentable = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuservicespara = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuservicesdpara = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImports = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuserviceImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuserviceimportcust = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuserviceimportgp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuserviceimportRR = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuserviceFromAny = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuserviceImportMaster = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuserviceImportPlan = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuserviceimportdata = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuserviceclear = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuserviceselectedclear = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuserviceclose = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuserviceclosenv = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuserviceclosejmd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStockVerification = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuservicestockverification = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuservicestockverificationsingle = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStockGodownVerification = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuservicechangetaxplan = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuservicechangemasterrate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuserviceresequence = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuserviceselectedsql = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuservicechangeprodcode = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuservicecleardata = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuservicechangeno = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVerificationsOthers = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuserviceCheckDotNet = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuchangegroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpContents = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelppresentation = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpregister = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFavorite = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFrequent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFre1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbPrint = New System.Windows.Forms.ToolStripButton()
        Me.PicturePPT1 = New System.Windows.Forms.Panel()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.Txtppt = New System.Windows.Forms.TextBox()
        Me.Chkppt = New System.Windows.Forms.CheckBox()
        Me.TxtFrmCtrl = New System.Windows.Forms.TextBox()
        Me.Text1 = New System.Windows.Forms.RichTextBox()
        Me.Picture1 = New System.Windows.Forms.Panel()
        Me.WebBrowser1 = New System.Windows.Forms.RichTextBox()
        Me.Timer8 = New System.Windows.Forms.Timer(Me.components)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.BgwProductLoad = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker3 = New System.ComponentModel.BackgroundWorker()
        Me.tmrApplicationControl = New System.Windows.Forms.Timer(Me.components)
        Me.BackgroundWorker4 = New System.ComponentModel.BackgroundWorker()
        Me.RefByToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.Pic_InfoVer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_InfoHor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mnuAwacsEmilan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mnuFav1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainMenu1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.PicturePPT1.SuspendLayout()
        Me.Picture1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Timer7
        '
        Me.Timer7.Interval = 1
        '
        'TimerSaver
        '
        Me.TimerSaver.Interval = 1000
        '
        'Pic_InfoVer
        '
        Me.Pic_InfoVer.BackColor = System.Drawing.SystemColors.Window
        Me.Pic_InfoVer.Cursor = System.Windows.Forms.Cursors.Default
        Me.Pic_InfoVer.Dock = System.Windows.Forms.DockStyle.Right
        Me.Pic_InfoVer.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pic_InfoVer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Pic_InfoVer.Location = New System.Drawing.Point(983, 24)
        Me.Pic_InfoVer.Name = "Pic_InfoVer"
        Me.Pic_InfoVer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Pic_InfoVer.Size = New System.Drawing.Size(22, 353)
        Me.Pic_InfoVer.TabIndex = 2
        Me.Pic_InfoVer.TabStop = False
        Me.Pic_InfoVer.Visible = False
        '
        'Pic_InfoHor
        '
        Me.Pic_InfoHor.BackColor = System.Drawing.Color.White
        Me.Pic_InfoHor.Cursor = System.Windows.Forms.Cursors.Default
        Me.Pic_InfoHor.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Pic_InfoHor.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pic_InfoHor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Pic_InfoHor.Location = New System.Drawing.Point(0, 377)
        Me.Pic_InfoHor.Name = "Pic_InfoHor"
        Me.Pic_InfoHor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Pic_InfoHor.Size = New System.Drawing.Size(1005, 20)
        Me.Pic_InfoHor.TabIndex = 1
        Me.Pic_InfoHor.TabStop = False
        Me.Pic_InfoHor.Visible = False
        '
        'Timer6
        '
        Me.Timer6.Interval = 1
        '
        'Timer5
        '
        Me.Timer5.Interval = 1
        '
        'Timer4
        '
        Me.Timer4.Enabled = True
        Me.Timer4.Interval = 3000
        '
        'Timer3
        '
        Me.Timer3.Interval = 10000
        '
        'Timer2
        '
        Me.Timer2.Interval = 10000
        '
        'Timer1
        '
        Me.Timer1.Interval = 1
        '
        '_mnuAwacsEmilan_0
        '
        Me._mnuAwacsEmilan_0.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExecuteAwacsMTD, Me.mnuexecuteemilan})
        Me.mnuAwacsEmilan.SetIndex(Me._mnuAwacsEmilan_0, CType(0, Short))
        Me._mnuAwacsEmilan_0.Name = "_mnuAwacsEmilan_0"
        Me._mnuAwacsEmilan_0.Size = New System.Drawing.Size(201, 22)
        Me._mnuAwacsEmilan_0.Text = "EMILAN/AWACS"
        '
        'mnuExecuteAwacsMTD
        '
        Me.mnuExecuteAwacsMTD.Name = "mnuExecuteAwacsMTD"
        Me.mnuExecuteAwacsMTD.Size = New System.Drawing.Size(189, 22)
        Me.mnuExecuteAwacsMTD.Text = "Execute AWACS/MTD"
        '
        'mnuexecuteemilan
        '
        Me.mnuexecuteemilan.Name = "mnuexecuteemilan"
        Me.mnuexecuteemilan.Size = New System.Drawing.Size(189, 22)
        Me.mnuexecuteemilan.Text = "Execute Emilan"
        '
        '_mnuAwacsEmilan_1
        '
        Me.mnuAwacsEmilan.SetIndex(Me._mnuAwacsEmilan_1, CType(1, Short))
        Me._mnuAwacsEmilan_1.Name = "_mnuAwacsEmilan_1"
        Me._mnuAwacsEmilan_1.Size = New System.Drawing.Size(201, 22)
        Me._mnuAwacsEmilan_1.Text = "IMS Patch"
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnusale, Me.mnupur, Me.mnuset, Me.mnucrea, Me.mnuacct, Me.mnuutl, Me.mnureport, Me.mnuempservice, Me.mnuservice, Me.mnuWindow, Me.mnuHelp, Me.mnuFavorite, Me.mnuFrequent})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.MdiWindowListItem = Me.mnuWindow
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(1005, 24)
        Me.MainMenu1.TabIndex = 5
        '
        'mnusale
        '
        Me.mnusale.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnusaleent, Me.mnuQuickSale, Me.ToolStripSeparator2, Me.mnusalepackingent, Me.mnusaleord, Me.mnusalesample, Me.mnusetquotation, Me.ToolStripSeparator6, Me.mnusalepackingconversin, Me.mnuquotatintosaletout, Me.ToolStripSeparator3, Me.mnuaccmoneyent, Me.mnusalebillwisecoll, Me.ToolStripSeparator5, Me.mnupurexit})
        Me.mnusale.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.mnusale.Name = "mnusale"
        Me.mnusale.Size = New System.Drawing.Size(40, 20)
        Me.mnusale.Text = "&Sale"
        '
        'mnusaleent
        '
        Me.mnusaleent.AccessibleDescription = "2"
        Me.mnusaleent.Name = "mnusaleent"
        Me.mnusaleent.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnusaleent.Size = New System.Drawing.Size(230, 22)
        Me.mnusaleent.Tag = ""
        Me.mnusaleent.Text = "&Invoice"
        '
        'mnuQuickSale
        '
        Me.mnuQuickSale.AccessibleDescription = "2"
        Me.mnuQuickSale.Name = "mnuQuickSale"
        Me.mnuQuickSale.Size = New System.Drawing.Size(230, 22)
        Me.mnuQuickSale.Tag = ""
        Me.mnuQuickSale.Text = "Quick Sale"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.AccessibleDescription = "S"
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(227, 6)
        '
        'mnusalepackingent
        '
        Me.mnusalepackingent.AccessibleDescription = "2"
        Me.mnusalepackingent.Name = "mnusalepackingent"
        Me.mnusalepackingent.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K), System.Windows.Forms.Keys)
        Me.mnusalepackingent.Size = New System.Drawing.Size(230, 22)
        Me.mnusalepackingent.Tag = ""
        Me.mnusalepackingent.Text = "&Packing Slip / Challan"
        '
        'mnusaleord
        '
        Me.mnusaleord.AccessibleDescription = "2"
        Me.mnusaleord.Name = "mnusaleord"
        Me.mnusaleord.Size = New System.Drawing.Size(230, 22)
        Me.mnusaleord.Tag = ""
        Me.mnusaleord.Text = "Sale Order"
        '
        'mnusalesample
        '
        Me.mnusalesample.AccessibleDescription = "2"
        Me.mnusalesample.Name = "mnusalesample"
        Me.mnusalesample.Size = New System.Drawing.Size(230, 22)
        Me.mnusalesample.Tag = ""
        Me.mnusalesample.Text = "&Sample Distribution"
        '
        'mnusetquotation
        '
        Me.mnusetquotation.AccessibleDescription = "2"
        Me.mnusetquotation.Name = "mnusetquotation"
        Me.mnusetquotation.Size = New System.Drawing.Size(230, 22)
        Me.mnusetquotation.Tag = ""
        Me.mnusetquotation.Text = "Quotation"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(227, 6)
        '
        'mnusalepackingconversin
        '
        Me.mnusalepackingconversin.Name = "mnusalepackingconversin"
        Me.mnusalepackingconversin.Size = New System.Drawing.Size(230, 22)
        Me.mnusalepackingconversin.Tag = ""
        Me.mnusalepackingconversin.Text = "Packing Slip to Invoice / Tout"
        '
        'mnuquotatintosaletout
        '
        Me.mnuquotatintosaletout.Name = "mnuquotatintosaletout"
        Me.mnuquotatintosaletout.Size = New System.Drawing.Size(230, 22)
        Me.mnuquotatintosaletout.Tag = ""
        Me.mnuquotatintosaletout.Text = "Quotation To Sale/Tout"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.AccessibleDescription = "S"
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(227, 6)
        '
        'mnuaccmoneyent
        '
        Me.mnuaccmoneyent.AccessibleDescription = "2"
        Me.mnuaccmoneyent.Name = "mnuaccmoneyent"
        Me.mnuaccmoneyent.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.mnuaccmoneyent.Size = New System.Drawing.Size(230, 22)
        Me.mnuaccmoneyent.Tag = ""
        Me.mnuaccmoneyent.Text = "&Money Receipt"
        '
        'mnusalebillwisecoll
        '
        Me.mnusalebillwisecoll.Name = "mnusalebillwisecoll"
        Me.mnusalebillwisecoll.Size = New System.Drawing.Size(230, 22)
        Me.mnusalebillwisecoll.Tag = ""
        Me.mnusalebillwisecoll.Text = "Bill wise Collection"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.AccessibleDescription = "S"
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(227, 6)
        '
        'mnupurexit
        '
        Me.mnupurexit.Name = "mnupurexit"
        Me.mnupurexit.Size = New System.Drawing.Size(230, 22)
        Me.mnupurexit.Text = "&Exit"
        '
        'mnupur
        '
        Me.mnupur.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnupurent, Me.ToolStripSeparator7, Me.mnupurchallan, Me.ToolStripSeparator9, Me.mnupurchallantopurconversion, Me.ToolStripSeparator10, Me.mnupurschcirent, Me.mnupurorderform, Me.ToolStripSeparator8, Me.mnupurremrpt, Me.mnuprodconv})
        Me.mnupur.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.mnupur.Name = "mnupur"
        Me.mnupur.Size = New System.Drawing.Size(68, 20)
        Me.mnupur.Text = "P&Urchase"
        '
        'mnupurent
        '
        Me.mnupurent.AccessibleDescription = "2"
        Me.mnupurent.Name = "mnupurent"
        Me.mnupurent.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.mnupurent.Size = New System.Drawing.Size(245, 22)
        Me.mnupurent.Tag = ""
        Me.mnupurent.Text = "&Invoice"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.AccessibleDescription = "S"
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(242, 6)
        '
        'mnupurchallan
        '
        Me.mnupurchallan.AccessibleDescription = "2"
        Me.mnupurchallan.Name = "mnupurchallan"
        Me.mnupurchallan.Size = New System.Drawing.Size(245, 22)
        Me.mnupurchallan.Tag = ""
        Me.mnupurchallan.Text = "&Challan"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.AccessibleDescription = "S"
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(242, 6)
        '
        'mnupurchallantopurconversion
        '
        Me.mnupurchallantopurconversion.Name = "mnupurchallantopurconversion"
        Me.mnupurchallantopurconversion.Size = New System.Drawing.Size(245, 22)
        Me.mnupurchallantopurconversion.Tag = ""
        Me.mnupurchallantopurconversion.Text = "C&hallan To Purchase Conversion"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.AccessibleDescription = "S"
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(242, 6)
        '
        'mnupurschcirent
        '
        Me.mnupurschcirent.Name = "mnupurschcirent"
        Me.mnupurschcirent.Size = New System.Drawing.Size(245, 22)
        Me.mnupurschcirent.Tag = ""
        Me.mnupurschcirent.Text = "&Scheme Circular"
        '
        'mnupurorderform
        '
        Me.mnupurorderform.AccessibleDescription = "2"
        Me.mnupurorderform.Name = "mnupurorderform"
        Me.mnupurorderform.Size = New System.Drawing.Size(245, 22)
        Me.mnupurorderform.Text = "Purchase Order"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.AccessibleDescription = "S"
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(242, 6)
        '
        'mnupurremrpt
        '
        Me.mnupurremrpt.Name = "mnupurremrpt"
        Me.mnupurremrpt.Size = New System.Drawing.Size(245, 22)
        Me.mnupurremrpt.Tag = ""
        Me.mnupurremrpt.Text = "&Remarks Verification"
        '
        'mnuprodconv
        '
        Me.mnuprodconv.AccessibleDescription = "2"
        Me.mnuprodconv.Name = "mnuprodconv"
        Me.mnuprodconv.Size = New System.Drawing.Size(245, 22)
        Me.mnuprodconv.Tag = ""
        Me.mnuprodconv.Text = "Product Conversion"
        '
        'mnuset
        '
        Me.mnuset.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuacccreent, Me.mnusettret, Me.ToolStripSeparator11, Me.mnusetstockinent, Me.mnusetttraoutent, Me.ToolStripSeparator12, Me.mnusetreplin, Me.mnusetreplout, Me.mnusetreplinout, Me.ToolStripSeparator13, Me.mnusetsht, Me.mnusetsur, Me.ToolStripSeparator14, Me.mnusetgod, Me.mnusetgodtrans, Me.ToolStripSeparator15, Me.mnusethold, Me.mnurptstockrelease, Me.ToolStripSeparator16})
        Me.mnuset.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.mnuset.Name = "mnuset"
        Me.mnuset.Size = New System.Drawing.Size(79, 20)
        Me.mnuset.Text = "Se&Ttlement"
        '
        'mnuacccreent
        '
        Me.mnuacccreent.AccessibleDescription = "2"
        Me.mnuacccreent.Name = "mnuacccreent"
        Me.mnuacccreent.Size = New System.Drawing.Size(215, 22)
        Me.mnuacccreent.Tag = ""
        Me.mnuacccreent.Text = "&Credit Note"
        '
        'mnusettret
        '
        Me.mnusettret.AccessibleDescription = "2"
        Me.mnusettret.Name = "mnusettret"
        Me.mnusettret.Size = New System.Drawing.Size(215, 22)
        Me.mnusettret.Tag = ""
        Me.mnusettret.Text = "&Return To Supplier"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.AccessibleDescription = "S"
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(212, 6)
        '
        'mnusetstockinent
        '
        Me.mnusetstockinent.AccessibleDescription = "2"
        Me.mnusetstockinent.Name = "mnusetstockinent"
        Me.mnusetstockinent.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.mnusetstockinent.Size = New System.Drawing.Size(215, 22)
        Me.mnusetstockinent.Tag = ""
        Me.mnusetstockinent.Text = "Stock Transfer &In"
        '
        'mnusetttraoutent
        '
        Me.mnusetttraoutent.AccessibleDescription = "2"
        Me.mnusetttraoutent.Name = "mnusetttraoutent"
        Me.mnusetttraoutent.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.mnusetttraoutent.Size = New System.Drawing.Size(215, 22)
        Me.mnusetttraoutent.Tag = ""
        Me.mnusetttraoutent.Text = "Stock Transfer &Out"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.AccessibleDescription = "S"
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(212, 6)
        '
        'mnusetreplin
        '
        Me.mnusetreplin.AccessibleDescription = "2"
        Me.mnusetreplin.Name = "mnusetreplin"
        Me.mnusetreplin.Size = New System.Drawing.Size(215, 22)
        Me.mnusetreplin.Tag = ""
        Me.mnusetreplin.Text = "Replacement In"
        '
        'mnusetreplout
        '
        Me.mnusetreplout.AccessibleDescription = "2"
        Me.mnusetreplout.Name = "mnusetreplout"
        Me.mnusetreplout.Size = New System.Drawing.Size(215, 22)
        Me.mnusetreplout.Tag = ""
        Me.mnusetreplout.Text = "Replacement Out"
        '
        'mnusetreplinout
        '
        Me.mnusetreplinout.AccessibleDescription = "2"
        Me.mnusetreplinout.Name = "mnusetreplinout"
        Me.mnusetreplinout.Size = New System.Drawing.Size(215, 22)
        Me.mnusetreplinout.Tag = ""
        Me.mnusetreplinout.Text = "Replace In-Out"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.AccessibleDescription = "S"
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(212, 6)
        '
        'mnusetsht
        '
        Me.mnusetsht.AccessibleDescription = "2"
        Me.mnusetsht.Name = "mnusetsht"
        Me.mnusetsht.Size = New System.Drawing.Size(215, 22)
        Me.mnusetsht.Tag = ""
        Me.mnusetsht.Text = "Stock &Shortage"
        '
        'mnusetsur
        '
        Me.mnusetsur.AccessibleDescription = "2"
        Me.mnusetsur.Name = "mnusetsur"
        Me.mnusetsur.Size = New System.Drawing.Size(215, 22)
        Me.mnusetsur.Tag = ""
        Me.mnusetsur.Text = "Stock Sur&Plus"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.AccessibleDescription = "S"
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(212, 6)
        '
        'mnusetgod
        '
        Me.mnusetgod.AccessibleDescription = "2"
        Me.mnusetgod.Name = "mnusetgod"
        Me.mnusetgod.Size = New System.Drawing.Size(215, 22)
        Me.mnusetgod.Tag = ""
        Me.mnusetgod.Text = "&Godown Breakage/Expiry"
        '
        'mnusetgodtrans
        '
        Me.mnusetgodtrans.AccessibleDescription = "2"
        Me.mnusetgodtrans.Name = "mnusetgodtrans"
        Me.mnusetgodtrans.Size = New System.Drawing.Size(215, 22)
        Me.mnusetgodtrans.Tag = ""
        Me.mnusetgodtrans.Text = "Godown Transfer"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.AccessibleDescription = "S"
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(212, 6)
        '
        'mnusethold
        '
        Me.mnusethold.AccessibleDescription = "2"
        Me.mnusethold.Name = "mnusethold"
        Me.mnusethold.Size = New System.Drawing.Size(215, 22)
        Me.mnusethold.Tag = ""
        Me.mnusethold.Text = "Stock &Hold"
        '
        'mnurptstockrelease
        '
        Me.mnurptstockrelease.AccessibleDescription = "2"
        Me.mnurptstockrelease.Name = "mnurptstockrelease"
        Me.mnurptstockrelease.Size = New System.Drawing.Size(215, 22)
        Me.mnurptstockrelease.Tag = ""
        Me.mnurptstockrelease.Text = "Stock Release"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.AccessibleDescription = "S"
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(212, 6)
        '
        'mnucrea
        '
        Me.mnucrea.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuprdent, Me.mnugrp, Me.mnugroupunit, Me.mnucretax, Me.mnupmstaxstructure, Me.mnucredis, Me.mnucredissupplier, Me.mnucrescheme, Me.mnucregodown, Me.mnucrebillseries, Me.mnupartyent, Me.mnuaccmaster, Me.RefByToolStripMenuItem1, Me.mnuaccountaccgroup, Me.mnuaccountacc, Me.mnucreaprodveri, Me.mnuconversion, Me.mnupmsstockentry, Me.discountwiseratechange, Me.PropertyToolStripMenuItem, Me.RefByToolStripMenuItem})
        Me.mnucrea.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.mnucrea.Name = "mnucrea"
        Me.mnucrea.Size = New System.Drawing.Size(105, 20)
        Me.mnucrea.Text = "Master Creatio&N"
        '
        'mnuprdent
        '
        Me.mnuprdent.Name = "mnuprdent"
        Me.mnuprdent.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.mnuprdent.Size = New System.Drawing.Size(210, 22)
        Me.mnuprdent.Tag = ""
        Me.mnuprdent.Text = "&Product"
        '
        'mnugrp
        '
        Me.mnugrp.Name = "mnugrp"
        Me.mnugrp.Size = New System.Drawing.Size(210, 22)
        Me.mnugrp.Tag = ""
        Me.mnugrp.Text = "&Group"
        '
        'mnugroupunit
        '
        Me.mnugroupunit.Name = "mnugroupunit"
        Me.mnugroupunit.Size = New System.Drawing.Size(210, 22)
        Me.mnugroupunit.Tag = ""
        Me.mnugroupunit.Text = "&Unit"
        '
        'mnucretax
        '
        Me.mnucretax.Name = "mnucretax"
        Me.mnucretax.Size = New System.Drawing.Size(210, 22)
        Me.mnucretax.Tag = ""
        Me.mnucretax.Text = "&Tax"
        '
        'mnupmstaxstructure
        '
        Me.mnupmstaxstructure.Name = "mnupmstaxstructure"
        Me.mnupmstaxstructure.Size = New System.Drawing.Size(210, 22)
        Me.mnupmstaxstructure.Tag = ""
        Me.mnupmstaxstructure.Text = "Tax Structure"
        '
        'mnucredis
        '
        Me.mnucredis.Name = "mnucredis"
        Me.mnucredis.Size = New System.Drawing.Size(210, 22)
        Me.mnucredis.Tag = ""
        Me.mnucredis.Text = "&Discount"
        '
        'mnucredissupplier
        '
        Me.mnucredissupplier.Name = "mnucredissupplier"
        Me.mnucredissupplier.Size = New System.Drawing.Size(210, 22)
        Me.mnucredissupplier.Tag = ""
        Me.mnucredissupplier.Text = "Discount Supplier"
        '
        'mnucrescheme
        '
        Me.mnucrescheme.Name = "mnucrescheme"
        Me.mnucrescheme.Size = New System.Drawing.Size(210, 22)
        Me.mnucrescheme.Tag = ""
        Me.mnucrescheme.Text = "&Scheme"
        '
        'mnucregodown
        '
        Me.mnucregodown.Name = "mnucregodown"
        Me.mnucregodown.Size = New System.Drawing.Size(210, 22)
        Me.mnucregodown.Tag = ""
        Me.mnucregodown.Text = "Other Masters"
        '
        'mnucrebillseries
        '
        Me.mnucrebillseries.Name = "mnucrebillseries"
        Me.mnucrebillseries.Size = New System.Drawing.Size(210, 22)
        Me.mnucrebillseries.Tag = ""
        Me.mnucrebillseries.Text = "Bill Series"
        '
        'mnupartyent
        '
        Me.mnupartyent.Name = "mnupartyent"
        Me.mnupartyent.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.mnupartyent.Size = New System.Drawing.Size(210, 22)
        Me.mnupartyent.Tag = ""
        Me.mnupartyent.Text = "Account &Master"
        '
        'mnuaccmaster
        '
        Me.mnuaccmaster.Name = "mnuaccmaster"
        Me.mnuaccmaster.Size = New System.Drawing.Size(210, 22)
        Me.mnuaccmaster.Tag = ""
        Me.mnuaccmaster.Text = "Account Master(Entry)"
        '
        'mnuaccountaccgroup
        '
        Me.mnuaccountaccgroup.Name = "mnuaccountaccgroup"
        Me.mnuaccountaccgroup.Size = New System.Drawing.Size(210, 22)
        Me.mnuaccountaccgroup.Tag = ""
        Me.mnuaccountaccgroup.Text = "Account Gr&Oup"
        '
        'mnuaccountacc
        '
        Me.mnuaccountacc.Name = "mnuaccountacc"
        Me.mnuaccountacc.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F3), System.Windows.Forms.Keys)
        Me.mnuaccountacc.Size = New System.Drawing.Size(210, 22)
        Me.mnuaccountacc.Tag = ""
        Me.mnuaccountacc.Text = "Rate &Stock Query"
        '
        'mnucreaprodveri
        '
        Me.mnucreaprodveri.Name = "mnucreaprodveri"
        Me.mnucreaprodveri.Size = New System.Drawing.Size(210, 22)
        Me.mnucreaprodveri.Tag = ""
        Me.mnucreaprodveri.Text = "Product Verification"
        '
        'mnuconversion
        '
        Me.mnuconversion.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuconmaster, Me.mnuprodgtype})
        Me.mnuconversion.Name = "mnuconversion"
        Me.mnuconversion.Size = New System.Drawing.Size(210, 22)
        Me.mnuconversion.Tag = ""
        Me.mnuconversion.Text = "Conversion Master"
        '
        'mnuconmaster
        '
        Me.mnuconmaster.Name = "mnuconmaster"
        Me.mnuconmaster.Size = New System.Drawing.Size(173, 22)
        Me.mnuconmaster.Tag = "1"
        Me.mnuconmaster.Text = "Conversion Master"
        '
        'mnuprodgtype
        '
        Me.mnuprodgtype.Name = "mnuprodgtype"
        Me.mnuprodgtype.Size = New System.Drawing.Size(173, 22)
        Me.mnuprodgtype.Tag = "1"
        Me.mnuprodgtype.Text = "Prod Group Type"
        '
        'mnupmsstockentry
        '
        Me.mnupmsstockentry.Name = "mnupmsstockentry"
        Me.mnupmsstockentry.Size = New System.Drawing.Size(210, 22)
        Me.mnupmsstockentry.Tag = ""
        Me.mnupmsstockentry.Text = "Stock Entry(New)"
        '
        'discountwiseratechange
        '
        Me.discountwiseratechange.Name = "discountwiseratechange"
        Me.discountwiseratechange.Size = New System.Drawing.Size(210, 22)
        Me.discountwiseratechange.Text = "DiscountWiseRateChange"
        '
        'PropertyToolStripMenuItem
        '
        Me.PropertyToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PropertyMasterToolStripMenuItem, Me.PropertyBillingToolStripMenuItem})
        Me.PropertyToolStripMenuItem.Name = "PropertyToolStripMenuItem"
        Me.PropertyToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.PropertyToolStripMenuItem.Text = "Property"
        '
        'PropertyMasterToolStripMenuItem
        '
        Me.PropertyMasterToolStripMenuItem.Name = "PropertyMasterToolStripMenuItem"
        Me.PropertyMasterToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.PropertyMasterToolStripMenuItem.Text = "Property Master"
        '
        'PropertyBillingToolStripMenuItem
        '
        Me.PropertyBillingToolStripMenuItem.Name = "PropertyBillingToolStripMenuItem"
        Me.PropertyBillingToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.PropertyBillingToolStripMenuItem.Text = "Property Billing"
        '
        'RefByToolStripMenuItem
        '
        Me.RefByToolStripMenuItem.Name = "RefByToolStripMenuItem"
        Me.RefByToolStripMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.RefByToolStripMenuItem.Text = "Ref. By"
        '
        'mnuacct
        '
        Me.mnuacct.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuvocmainent, Me.mnuaccjouent, Me.mnuaccmultivoucher})
        Me.mnuacct.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.mnuacct.Name = "mnuacct"
        Me.mnuacct.Size = New System.Drawing.Size(66, 20)
        Me.mnuacct.Text = "A&Ccount"
        '
        'mnuvocmainent
        '
        Me.mnuvocmainent.AccessibleDescription = "2"
        Me.mnuvocmainent.Name = "mnuvocmainent"
        Me.mnuvocmainent.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.mnuvocmainent.Size = New System.Drawing.Size(178, 22)
        Me.mnuvocmainent.Tag = ""
        Me.mnuvocmainent.Text = "&Voucher"
        '
        'mnuaccjouent
        '
        Me.mnuaccjouent.AccessibleDescription = "2"
        Me.mnuaccjouent.Name = "mnuaccjouent"
        Me.mnuaccjouent.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.J), System.Windows.Forms.Keys)
        Me.mnuaccjouent.Size = New System.Drawing.Size(178, 22)
        Me.mnuaccjouent.Tag = ""
        Me.mnuaccjouent.Text = "&Journal"
        '
        'mnuaccmultivoucher
        '
        Me.mnuaccmultivoucher.AccessibleDescription = "2"
        Me.mnuaccmultivoucher.Name = "mnuaccmultivoucher"
        Me.mnuaccmultivoucher.Size = New System.Drawing.Size(178, 22)
        Me.mnuaccmultivoucher.Tag = ""
        Me.mnuaccmultivoucher.Text = "Multi Type Voucher"
        '
        'mnuutl
        '
        Me.mnuutl.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuutlbackup, Me.mnuutlrestore, Me.MnuAutoBackupService, Me.tsmMultiUtility, Me.mnuutlrepair, Me.mnuutldbcopy, Me.InvoiceReArrange, Me.mnuservicedatamaint, Me.mnusystemdetail, Me.mnuutlchangeuser, Me.mnuutlchange, Me.mnuservicerecyclebin, Me.mnuutlscroll, Me.mnuutlFullScreen, Me.mnuutlSSaver, Me.settingdevider1, Me.mnuMoresettings, Me.settingdevider2, Me.mnumasterprint, Me.mnuutlmessrema, Me.mnuutlcalc, Me.mnuutlOther, Me.mnuutlletter, Me.mnuutluser, Me.mnuutlchacomp})
        Me.mnuutl.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.mnuutl.Name = "mnuutl"
        Me.mnuutl.Size = New System.Drawing.Size(51, 20)
        Me.mnuutl.Tag = "1"
        Me.mnuutl.Text = "Utilit&Y"
        '
        'mnuutlbackup
        '
        Me.mnuutlbackup.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuutlbackupfull, Me.mnuutlbackupdate})
        Me.mnuutlbackup.Name = "mnuutlbackup"
        Me.mnuutlbackup.Size = New System.Drawing.Size(239, 22)
        Me.mnuutlbackup.Tag = "1"
        Me.mnuutlbackup.Text = "&BackUp"
        '
        'mnuutlbackupfull
        '
        Me.mnuutlbackupfull.Name = "mnuutlbackupfull"
        Me.mnuutlbackupfull.Size = New System.Drawing.Size(124, 22)
        Me.mnuutlbackupfull.Tag = "1"
        Me.mnuutlbackupfull.Text = "Full"
        '
        'mnuutlbackupdate
        '
        Me.mnuutlbackupdate.Name = "mnuutlbackupdate"
        Me.mnuutlbackupdate.Size = New System.Drawing.Size(124, 22)
        Me.mnuutlbackupdate.Tag = "1"
        Me.mnuutlbackupdate.Text = "Date wise"
        '
        'mnuutlrestore
        '
        Me.mnuutlrestore.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuutlrestorefull, Me.mnuutlrestoredate})
        Me.mnuutlrestore.Name = "mnuutlrestore"
        Me.mnuutlrestore.Size = New System.Drawing.Size(239, 22)
        Me.mnuutlrestore.Tag = "1"
        Me.mnuutlrestore.Text = "&Restore"
        '
        'mnuutlrestorefull
        '
        Me.mnuutlrestorefull.Name = "mnuutlrestorefull"
        Me.mnuutlrestorefull.Size = New System.Drawing.Size(121, 22)
        Me.mnuutlrestorefull.Tag = "1"
        Me.mnuutlrestorefull.Text = "Full"
        '
        'mnuutlrestoredate
        '
        Me.mnuutlrestoredate.Name = "mnuutlrestoredate"
        Me.mnuutlrestoredate.Size = New System.Drawing.Size(121, 22)
        Me.mnuutlrestoredate.Tag = "1"
        Me.mnuutlrestoredate.Text = "Datewise"
        '
        'MnuAutoBackupService
        '
        Me.MnuAutoBackupService.Name = "MnuAutoBackupService"
        Me.MnuAutoBackupService.Size = New System.Drawing.Size(239, 22)
        Me.MnuAutoBackupService.Text = "Auto Backup Service"
        '
        'tsmMultiUtility
        '
        Me.tsmMultiUtility.Image = My.Resources.Resources._config
        Me.tsmMultiUtility.Name = "tsmMultiUtility"
        Me.tsmMultiUtility.Size = New System.Drawing.Size(239, 22)
        Me.tsmMultiUtility.Text = "Refresh And Maintain DataBase"
        '
        'mnuutlrepair
        '
        Me.mnuutlrepair.Name = "mnuutlrepair"
        Me.mnuutlrepair.Size = New System.Drawing.Size(239, 22)
        Me.mnuutlrepair.Tag = "1"
        Me.mnuutlrepair.Text = "Repair &Database"
        '
        'mnuutldbcopy
        '
        Me.mnuutldbcopy.Name = "mnuutldbcopy"
        Me.mnuutldbcopy.Size = New System.Drawing.Size(239, 22)
        Me.mnuutldbcopy.Tag = "1"
        Me.mnuutldbcopy.Text = "Re-Arrange"
        '
        'InvoiceReArrange
        '
        Me.InvoiceReArrange.Name = "InvoiceReArrange"
        Me.InvoiceReArrange.Size = New System.Drawing.Size(239, 22)
        Me.InvoiceReArrange.Text = "Invoice Re-Arrange"
        '
        'mnuservicedatamaint
        '
        Me.mnuservicedatamaint.Name = "mnuservicedatamaint"
        Me.mnuservicedatamaint.Size = New System.Drawing.Size(239, 22)
        Me.mnuservicedatamaint.Tag = "1"
        Me.mnuservicedatamaint.Text = "Data Maintenance"
        '
        'mnusystemdetail
        '
        Me.mnusystemdetail.Name = "mnusystemdetail"
        Me.mnusystemdetail.Size = New System.Drawing.Size(239, 22)
        Me.mnusystemdetail.Tag = "1"
        Me.mnusystemdetail.Text = "System Detail"
        '
        'mnuutlchangeuser
        '
        Me.mnuutlchangeuser.Name = "mnuutlchangeuser"
        Me.mnuutlchangeuser.Size = New System.Drawing.Size(239, 22)
        Me.mnuutlchangeuser.Tag = "1"
        Me.mnuutlchangeuser.Text = "Change User"
        '
        'mnuutlchange
        '
        Me.mnuutlchange.Name = "mnuutlchange"
        Me.mnuutlchange.Size = New System.Drawing.Size(239, 22)
        Me.mnuutlchange.Tag = "1"
        Me.mnuutlchange.Text = "&Change Password"
        '
        'mnuservicerecyclebin
        '
        Me.mnuservicerecyclebin.Name = "mnuservicerecyclebin"
        Me.mnuservicerecyclebin.Size = New System.Drawing.Size(239, 22)
        Me.mnuservicerecyclebin.Tag = "1"
        Me.mnuservicerecyclebin.Text = "Recycle Bin"
        '
        'mnuutlscroll
        '
        Me.mnuutlscroll.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuutlscrollpout, Me.mnuutlscrollexp, Me.mnuutlscrollsout, Me.mnuutlscrollshortlist, Me.mnuimpdate, Me.mnurefresh})
        Me.mnuutlscroll.Name = "mnuutlscroll"
        Me.mnuutlscroll.Size = New System.Drawing.Size(239, 22)
        Me.mnuutlscroll.Tag = "1"
        Me.mnuutlscroll.Text = "Scrolling"
        '
        'mnuutlscrollpout
        '
        Me.mnuutlscrollpout.Name = "mnuutlscrollpout"
        Me.mnuutlscrollpout.Size = New System.Drawing.Size(154, 22)
        Me.mnuutlscrollpout.Tag = "1"
        Me.mnuutlscrollpout.Text = "P Outstanding"
        '
        'mnuutlscrollexp
        '
        Me.mnuutlscrollexp.Name = "mnuutlscrollexp"
        Me.mnuutlscrollexp.Size = New System.Drawing.Size(154, 22)
        Me.mnuutlscrollexp.Tag = "1"
        Me.mnuutlscrollexp.Text = "Exp Date"
        '
        'mnuutlscrollsout
        '
        Me.mnuutlscrollsout.Name = "mnuutlscrollsout"
        Me.mnuutlscrollsout.Size = New System.Drawing.Size(154, 22)
        Me.mnuutlscrollsout.Tag = "1"
        Me.mnuutlscrollsout.Text = "S Outstanding"
        '
        'mnuutlscrollshortlist
        '
        Me.mnuutlscrollshortlist.Name = "mnuutlscrollshortlist"
        Me.mnuutlscrollshortlist.Size = New System.Drawing.Size(154, 22)
        Me.mnuutlscrollshortlist.Tag = "1"
        Me.mnuutlscrollshortlist.Text = "Shortlist"
        '
        'mnuimpdate
        '
        Me.mnuimpdate.Name = "mnuimpdate"
        Me.mnuimpdate.Size = New System.Drawing.Size(154, 22)
        Me.mnuimpdate.Tag = "1"
        Me.mnuimpdate.Text = "Important Date"
        '
        'mnurefresh
        '
        Me.mnurefresh.Name = "mnurefresh"
        Me.mnurefresh.Size = New System.Drawing.Size(154, 22)
        Me.mnurefresh.Tag = "1"
        Me.mnurefresh.Text = "Refresh"
        '
        'mnuutlFullScreen
        '
        Me.mnuutlFullScreen.Name = "mnuutlFullScreen"
        Me.mnuutlFullScreen.Size = New System.Drawing.Size(239, 22)
        Me.mnuutlFullScreen.Tag = "1"
        Me.mnuutlFullScreen.Text = "Show on Full Screen"
        '
        'mnuutlSSaver
        '
        Me.mnuutlSSaver.Name = "mnuutlSSaver"
        Me.mnuutlSSaver.Size = New System.Drawing.Size(239, 22)
        Me.mnuutlSSaver.Tag = "1"
        Me.mnuutlSSaver.Text = "Screen Saver Setting"
        '
        'settingdevider1
        '
        Me.settingdevider1.AccessibleDescription = "S"
        Me.settingdevider1.Name = "settingdevider1"
        Me.settingdevider1.Size = New System.Drawing.Size(236, 6)
        '
        'mnuMoresettings
        '
        Me.mnuMoresettings.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuutlPartySelectionBrowser, Me.mnuutlBatchSelectionBrowser, Me.productsetting, Me.mnuQuickAccessSetting, Me.IEInvoice, Me.Adminapp, Me.mnubarmoresetting, Me.mnumailandsmssetting, Me.MnuMailSetting, Me.mnusmssetting, Me.mnuActivateSMS, Me.mnuactivatemail, Me.mnuactivateiemail, Me.mnupmsclouddrive, Me._mnuAwacsEmilan_0, Me._mnuAwacsEmilan_1, Me.xmlExport})
        Me.mnuMoresettings.Name = "mnuMoresettings"
        Me.mnuMoresettings.Size = New System.Drawing.Size(239, 22)
        Me.mnuMoresettings.Tag = "1"
        Me.mnuMoresettings.Text = "Settings"
        '
        'mnuutlPartySelectionBrowser
        '
        Me.mnuutlPartySelectionBrowser.Name = "mnuutlPartySelectionBrowser"
        Me.mnuutlPartySelectionBrowser.Size = New System.Drawing.Size(201, 22)
        Me.mnuutlPartySelectionBrowser.Tag = "1"
        Me.mnuutlPartySelectionBrowser.Text = "Party Selection Browser"
        '
        'mnuutlBatchSelectionBrowser
        '
        Me.mnuutlBatchSelectionBrowser.Name = "mnuutlBatchSelectionBrowser"
        Me.mnuutlBatchSelectionBrowser.Size = New System.Drawing.Size(201, 22)
        Me.mnuutlBatchSelectionBrowser.Tag = "1"
        Me.mnuutlBatchSelectionBrowser.Text = "Batch Selection Browser"
        '
        'productsetting
        '
        Me.productsetting.Name = "productsetting"
        Me.productsetting.Size = New System.Drawing.Size(201, 22)
        Me.productsetting.Tag = "1"
        Me.productsetting.Text = "Product Browser Setting"
        '
        'mnuQuickAccessSetting
        '
        Me.mnuQuickAccessSetting.Name = "mnuQuickAccessSetting"
        Me.mnuQuickAccessSetting.Size = New System.Drawing.Size(201, 22)
        Me.mnuQuickAccessSetting.Tag = "1"
        Me.mnuQuickAccessSetting.Text = "Quick Access Setting"
        '
        'IEInvoice
        '
        Me.IEInvoice.Name = "IEInvoice"
        Me.IEInvoice.Size = New System.Drawing.Size(201, 22)
        Me.IEInvoice.Tag = "1"
        Me.IEInvoice.Text = "Import/Export Invoices"
        '
        'Adminapp
        '
        Me.Adminapp.Name = "Adminapp"
        Me.Adminapp.Size = New System.Drawing.Size(201, 22)
        Me.Adminapp.Tag = "1"
        Me.Adminapp.Text = "Admin App"
        '
        'mnubarmoresetting
        '
        Me.mnubarmoresetting.AccessibleDescription = "S"
        Me.mnubarmoresetting.Name = "mnubarmoresetting"
        Me.mnubarmoresetting.Size = New System.Drawing.Size(198, 6)
        '
        'mnumailandsmssetting
        '
        Me.mnumailandsmssetting.Name = "mnumailandsmssetting"
        Me.mnumailandsmssetting.Size = New System.Drawing.Size(201, 22)
        Me.mnumailandsmssetting.Tag = "1"
        Me.mnumailandsmssetting.Text = "Mail and SMS Setting"
        '
        'MnuMailSetting
        '
        Me.MnuMailSetting.Name = "MnuMailSetting"
        Me.MnuMailSetting.Size = New System.Drawing.Size(201, 22)
        Me.MnuMailSetting.Text = "Mail Setting"
        '
        'mnusmssetting
        '
        Me.mnusmssetting.Name = "mnusmssetting"
        Me.mnusmssetting.Size = New System.Drawing.Size(201, 22)
        Me.mnusmssetting.Text = "SMS Setting"
        '
        'mnuActivateSMS
        '
        Me.mnuActivateSMS.Name = "mnuActivateSMS"
        Me.mnuActivateSMS.Size = New System.Drawing.Size(201, 22)
        Me.mnuActivateSMS.Tag = "1"
        Me.mnuActivateSMS.Text = "Activate SMS"
        '
        'mnuactivatemail
        '
        Me.mnuactivatemail.Name = "mnuactivatemail"
        Me.mnuactivatemail.Size = New System.Drawing.Size(201, 22)
        Me.mnuactivatemail.Tag = "1"
        Me.mnuactivatemail.Text = "Activate Mail"
        '
        'mnuactivateiemail
        '
        Me.mnuactivateiemail.Name = "mnuactivateiemail"
        Me.mnuactivateiemail.Size = New System.Drawing.Size(201, 22)
        Me.mnuactivateiemail.Tag = "1"
        Me.mnuactivateiemail.Text = "Activate IE-MAIL"
        '
        'mnupmsclouddrive
        '
        Me.mnupmsclouddrive.Name = "mnupmsclouddrive"
        Me.mnupmsclouddrive.Size = New System.Drawing.Size(201, 22)
        Me.mnupmsclouddrive.Text = "PMS Cloud Drive"
        '
        'xmlExport
        '
        Me.xmlExport.Name = "xmlExport"
        Me.xmlExport.Size = New System.Drawing.Size(201, 22)
        Me.xmlExport.Text = "XML Export"
        '
        'settingdevider2
        '
        Me.settingdevider2.AccessibleDescription = "S"
        Me.settingdevider2.Name = "settingdevider2"
        Me.settingdevider2.Size = New System.Drawing.Size(236, 6)
        '
        'mnumasterprint
        '
        Me.mnumasterprint.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuutmultiprint, Me.mnupurprintlabel, Me.mnuprdprintlabel})
        Me.mnumasterprint.Name = "mnumasterprint"
        Me.mnumasterprint.Size = New System.Drawing.Size(239, 22)
        Me.mnumasterprint.Text = "Print"
        '
        'mnuutmultiprint
        '
        Me.mnuutmultiprint.Name = "mnuutmultiprint"
        Me.mnuutmultiprint.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.mnuutmultiprint.Size = New System.Drawing.Size(173, 22)
        Me.mnuutmultiprint.Text = "Multi Print"
        '
        'mnupurprintlabel
        '
        Me.mnupurprintlabel.Name = "mnupurprintlabel"
        Me.mnupurprintlabel.Size = New System.Drawing.Size(173, 22)
        Me.mnupurprintlabel.Text = "Pur Print &Label"
        '
        'mnuprdprintlabel
        '
        Me.mnuprdprintlabel.Name = "mnuprdprintlabel"
        Me.mnuprdprintlabel.Size = New System.Drawing.Size(173, 22)
        Me.mnuprdprintlabel.Text = "Prod Print &Label"
        '
        'mnuutlmessrema
        '
        Me.mnuutlmessrema.Name = "mnuutlmessrema"
        Me.mnuutlmessrema.Size = New System.Drawing.Size(239, 22)
        Me.mnuutlmessrema.Tag = "1"
        Me.mnuutlmessrema.Text = "&Message && Remarks"
        '
        'mnuutlcalc
        '
        Me.mnuutlcalc.Name = "mnuutlcalc"
        Me.mnuutlcalc.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.mnuutlcalc.Size = New System.Drawing.Size(239, 22)
        Me.mnuutlcalc.Text = "Calculator"
        '
        'mnuutlOther
        '
        Me.mnuutlOther.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuutlclaim, Me.ToolStripMenuItem1, Me.ToolStripMenuItem4, Me.mnuutlrptanacommittment, Me.ToolStripMenuItem3, Me.mnuutlfyear, Me.mnuutlcommissionent, Me.mnuutlcleardate, Me.ToolStripMenuItem2, Me.mnuutlmasterledger, Me.mnuutlmreceiptissue, Me.mnuutlinvconvert, Me.mnuLoyalityPrivilageProgram, Me.mnurestart, Me.MNUEMI})
        Me.mnuutlOther.Name = "mnuutlOther"
        Me.mnuutlOther.Size = New System.Drawing.Size(239, 22)
        Me.mnuutlOther.Text = "Other Utility"
        '
        'mnuutlclaim
        '
        Me.mnuutlclaim.Name = "mnuutlclaim"
        Me.mnuutlclaim.Size = New System.Drawing.Size(214, 22)
        Me.mnuutlclaim.Text = "Claim Entry"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(214, 22)
        Me.ToolStripMenuItem1.Text = "Management Utilities"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuutlcustomformentry, Me.mnuutlcustomformmaster, Me.mnuutlcustomreport})
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(214, 22)
        Me.ToolStripMenuItem4.Text = "Custom Forms && Reports"
        '
        'mnuutlcustomformentry
        '
        Me.mnuutlcustomformentry.Name = "mnuutlcustomformentry"
        Me.mnuutlcustomformentry.Size = New System.Drawing.Size(186, 22)
        Me.mnuutlcustomformentry.Text = "Custom Form Entry"
        '
        'mnuutlcustomformmaster
        '
        Me.mnuutlcustomformmaster.Name = "mnuutlcustomformmaster"
        Me.mnuutlcustomformmaster.Size = New System.Drawing.Size(186, 22)
        Me.mnuutlcustomformmaster.Text = "Custom Form Master"
        '
        'mnuutlcustomreport
        '
        Me.mnuutlcustomreport.Name = "mnuutlcustomreport"
        Me.mnuutlcustomreport.Size = New System.Drawing.Size(186, 22)
        Me.mnuutlcustomreport.Text = "Custom Reports"
        '
        'mnuutlrptanacommittment
        '
        Me.mnuutlrptanacommittment.Name = "mnuutlrptanacommittment"
        Me.mnuutlrptanacommittment.Size = New System.Drawing.Size(214, 22)
        Me.mnuutlrptanacommittment.Text = "Committment Info"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.pmslrentry, Me.mnuutlrptanalrdispatch})
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(214, 22)
        Me.ToolStripMenuItem3.Text = "LR Details"
        '
        'pmslrentry
        '
        Me.pmslrentry.Name = "pmslrentry"
        Me.pmslrentry.Size = New System.Drawing.Size(167, 22)
        Me.pmslrentry.Text = "LR Entry"
        '
        'mnuutlrptanalrdispatch
        '
        Me.mnuutlrptanalrdispatch.Name = "mnuutlrptanalrdispatch"
        Me.mnuutlrptanalrdispatch.Size = New System.Drawing.Size(167, 22)
        Me.mnuutlrptanalrdispatch.Text = "LR Dispatch Form"
        '
        'mnuutlfyear
        '
        Me.mnuutlfyear.Name = "mnuutlfyear"
        Me.mnuutlfyear.Size = New System.Drawing.Size(214, 22)
        Me.mnuutlfyear.Text = "Financial Year"
        '
        'mnuutlcommissionent
        '
        Me.mnuutlcommissionent.Name = "mnuutlcommissionent"
        Me.mnuutlcommissionent.Size = New System.Drawing.Size(214, 22)
        Me.mnuutlcommissionent.Text = "Commission Entry"
        '
        'mnuutlcleardate
        '
        Me.mnuutlcleardate.Name = "mnuutlcleardate"
        Me.mnuutlcleardate.Size = New System.Drawing.Size(214, 22)
        Me.mnuutlcleardate.Text = "Voucher Clear Date"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuutlbankrecon, Me.mnuutlbankint, Me.mnuutlBankcopy, Me.mnuutlBankChequeReceive, Me.mnuutlChequeIssue})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(214, 22)
        Me.ToolStripMenuItem2.Text = "Banking"
        '
        'mnuutlbankrecon
        '
        Me.mnuutlbankrecon.Name = "mnuutlbankrecon"
        Me.mnuutlbankrecon.Size = New System.Drawing.Size(242, 22)
        Me.mnuutlbankrecon.Text = "Bank Reconciliation Entry"
        '
        'mnuutlbankint
        '
        Me.mnuutlbankint.Name = "mnuutlbankint"
        Me.mnuutlbankint.Size = New System.Drawing.Size(242, 22)
        Me.mnuutlbankint.Text = "Bank Interest Rate"
        '
        'mnuutlBankcopy
        '
        Me.mnuutlBankcopy.Name = "mnuutlBankcopy"
        Me.mnuutlBankcopy.Size = New System.Drawing.Size(242, 22)
        Me.mnuutlBankcopy.Text = "Bank Copy"
        '
        'mnuutlBankChequeReceive
        '
        Me.mnuutlBankChequeReceive.Name = "mnuutlBankChequeReceive"
        Me.mnuutlBankChequeReceive.Size = New System.Drawing.Size(242, 22)
        Me.mnuutlBankChequeReceive.Text = "Bank Cheque Receive"
        '
        'mnuutlChequeIssue
        '
        Me.mnuutlChequeIssue.Name = "mnuutlChequeIssue"
        Me.mnuutlChequeIssue.Size = New System.Drawing.Size(242, 22)
        Me.mnuutlChequeIssue.Text = "Cheque Issue to Supplier / Party"
        '
        'mnuutlmasterledger
        '
        Me.mnuutlmasterledger.Name = "mnuutlmasterledger"
        Me.mnuutlmasterledger.Size = New System.Drawing.Size(214, 22)
        Me.mnuutlmasterledger.Text = "Master Ledger"
        '
        'mnuutlmreceiptissue
        '
        Me.mnuutlmreceiptissue.Name = "mnuutlmreceiptissue"
        Me.mnuutlmreceiptissue.Size = New System.Drawing.Size(214, 22)
        Me.mnuutlmreceiptissue.Text = "M.Receipt Issue"
        '
        'mnuutlinvconvert
        '
        Me.mnuutlinvconvert.Name = "mnuutlinvconvert"
        Me.mnuutlinvconvert.Size = New System.Drawing.Size(214, 22)
        Me.mnuutlinvconvert.Text = "Invoice Conversion"
        '
        'mnuLoyalityPrivilageProgram
        '
        Me.mnuLoyalityPrivilageProgram.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCardTypeMaster, Me.mnuChoiceMaster, Me.mnuPrivilageCardEntry, Me.mnuPrivilageSettings, Me.mnuPrivilageSummery})
        Me.mnuLoyalityPrivilageProgram.Name = "mnuLoyalityPrivilageProgram"
        Me.mnuLoyalityPrivilageProgram.Size = New System.Drawing.Size(214, 22)
        Me.mnuLoyalityPrivilageProgram.Text = "Loyality/Privilage Program"
        '
        'mnuCardTypeMaster
        '
        Me.mnuCardTypeMaster.Name = "mnuCardTypeMaster"
        Me.mnuCardTypeMaster.Size = New System.Drawing.Size(177, 22)
        Me.mnuCardTypeMaster.Text = "Card Type Master"
        '
        'mnuChoiceMaster
        '
        Me.mnuChoiceMaster.Name = "mnuChoiceMaster"
        Me.mnuChoiceMaster.Size = New System.Drawing.Size(177, 22)
        Me.mnuChoiceMaster.Text = "Choice Master"
        '
        'mnuPrivilageCardEntry
        '
        Me.mnuPrivilageCardEntry.Name = "mnuPrivilageCardEntry"
        Me.mnuPrivilageCardEntry.Size = New System.Drawing.Size(177, 22)
        Me.mnuPrivilageCardEntry.Text = "Privilage Card Entry"
        '
        'mnuPrivilageSettings
        '
        Me.mnuPrivilageSettings.Name = "mnuPrivilageSettings"
        Me.mnuPrivilageSettings.Size = New System.Drawing.Size(177, 22)
        Me.mnuPrivilageSettings.Text = "Privilage Settings"
        '
        'mnuPrivilageSummery
        '
        Me.mnuPrivilageSummery.Name = "mnuPrivilageSummery"
        Me.mnuPrivilageSummery.Size = New System.Drawing.Size(177, 22)
        Me.mnuPrivilageSummery.Text = "Privilage Summery"
        '
        'mnurestart
        '
        Me.mnurestart.Name = "mnurestart"
        Me.mnurestart.Size = New System.Drawing.Size(214, 22)
        Me.mnurestart.Text = "Restart"
        '
        'MNUEMI
        '
        Me.MNUEMI.Name = "MNUEMI"
        Me.MNUEMI.Size = New System.Drawing.Size(214, 22)
        Me.MNUEMI.Text = "EMI"
        '
        'mnuutlletter
        '
        Me.mnuutlletter.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuutlletterent, Me.mnuUtlSendLetter})
        Me.mnuutlletter.Name = "mnuutlletter"
        Me.mnuutlletter.Size = New System.Drawing.Size(239, 22)
        Me.mnuutlletter.Text = "&Letter Master"
        '
        'mnuutlletterent
        '
        Me.mnuutlletterent.Name = "mnuutlletterent"
        Me.mnuutlletterent.Size = New System.Drawing.Size(173, 22)
        Me.mnuutlletterent.Text = "Letter Master &Entry"
        '
        'mnuUtlSendLetter
        '
        Me.mnuUtlSendLetter.Name = "mnuUtlSendLetter"
        Me.mnuUtlSendLetter.Size = New System.Drawing.Size(173, 22)
        Me.mnuUtlSendLetter.Text = "Send Letter"
        '
        'mnuutluser
        '
        Me.mnuutluser.Name = "mnuutluser"
        Me.mnuutluser.Size = New System.Drawing.Size(239, 22)
        Me.mnuutluser.Text = "User"
        '
        'mnuutlchacomp
        '
        Me.mnuutlchacomp.Name = "mnuutlchacomp"
        Me.mnuutlchacomp.Size = New System.Drawing.Size(239, 22)
        Me.mnuutlchacomp.Text = "C&hange Company"
        '
        'mnureport
        '
        Me.mnureport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuutlrptana, Me.mnuutlrptanareportff, Me.mnuutlrptanamanagement, Me.ToolStripSeparator1, Me.mnuGSTService})
        Me.mnureport.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.mnureport.Name = "mnureport"
        Me.mnureport.Size = New System.Drawing.Size(59, 20)
        Me.mnureport.Text = "R&Eports"
        '
        'mnuutlrptana
        '
        Me.mnuutlrptana.Name = "mnuutlrptana"
        Me.mnuutlrptana.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.mnuutlrptana.Size = New System.Drawing.Size(266, 22)
        Me.mnuutlrptana.Text = "&Report && Analysis"
        '
        'mnuutlrptanareportff
        '
        Me.mnuutlrptanareportff.Name = "mnuutlrptanareportff"
        Me.mnuutlrptanareportff.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F7), System.Windows.Forms.Keys)
        Me.mnuutlrptanareportff.Size = New System.Drawing.Size(266, 22)
        Me.mnuutlrptanareportff.Text = "Report Additional"
        '
        'mnuutlrptanamanagement
        '
        Me.mnuutlrptanamanagement.Name = "mnuutlrptanamanagement"
        Me.mnuutlrptanamanagement.ShortcutKeys = System.Windows.Forms.Keys.F7
        Me.mnuutlrptanamanagement.Size = New System.Drawing.Size(266, 22)
        Me.mnuutlrptanamanagement.Text = "Management Reports && Analysis"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.AccessibleDescription = "S"
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(263, 6)
        '
        'mnuGSTService
        '
        Me.mnuGSTService.Name = "mnuGSTService"
        Me.mnuGSTService.Size = New System.Drawing.Size(266, 22)
        Me.mnuGSTService.Text = "GST Services"
        '
        'mnuempservice
        '
        Me.mnuempservice.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuemployeemanagement})
        Me.mnuempservice.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.mnuempservice.Name = "mnuempservice"
        Me.mnuempservice.Size = New System.Drawing.Size(83, 20)
        Me.mnuempservice.Text = "Emp Service"
        '
        'mnuemployeemanagement
        '
        Me.mnuemployeemanagement.Name = "mnuemployeemanagement"
        Me.mnuemployeemanagement.Size = New System.Drawing.Size(223, 22)
        Me.mnuemployeemanagement.Text = "&Transaction && Management"
        '
        'mnuservice
        '
        Me.mnuservice.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuserviceopentable, Me.mnuservicespara, Me.mnuservicesdpara, Me.mnuImports, Me.mnuserviceclear, Me.mnuserviceselectedclear, Me.mnuCopy, Me.mnuserviceclose, Me.mnuserviceclosenv, Me.mnuserviceclosejmd, Me.mnuStockVerification, Me.mnuservicechangetaxplan, Me.mnuservicechangemasterrate, Me.mnuserviceresequence, Me.mnuserviceselectedsql, Me.mnuservicechangeprodcode, Me.mnuservicecleardata, Me.mnuservicechangeno, Me.mnuVerificationsOthers, Me.mnuserviceCheckDotNet, Me.mnuchangegroup})
        Me.mnuservice.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.mnuservice.Name = "mnuservice"
        Me.mnuservice.Size = New System.Drawing.Size(62, 20)
        Me.mnuservice.Text = "Ser&Vices"
        '
        'mnuserviceopentable
        '
        Me.mnuserviceopentable.Name = "mnuserviceopentable"
        Me.mnuserviceopentable.Size = New System.Drawing.Size(191, 22)
        Me.mnuserviceopentable.Text = "&Open Table"
        '
        'mnuservicespara
        '
        Me.mnuservicespara.Name = "mnuservicespara"
        Me.mnuservicespara.Size = New System.Drawing.Size(191, 22)
        Me.mnuservicespara.Text = "Parameter"
        '
        'mnuservicesdpara
        '
        Me.mnuservicesdpara.Name = "mnuservicesdpara"
        Me.mnuservicesdpara.Size = New System.Drawing.Size(191, 22)
        Me.mnuservicesdpara.Text = "Printing Parameter"
        '
        'mnuImports
        '
        Me.mnuImports.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuserviceImport, Me.mnuserviceimportcust, Me.mnuserviceimportgp, Me.mnuserviceimportRR, Me.mnuserviceFromAny})
        Me.mnuImports.Name = "mnuImports"
        Me.mnuImports.Size = New System.Drawing.Size(191, 22)
        Me.mnuImports.Text = "Imports"
        '
        'mnuserviceImport
        '
        Me.mnuserviceImport.Name = "mnuserviceImport"
        Me.mnuserviceImport.Size = New System.Drawing.Size(233, 22)
        Me.mnuserviceImport.Text = "&Import Data"
        '
        'mnuserviceimportcust
        '
        Me.mnuserviceimportcust.Name = "mnuserviceimportcust"
        Me.mnuserviceimportcust.Size = New System.Drawing.Size(233, 22)
        Me.mnuserviceimportcust.Text = "Import Customer"
        '
        'mnuserviceimportgp
        '
        Me.mnuserviceimportgp.Name = "mnuserviceimportgp"
        Me.mnuserviceimportgp.Size = New System.Drawing.Size(233, 22)
        Me.mnuserviceimportgp.Text = "Import From GP"
        '
        'mnuserviceimportRR
        '
        Me.mnuserviceimportRR.Name = "mnuserviceimportRR"
        Me.mnuserviceimportRR.Size = New System.Drawing.Size(233, 22)
        Me.mnuserviceimportRR.Text = "Import From R_Sri"
        '
        'mnuserviceFromAny
        '
        Me.mnuserviceFromAny.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuserviceImportMaster, Me.mnuserviceImportPlan, Me.mnuserviceimportdata})
        Me.mnuserviceFromAny.Name = "mnuserviceFromAny"
        Me.mnuserviceFromAny.Size = New System.Drawing.Size(233, 22)
        Me.mnuserviceFromAny.Text = "Import (External Data E.g. XLS)"
        '
        'mnuserviceImportMaster
        '
        Me.mnuserviceImportMaster.Name = "mnuserviceImportMaster"
        Me.mnuserviceImportMaster.Size = New System.Drawing.Size(175, 22)
        Me.mnuserviceImportMaster.Text = "Import Plan Master"
        '
        'mnuserviceImportPlan
        '
        Me.mnuserviceImportPlan.Name = "mnuserviceImportPlan"
        Me.mnuserviceImportPlan.Size = New System.Drawing.Size(175, 22)
        Me.mnuserviceImportPlan.Text = "Import Plan"
        '
        'mnuserviceimportdata
        '
        Me.mnuserviceimportdata.Name = "mnuserviceimportdata"
        Me.mnuserviceimportdata.Size = New System.Drawing.Size(175, 22)
        Me.mnuserviceimportdata.Text = "Import Data"
        '
        'mnuserviceclear
        '
        Me.mnuserviceclear.Name = "mnuserviceclear"
        Me.mnuserviceclear.Size = New System.Drawing.Size(191, 22)
        Me.mnuserviceclear.Text = "&Clear Data"
        '
        'mnuserviceselectedclear
        '
        Me.mnuserviceselectedclear.Name = "mnuserviceselectedclear"
        Me.mnuserviceselectedclear.Size = New System.Drawing.Size(191, 22)
        Me.mnuserviceselectedclear.Text = "Selected Clear"
        '
        'mnuCopy
        '
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.Size = New System.Drawing.Size(191, 22)
        Me.mnuCopy.Text = "Copy"
        '
        'mnuserviceclose
        '
        Me.mnuserviceclose.Name = "mnuserviceclose"
        Me.mnuserviceclose.Size = New System.Drawing.Size(191, 22)
        Me.mnuserviceclose.Text = "Close Financial Year"
        '
        'mnuserviceclosenv
        '
        Me.mnuserviceclosenv.Name = "mnuserviceclosenv"
        Me.mnuserviceclosenv.Size = New System.Drawing.Size(191, 22)
        Me.mnuserviceclosenv.Text = "Convert From NV"
        '
        'mnuserviceclosejmd
        '
        Me.mnuserviceclosejmd.Name = "mnuserviceclosejmd"
        Me.mnuserviceclosejmd.Size = New System.Drawing.Size(191, 22)
        Me.mnuserviceclosejmd.Text = "Convert From JMD"
        '
        'mnuStockVerification
        '
        Me.mnuStockVerification.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuservicestockverification, Me.mnuservicestockverificationsingle, Me.mnuStockGodownVerification})
        Me.mnuStockVerification.Name = "mnuStockVerification"
        Me.mnuStockVerification.Size = New System.Drawing.Size(191, 22)
        Me.mnuStockVerification.Text = "Stock Verification"
        '
        'mnuservicestockverification
        '
        Me.mnuservicestockverification.Name = "mnuservicestockverification"
        Me.mnuservicestockverification.Size = New System.Drawing.Size(214, 22)
        Me.mnuservicestockverification.Text = "Stock Verification"
        '
        'mnuservicestockverificationsingle
        '
        Me.mnuservicestockverificationsingle.Name = "mnuservicestockverificationsingle"
        Me.mnuservicestockverificationsingle.Size = New System.Drawing.Size(214, 22)
        Me.mnuservicestockverificationsingle.Text = "Stock Verification (Single)"
        '
        'mnuStockGodownVerification
        '
        Me.mnuStockGodownVerification.Name = "mnuStockGodownVerification"
        Me.mnuStockGodownVerification.Size = New System.Drawing.Size(214, 22)
        Me.mnuStockGodownVerification.Text = "Stock Godown Verification"
        '
        'mnuservicechangetaxplan
        '
        Me.mnuservicechangetaxplan.Name = "mnuservicechangetaxplan"
        Me.mnuservicechangetaxplan.Size = New System.Drawing.Size(191, 22)
        Me.mnuservicechangetaxplan.Text = "Change Tax Plan"
        '
        'mnuservicechangemasterrate
        '
        Me.mnuservicechangemasterrate.Name = "mnuservicechangemasterrate"
        Me.mnuservicechangemasterrate.Size = New System.Drawing.Size(191, 22)
        Me.mnuservicechangemasterrate.Text = "Change Master Rate"
        '
        'mnuserviceresequence
        '
        Me.mnuserviceresequence.Name = "mnuserviceresequence"
        Me.mnuserviceresequence.Size = New System.Drawing.Size(191, 22)
        Me.mnuserviceresequence.Text = "Re-Sequence"
        '
        'mnuserviceselectedsql
        '
        Me.mnuserviceselectedsql.Name = "mnuserviceselectedsql"
        Me.mnuserviceselectedsql.Size = New System.Drawing.Size(191, 22)
        Me.mnuserviceselectedsql.Text = "Selected Statement"
        '
        'mnuservicechangeprodcode
        '
        Me.mnuservicechangeprodcode.Name = "mnuservicechangeprodcode"
        Me.mnuservicechangeprodcode.Size = New System.Drawing.Size(191, 22)
        Me.mnuservicechangeprodcode.Text = "Change Product Code"
        '
        'mnuservicecleardata
        '
        Me.mnuservicecleardata.Name = "mnuservicecleardata"
        Me.mnuservicecleardata.Size = New System.Drawing.Size(191, 22)
        Me.mnuservicecleardata.Text = "Clear All Data"
        '
        'mnuservicechangeno
        '
        Me.mnuservicechangeno.Name = "mnuservicechangeno"
        Me.mnuservicechangeno.Size = New System.Drawing.Size(191, 22)
        Me.mnuservicechangeno.Text = "Change NO."
        '
        'mnuVerificationsOthers
        '
        Me.mnuVerificationsOthers.Name = "mnuVerificationsOthers"
        Me.mnuVerificationsOthers.Size = New System.Drawing.Size(191, 22)
        Me.mnuVerificationsOthers.Text = "Verifications (Others)"
        '
        'mnuserviceCheckDotNet
        '
        Me.mnuserviceCheckDotNet.Name = "mnuserviceCheckDotNet"
        Me.mnuserviceCheckDotNet.Size = New System.Drawing.Size(191, 22)
        Me.mnuserviceCheckDotNet.Text = "Check DotNet"
        '
        'mnuchangegroup
        '
        Me.mnuchangegroup.Name = "mnuchangegroup"
        Me.mnuchangegroup.Size = New System.Drawing.Size(191, 22)
        Me.mnuchangegroup.Text = "Change Group"
        '
        'mnuWindow
        '
        Me.mnuWindow.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.mnuWindow.Name = "mnuWindow"
        Me.mnuWindow.Size = New System.Drawing.Size(63, 20)
        Me.mnuWindow.Text = "&Window"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpContents, Me.mnuHelpSearch, Me.mnuAutoUpdate, Me.ToolStripMenuItem5, Me.mnuHelppresentation, Me.mnuHelpregister})
        Me.mnuHelp.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnuHelp.Text = "&Help"
        '
        'mnuHelpContents
        '
        Me.mnuHelpContents.Name = "mnuHelpContents"
        Me.mnuHelpContents.Size = New System.Drawing.Size(185, 22)
        Me.mnuHelpContents.Text = "&Contents"
        '
        'mnuHelpSearch
        '
        Me.mnuHelpSearch.Name = "mnuHelpSearch"
        Me.mnuHelpSearch.Size = New System.Drawing.Size(185, 22)
        Me.mnuHelpSearch.Text = "&Search For Help On..."
        '
        'mnuAutoUpdate
        '
        Me.mnuAutoUpdate.Image = My.Resources.Resources.icon_img_down
        Me.mnuAutoUpdate.Name = "mnuAutoUpdate"
        Me.mnuAutoUpdate.Size = New System.Drawing.Size(185, 22)
        Me.mnuAutoUpdate.Text = "&Update My Software"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(185, 22)
        Me.ToolStripMenuItem5.Text = "Undo Update"
        Me.ToolStripMenuItem5.Visible = False
        '
        'mnuHelppresentation
        '
        Me.mnuHelppresentation.Name = "mnuHelppresentation"
        Me.mnuHelppresentation.Size = New System.Drawing.Size(185, 22)
        Me.mnuHelppresentation.Text = "Presentation"
        '
        'mnuHelpregister
        '
        Me.mnuHelpregister.Name = "mnuHelpregister"
        Me.mnuHelpregister.Size = New System.Drawing.Size(185, 22)
        Me.mnuHelpregister.Text = "Register"
        '
        'mnuFavorite
        '
        Me.mnuFavorite.Image = My.Resources.Resources.favorite
        Me.mnuFavorite.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.mnuFavorite.Name = "mnuFavorite"
        Me.mnuFavorite.Size = New System.Drawing.Size(77, 20)
        Me.mnuFavorite.Text = "Favorite"
        '
        'mnuFrequent
        '
        Me.mnuFrequent.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFre1})
        Me.mnuFrequent.Image = My.Resources.Resources.History1
        Me.mnuFrequent.Name = "mnuFrequent"
        Me.mnuFrequent.Size = New System.Drawing.Size(82, 20)
        Me.mnuFrequent.Text = "Frequent"
        '
        'mnuFre1
        '
        Me.mnuFre1.Name = "mnuFre1"
        Me.mnuFre1.Size = New System.Drawing.Size(96, 22)
        Me.mnuFre1.Text = "Fre1"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbPrint})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(983, 25)
        Me.ToolStrip1.TabIndex = 7
        Me.ToolStrip1.Text = "ToolStrip1"
        Me.ToolStrip1.Visible = False
        '
        'tsbPrint
        '
        Me.tsbPrint.BackColor = System.Drawing.Color.Transparent
        Me.tsbPrint.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.tsbPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrint.Name = "tsbPrint"
        Me.tsbPrint.Size = New System.Drawing.Size(23, 22)
        '
        'PicturePPT1
        '
        Me.PicturePPT1.BackColor = System.Drawing.SystemColors.Control
        Me.PicturePPT1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PicturePPT1.Controls.Add(Me.RichTextBox1)
        Me.PicturePPT1.Controls.Add(Me.Txtppt)
        Me.PicturePPT1.Controls.Add(Me.Chkppt)
        Me.PicturePPT1.Controls.Add(Me.TxtFrmCtrl)
        Me.PicturePPT1.Cursor = System.Windows.Forms.Cursors.Default
        Me.PicturePPT1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PicturePPT1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PicturePPT1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PicturePPT1.Location = New System.Drawing.Point(0, 24)
        Me.PicturePPT1.Name = "PicturePPT1"
        Me.PicturePPT1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PicturePPT1.Size = New System.Drawing.Size(983, 37)
        Me.PicturePPT1.TabIndex = 8
        Me.PicturePPT1.TabStop = True
        Me.PicturePPT1.Visible = False
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox1.Location = New System.Drawing.Point(151, 2)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(103, 22)
        Me.RichTextBox1.TabIndex = 8
        Me.RichTextBox1.Text = ""
        Me.RichTextBox1.Visible = False
        '
        'Txtppt
        '
        Me.Txtppt.AcceptsReturn = True
        Me.Txtppt.BackColor = System.Drawing.SystemColors.Window
        Me.Txtppt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txtppt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txtppt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txtppt.Location = New System.Drawing.Point(4, 4)
        Me.Txtppt.Name = "Txtppt"
        Me.Txtppt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txtppt.Size = New System.Drawing.Size(37, 20)
        Me.Txtppt.TabIndex = 6
        '
        'Chkppt
        '
        Me.Chkppt.BackColor = System.Drawing.SystemColors.Control
        Me.Chkppt.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chkppt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chkppt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Chkppt.Location = New System.Drawing.Point(48, 4)
        Me.Chkppt.Name = "Chkppt"
        Me.Chkppt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chkppt.Size = New System.Drawing.Size(13, 17)
        Me.Chkppt.TabIndex = 5
        Me.Chkppt.UseVisualStyleBackColor = False
        '
        'TxtFrmCtrl
        '
        Me.TxtFrmCtrl.AcceptsReturn = True
        Me.TxtFrmCtrl.BackColor = System.Drawing.SystemColors.Window
        Me.TxtFrmCtrl.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtFrmCtrl.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFrmCtrl.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtFrmCtrl.Location = New System.Drawing.Point(88, 4)
        Me.TxtFrmCtrl.Name = "TxtFrmCtrl"
        Me.TxtFrmCtrl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtFrmCtrl.Size = New System.Drawing.Size(57, 20)
        Me.TxtFrmCtrl.TabIndex = 4
        Me.TxtFrmCtrl.Text = "Text1"
        '
        'Text1
        '
        Me.Text1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Text1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text1.Location = New System.Drawing.Point(18, 0)
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(41, 17)
        Me.Text1.TabIndex = 7
        Me.Text1.Text = ""
        Me.Text1.Visible = False
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.Color.Transparent
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Picture1.Controls.Add(Me.WebBrowser1)
        Me.Picture1.Controls.Add(Me.Text1)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Picture1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture1.ForeColor = System.Drawing.Color.Red
        Me.Picture1.Location = New System.Drawing.Point(0, 397)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(1005, 24)
        Me.Picture1.TabIndex = 0
        '
        'WebBrowser1
        '
        Me.WebBrowser1.BackColor = System.Drawing.Color.White
        Me.WebBrowser1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.WebBrowser1.Cursor = System.Windows.Forms.Cursors.Default
        Me.WebBrowser1.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WebBrowser1.ForeColor = System.Drawing.Color.Black
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.ReadOnly = True
        Me.WebBrowser1.Size = New System.Drawing.Size(1366, 21)
        Me.WebBrowser1.TabIndex = 10
        Me.WebBrowser1.Text = ""
        '
        'Timer8
        '
        Me.Timer8.Interval = 2000
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'BackgroundWorker2
        '
        Me.BackgroundWorker2.WorkerReportsProgress = True
        Me.BackgroundWorker2.WorkerSupportsCancellation = True
        '
        'tmrApplicationControl
        '
        Me.tmrApplicationControl.Enabled = True
        Me.tmrApplicationControl.Interval = 300000
        '
        'BackgroundWorker4
        '
        Me.BackgroundWorker4.WorkerReportsProgress = True
        Me.BackgroundWorker4.WorkerSupportsCancellation = True
        '
        'RefByToolStripMenuItem1
        '
        Me.RefByToolStripMenuItem1.Name = "RefByToolStripMenuItem1"
        Me.RefByToolStripMenuItem1.Size = New System.Drawing.Size(210, 22)
        Me.RefByToolStripMenuItem1.Text = "Ref. By"
        '
        'MDIFormOld
        '
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(1005, 421)
        Me.Controls.Add(Me.PicturePPT1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Pic_InfoVer)
        Me.Controls.Add(Me.Pic_InfoHor)
        Me.Controls.Add(Me.MainMenu1)
        Me.Controls.Add(Me.Picture1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Location = New System.Drawing.Point(11, -53)
        Me.MainMenuStrip = Me.MainMenu1
        Me.Name = "MDIFormOld"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RightToLeftLayout = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PMS"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.Pic_InfoVer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_InfoHor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mnuAwacsEmilan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mnuFav1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.PicturePPT1.ResumeLayout(False)
        Me.PicturePPT1.PerformLayout()
        Me.Picture1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
