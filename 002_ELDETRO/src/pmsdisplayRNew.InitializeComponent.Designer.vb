Partial Friend Class pmsdisplayRNew
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponent()
        ' Favourite (right-click) and frequent-menu handlers on every report item, as Form111New's New() attaches them.
        For Each item As ToolStripMenuItem In MainMenu1.Items.OfType(Of ToolStripMenuItem)()
            AddHandlerForMouseClick(item)
        Next
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Combo3 = New System.Windows.Forms.ComboBox()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command7 = New System.Windows.Forms.Button()
        Me.OptionButton2 = New System.Windows.Forms.RadioButton()
        Me.OptionButton1 = New System.Windows.Forms.RadioButton()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.CommonDialog1Open = New System.Windows.Forms.OpenFileDialog()
        Me.CommonDialog1Save = New System.Windows.Forms.SaveFileDialog()
        Me.CommonDialog1Font = New System.Windows.Forms.FontDialog()
        Me.CommonDialog1Color = New System.Windows.Forms.ColorDialog()
        Me.CommonDialog1Print = New System.Windows.Forms.PrintDialog()
        Me.Command1 = New System.Windows.Forms.Button()
        Me._Label8_3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label8 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.mnurptsalesstockstatdetail = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnulist = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopupMenuUnfreeze = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopupMenuChangeDate = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripSeparator41 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator42 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripDDButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator44 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.btnOption = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator45 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator46 = New System.Windows.Forms.ToolStripSeparator()
        Me.SaleReportToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PurchaseReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OtherReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FinalStatementToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CompanyWiseBillWiseReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PurchaseAndSaleReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MonthlyExpenseReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DateWiseBillWiseExpenseReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlMenuArrangement = New System.Windows.Forms.Panel()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.lblCallHelp = New System.Windows.Forms.Label()
        Me.MonthlySummaryToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegularCustomerConjuctionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListOfRegularCustomerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegularCustomerMissingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.ToolBar = New System.Windows.Forms.ToolStrip()
        Me.SplitBtnSort = New System.Windows.Forms.ToolStripMenuItem()
        Me.AscendingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DescendingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSplitBtnExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToExcelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToWordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToHTMLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToPDFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSplitBtnSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.FindToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReplaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSplitBtnSetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveDefaultColPosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GetDefaultColPosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSplitBtnGrid = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FreezeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator34 = New System.Windows.Forms.ToolStripSeparator()
        Me.InsertRowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsertColToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveRowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveColToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSplitBtnSTotal = New System.Windows.Forms.ToolStripMenuItem()
        Me.SubTotalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearSubTotalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSplitBtnFunction = New System.Windows.Forms.ToolStripMenuItem()
        Me.SUMRowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SUMColumnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator37 = New System.Windows.Forms.ToolStripSeparator()
        Me.MaxRowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MaxColumnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator38 = New System.Windows.Forms.ToolStripSeparator()
        Me.MinRowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MinColumnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripBtnClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.ToolStripBtnPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripBtnExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator290 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator300 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator310 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator320 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator330 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator36 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator39 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator40 = New System.Windows.Forms.ToolStripSeparator()
        Me.IncomeAndExpenseReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.MonthlySummaryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DetailToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MonthlySaleOutstandingReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaleRegisterBillWiseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountbookssales = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountbookssalesdatewise = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountbookssalesaccount = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountbookssalecreditregister = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuaccountbookssaleparty = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdjustToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UnAdjustToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdjustToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.UnAdjustToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator()
        Me.GSTLedgerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ElectronicCashLedgerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ElectronicCreditLedgerOfRegisteredPersonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ElectronicLiabilityRegisterOfRegisteredPersonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GSTReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator48 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripBtnMail = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator51 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.dg = New System.Windows.Forms.DataGridView()
        Me.ReffByToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSpecialReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.PurchaseReportToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.StockReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShortListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFavorite = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFav1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFrequent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFre1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AreaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HeadQuaterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DiscountToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SchemeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BillWiseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProductWiseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CompanyWiseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SummaryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CommissionProductToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CommissionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProductDetailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSaveMakeDefaultSetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuOverwriteSetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColReportSavedBox = New System.Windows.Forms.ToolStripComboBox()
        Me.SettingMakeDefault = New System.Windows.Forms.ToolStripMenuItem()
        Me.DelSetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingBox = New System.Windows.Forms.ToolStrip()
        Me.ComboSavedBox = New System.Windows.Forms.ToolStripComboBox()
        Me.CompanyWiseToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CurrentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SupplierToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SupplierAnalysisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegularCustomerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PurchaseOrderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ALLToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.BreakageExpiryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SupplierWiseProductListToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SupplierWiseCompanyListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CompanyWiseSupplierListToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PurchaseNetSummaryToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PurchaseNetDetailToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SupplierListWithProductToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PurchaseMarginComparisonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SupplierSummaryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProductAnalysisReportToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CompanyGroupWiseToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PartyProductWiseToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RefBySaleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NonMovingPartySupplierAccountToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CustomerWithNoBillingToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrescriptionRegisterToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShedualH1RegisterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalePurchasePercentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaleReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UseDate2 = New System.Windows.Forms.MaskedTextBox()
        Me.UseDate1 = New System.Windows.Forms.MaskedTextBox()
        Me.Frame2 = New System.Windows.Forms.Panel()
        Me.lblGSTR = New System.Windows.Forms.Label()
        Me.PopupMenuOpenNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopupMenuCurrentReportPeriod = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopupMenuForm11 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Combo1 = New System.Windows.Forms.ComboBox()
        Me.Combo2 = New System.Windows.Forms.ComboBox()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainMenu1.SuspendLayout()
        Me.pnlMenuArrangement.SuspendLayout()
        Me.ToolStripContainer1.BottomToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.RightToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.ToolBar.SuspendLayout()
        Me.SettingBox.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.PopupMenuForm11.SuspendLayout()
        Me.SuspendLayout()
        Me.Combo3.AllowDrop = True
        Me.Combo3.BackColor = System.Drawing.SystemColors.Window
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
        Me.Command2.BackColor = System.Drawing.Color.Lime
        Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(272, 522)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(113, 25)
        Me.Command2.TabIndex = 7
        Me.Command2.Text = "&Print / Preview"
        Me.Command2.UseVisualStyleBackColor = False
        Me.Command7.BackColor = System.Drawing.Color.Transparent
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
        Me.OptionButton2.AutoSize = True
        Me.OptionButton2.Location = New System.Drawing.Point(56, 7)
        Me.OptionButton2.Name = "OptionButton2"
        Me.OptionButton2.Size = New System.Drawing.Size(45, 18)
        Me.OptionButton2.TabIndex = 9
        Me.OptionButton2.Text = "DES"
        Me.OptionButton1.AutoSize = True
        Me.OptionButton1.Location = New System.Drawing.Point(3, 6)
        Me.OptionButton1.Name = "OptionButton1"
        Me.OptionButton1.Size = New System.Drawing.Size(47, 18)
        Me.OptionButton1.TabIndex = 8
        Me.OptionButton1.Text = "ASC"
        Me.RichTextBox1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox1.Location = New System.Drawing.Point(832, 446)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.RichTextBox1.Size = New System.Drawing.Size(113, 25)
        Me.RichTextBox1.TabIndex = 12
        Me.RichTextBox1.TabStop = False
        Me.RichTextBox1.Text = "RichTextBox1"
        Me.RichTextBox1.Visible = False
        Me.Command1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Command1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(192, 522)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(73, 25)
        Me.Command1.TabIndex = 6
        Me.Command1.Text = "Re&Ject"
        Me.Command1.UseVisualStyleBackColor = False
        Me._Label8_3.BackColor = System.Drawing.Color.Transparent
        Me._Label8_3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label8_3.Location = New System.Drawing.Point(476, 524)
        Me._Label8_3.Name = "_Label8_3"
        Me._Label8_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_3.Size = New System.Drawing.Size(145, 25)
        Me._Label8_3.TabIndex = 20
        Me._Label8_3.Text = "Current Report Period :"
        Me._Label8_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(496, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(41, 17)
        Me.Label4.TabIndex = 16
        Me.Label4.Visible = False
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(528, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(49, 17)
        Me.Label2.TabIndex = 14
        Me.Label2.Visible = False
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(32, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(129, 17)
        Me.Label1.TabIndex = 13
        Me.Label1.Visible = False
        Me.Label8.SetIndex(Me._Label8_3, CType(3, Short))
        Me.mnulist.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.mnulist.Name = "mnulist"
        Me.mnulist.Size = New System.Drawing.Size(64, 24)
        Me.mnulist.Text = "&Listing"
        Me.PopupMenuUnfreeze.Name = "PopupMenuUnfreeze"
        Me.PopupMenuUnfreeze.Size = New System.Drawing.Size(233, 22)
        Me.PopupMenuUnfreeze.Text = "UnFreeze Grid"
        Me.PopupMenuUnfreeze.Visible = False
        Me.PopupMenuChangeDate.Name = "PopupMenuChangeDate"
        Me.PopupMenuChangeDate.Size = New System.Drawing.Size(233, 22)
        Me.PopupMenuChangeDate.Text = "Change Date"
        Me.MainMenu1.Dock = System.Windows.Forms.DockStyle.Top
        Me.MainMenu1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.MainMenu1.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnulist, Me.mnuFavorite, Me.mnuFrequent})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.AllowMerge = False
        Me.MainMenu1.Size = New System.Drawing.Size(1101, 28)
        Me.MainMenu1.TabIndex = 21
        Me.ToolStripSeparator41.Name = "ToolStripSeparator41"
        Me.ToolStripSeparator41.Size = New System.Drawing.Size(6, 28)
        Me.ToolStripSeparator42.Name = "ToolStripSeparator42"
        Me.ToolStripSeparator42.Size = New System.Drawing.Size(6, 28)
        Me.ToolStripDDButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDDButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuSaveMakeDefaultSetting, Me.ToolStripSeparator44, Me.ComboSavedBox, Me.MenuOverwriteSetting, Me.ToolStripSeparator46})
        Me.ToolStripDDButton.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripDDButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDDButton.Name = "ToolStripDDButton"
        Me.ToolStripDDButton.Size = New System.Drawing.Size(103, 28)
        Me.ToolStripDDButton.Text = "Save Setting"
        Me.ToolStripSeparator44.Name = "ToolStripSeparator44"
        Me.ToolStripSeparator44.Size = New System.Drawing.Size(278, 6)
        Me.ToolStripLabel1.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(116, 25)
        Me.ToolStripLabel1.Text = "Custom Settings"
        Me.btnOption.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnOption.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SettingMakeDefault, Me.ToolStripSeparator45, Me.DelSetting})
        Me.btnOption.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOption.Image = My.Resources.Resources.EMIPART
        Me.btnOption.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnOption.Name = "btnOption"
        Me.btnOption.Size = New System.Drawing.Size(28, 28)
        Me.btnOption.Text = "Option"
        Me.btnOption.ToolTipText = "Option For Selected Setting"
        Me.ToolStripSeparator45.Name = "ToolStripSeparator45"
        Me.ToolStripSeparator45.Size = New System.Drawing.Size(231, 6)
        Me.ToolStripSeparator46.Name = "ToolStripSeparator46"
        Me.ToolStripSeparator46.Size = New System.Drawing.Size(278, 6)
        Me.SaleReportToolStripMenuItem1.Name = "SaleReportToolStripMenuItem1"
        Me.SaleReportToolStripMenuItem1.Size = New System.Drawing.Size(204, 22)
        Me.SaleReportToolStripMenuItem1.Text = "Sale Report"
        Me.PurchaseReportToolStripMenuItem.Name = "PurchaseReportToolStripMenuItem"
        Me.PurchaseReportToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.PurchaseReportToolStripMenuItem.Text = "Purchase Report"
        Me.OtherReportToolStripMenuItem.Name = "OtherReportToolStripMenuItem"
        Me.OtherReportToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.OtherReportToolStripMenuItem.Text = "Other Report"
        Me.FinalStatementToolStripMenuItem.Name = "FinalStatementToolStripMenuItem"
        Me.FinalStatementToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.FinalStatementToolStripMenuItem.Text = "Final Statement "
        Me.FinalStatementToolStripMenuItem.ToolTipText = "Final Statement Report"
        Me.CompanyWiseBillWiseReportToolStripMenuItem.Name = "CompanyWiseBillWiseReportToolStripMenuItem"
        Me.CompanyWiseBillWiseReportToolStripMenuItem.Size = New System.Drawing.Size(273, 22)
        Me.CompanyWiseBillWiseReportToolStripMenuItem.Text = "Company Wise Bill Wise Report"
        Me.PurchaseAndSaleReportToolStripMenuItem.Name = "PurchaseAndSaleReportToolStripMenuItem"
        Me.PurchaseAndSaleReportToolStripMenuItem.Size = New System.Drawing.Size(237, 22)
        Me.PurchaseAndSaleReportToolStripMenuItem.Text = "Purchase And Sale Report"
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(253, 22)
        Me.ToolStripMenuItem8.Text = "Extract Register"
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(253, 22)
        Me.ToolStripMenuItem7.Text = "LC Register"
        Me.MonthlyExpenseReportToolStripMenuItem.Image = My.Resources.Resources.crystalreport
        Me.MonthlyExpenseReportToolStripMenuItem.Name = "MonthlyExpenseReportToolStripMenuItem"
        Me.MonthlyExpenseReportToolStripMenuItem.Size = New System.Drawing.Size(291, 22)
        Me.MonthlyExpenseReportToolStripMenuItem.Text = "Monthly Expense Report"
        Me.DateWiseBillWiseExpenseReportToolStripMenuItem.Image = My.Resources.Resources.crystalreport
        Me.DateWiseBillWiseExpenseReportToolStripMenuItem.Name = "DateWiseBillWiseExpenseReportToolStripMenuItem"
        Me.DateWiseBillWiseExpenseReportToolStripMenuItem.Size = New System.Drawing.Size(291, 22)
        Me.DateWiseBillWiseExpenseReportToolStripMenuItem.Text = "Date Wise Bill Wise Expense Report"
        Me.pnlMenuArrangement.BackgroundImage = My.Resources.Resources.rptBack
        Me.pnlMenuArrangement.Controls.Add(Me.PictureBox3)
        Me.pnlMenuArrangement.Controls.Add(Me.lblCallHelp)
        Me.pnlMenuArrangement.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pnlMenuArrangement.Location = New System.Drawing.Point(495, 556)
        Me.pnlMenuArrangement.Name = "pnlMenuArrangement"
        Me.pnlMenuArrangement.Size = New System.Drawing.Size(306, 35)
        Me.pnlMenuArrangement.TabIndex = 99
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Image = My.Resources.Resources.cms_faq
        Me.PictureBox3.Location = New System.Drawing.Point(8, 10)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(21, 22)
        Me.PictureBox3.TabIndex = 1
        Me.PictureBox3.TabStop = False
        Me.lblCallHelp.AutoSize = True
        Me.lblCallHelp.BackColor = System.Drawing.Color.Transparent
        Me.lblCallHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCallHelp.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCallHelp.ForeColor = System.Drawing.Color.Black
        Me.lblCallHelp.Location = New System.Drawing.Point(33, 9)
        Me.lblCallHelp.Name = "lblCallHelp"
        Me.lblCallHelp.Size = New System.Drawing.Size(222, 19)
        Me.lblCallHelp.TabIndex = 0
        Me.lblCallHelp.Text = "Help For Menu Arrangement"
        Me.MonthlySummaryToolStripMenuItem1.Name = "MonthlySummaryToolStripMenuItem1"
        Me.MonthlySummaryToolStripMenuItem1.Size = New System.Drawing.Size(325, 24)
        Me.MonthlySummaryToolStripMenuItem1.Text = "Monthly Summary"
        Me.ToolStripContainer1.AllowDrop = True
        Me.ToolStripContainer1.BottomToolStripPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ToolStripContainer1.BottomToolStripPanel.Controls.Add(Me.SettingBox)
        Me.ToolStripContainer1.ContentPanel.AutoScroll = True
        Me.ToolStripContainer1.ContentPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.btnClose)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Command3)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Combo3)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.UseDate2)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.UseDate1)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Command2)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Combo2)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Frame2)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.RichTextBox1)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Combo1)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Command1)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me._Label8_3)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Label4)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Label2)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Label1)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.pnlMenuArrangement)
        Me.ToolStripContainer1.ContentPanel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(1017, 564)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ToolStripContainer1.RightToolStripPanel.Controls.Add(Me.ToolBar)
        Me.ToolStripContainer1.Size = New System.Drawing.Size(1101, 620)
        Me.ToolStripContainer1.TabIndex = 41
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        Me.ToolBar.BackColor = System.Drawing.Color.Transparent
        Me.ToolBar.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBar.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator48, Me.ToolStripBtnClose, Me.ToolStripSeparator290, Me.SplitBtnSort, Me.ToolStripSeparator300, Me.ToolStripSplitBtnExport, Me.ToolStripSeparator310, Me.ToolStripSplitBtnSearch, Me.ToolStripSeparator320, Me.ToolStripSplitBtnSetting, Me.ToolStripSeparator330, Me.ToolStripSplitBtnGrid, Me.ToolStripSeparator35, Me.ToolStripSplitBtnSTotal, Me.ToolStripSeparator36, Me.ToolStripSplitBtnFunction, Me.ToolStripSeparator39, Me.ToolStripBtnPrint, Me.ToolStripSeparator40, Me.ToolStripBtnMail, Me.ToolStripSeparator51, Me.ToolStripBtnExit})
        Me.ToolBar.Location = New System.Drawing.Point(0, 3)
        Me.ToolBar.Name = "ToolBar"
        Me.ToolBar.Padding = New System.Windows.Forms.Padding(15, 0, 1, 0)
        Me.ToolBar.Size = New System.Drawing.Size(84, 546)
        Me.ToolBar.TabIndex = 25
        Me.SplitBtnSort.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AscendingToolStripMenuItem, Me.DescendingToolStripMenuItem})
        Me.SplitBtnSort.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SplitBtnSort.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(129, Byte), Integer))
        Me.SplitBtnSort.Image = My.Resources.Resources.sort_tool
        Me.SplitBtnSort.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SplitBtnSort.Name = "SplitBtnSort"
        Me.SplitBtnSort.Size = New System.Drawing.Size(67, 45)
        Me.SplitBtnSort.Text = "Sor&t"
        Me.SplitBtnSort.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.AscendingToolStripMenuItem.Name = "AscendingToolStripMenuItem"
        Me.AscendingToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.AscendingToolStripMenuItem.Tag = "sortasc"
        Me.AscendingToolStripMenuItem.Text = "Ascending"
        Me.DescendingToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.DescendingToolStripMenuItem.Image = My.Resources.descending_tool
        Me.DescendingToolStripMenuItem.Name = "DescendingToolStripMenuItem"
        Me.DescendingToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.DescendingToolStripMenuItem.Tag = "sortdesc"
        Me.DescendingToolStripMenuItem.Text = "Descending"
        Me.ToolStripSplitBtnExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToExcelToolStripMenuItem, Me.ToWordToolStripMenuItem, Me.ToHTMLToolStripMenuItem, Me.ToPDFToolStripMenuItem})
        Me.ToolStripSplitBtnExport.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripSplitBtnExport.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSplitBtnExport.Image = My.Resources.Export
        Me.ToolStripSplitBtnExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitBtnExport.Name = "ToolStripSplitBtnExport"
        Me.ToolStripSplitBtnExport.Size = New System.Drawing.Size(67, 45)
        Me.ToolStripSplitBtnExport.Text = "Export"
        Me.ToolStripSplitBtnExport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToExcelToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToExcelToolStripMenuItem.Image = My.Resources.excelExport
        Me.ToExcelToolStripMenuItem.Name = "ToExcelToolStripMenuItem"
        Me.ToExcelToolStripMenuItem.Size = New System.Drawing.Size(216, 30)
        Me.ToExcelToolStripMenuItem.Tag = "excel"
        Me.ToExcelToolStripMenuItem.Text = "To Excel"
        Me.ToWordToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToWordToolStripMenuItem.Image = My.Resources.wordexport
        Me.ToWordToolStripMenuItem.Name = "ToWordToolStripMenuItem"
        Me.ToWordToolStripMenuItem.Size = New System.Drawing.Size(216, 30)
        Me.ToWordToolStripMenuItem.Tag = "word"
        Me.ToWordToolStripMenuItem.Text = "To Word"
        Me.ToHTMLToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToHTMLToolStripMenuItem.Image = My.Resources.html_tool
        Me.ToHTMLToolStripMenuItem.Name = "ToHTMLToolStripMenuItem"
        Me.ToHTMLToolStripMenuItem.Size = New System.Drawing.Size(216, 30)
        Me.ToHTMLToolStripMenuItem.Tag = "html"
        Me.ToHTMLToolStripMenuItem.Text = "To HTML"
        Me.ToPDFToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToPDFToolStripMenuItem.Image = My.Resources.pdf_tool
        Me.ToPDFToolStripMenuItem.Name = "ToPDFToolStripMenuItem"
        Me.ToPDFToolStripMenuItem.Size = New System.Drawing.Size(216, 30)
        Me.ToPDFToolStripMenuItem.Tag = "pdf"
        Me.ToPDFToolStripMenuItem.Text = "To PDF"
        Me.ToolStripSplitBtnSearch.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FindToolStripMenuItem, Me.ReplaceToolStripMenuItem})
        Me.ToolStripSplitBtnSearch.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripSplitBtnSearch.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSplitBtnSearch.Image = My.Resources.search_tool
        Me.ToolStripSplitBtnSearch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitBtnSearch.Name = "ToolStripSplitBtnSearch"
        Me.ToolStripSplitBtnSearch.Size = New System.Drawing.Size(67, 45)
        Me.ToolStripSplitBtnSearch.Text = "Searc&h"
        Me.ToolStripSplitBtnSearch.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.FindToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.FindToolStripMenuItem.Image = My.Resources.find_tool
        Me.FindToolStripMenuItem.Name = "FindToolStripMenuItem"
        Me.FindToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.FindToolStripMenuItem.Tag = "find"
        Me.FindToolStripMenuItem.Text = "Find"
        Me.ReplaceToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ReplaceToolStripMenuItem.Name = "ReplaceToolStripMenuItem"
        Me.ReplaceToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.ReplaceToolStripMenuItem.Tag = "replace"
        Me.ReplaceToolStripMenuItem.Text = "Replace"
        Me.ToolStripSplitBtnSetting.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveDefaultColPosToolStripMenuItem, Me.GetDefaultColPosToolStripMenuItem})
        Me.ToolStripSplitBtnSetting.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripSplitBtnSetting.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSplitBtnSetting.Image = My.Resources.tools_tool
        Me.ToolStripSplitBtnSetting.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitBtnSetting.Name = "ToolStripSplitBtnSetting"
        Me.ToolStripSplitBtnSetting.Size = New System.Drawing.Size(67, 45)
        Me.ToolStripSplitBtnSetting.Text = "C&ustom"
        Me.ToolStripSplitBtnSetting.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.SaveDefaultColPosToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.SaveDefaultColPosToolStripMenuItem.Image = My.Resources.save_tool
        Me.SaveDefaultColPosToolStripMenuItem.Name = "SaveDefaultColPosToolStripMenuItem"
        Me.SaveDefaultColPosToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.SaveDefaultColPosToolStripMenuItem.Tag = "sdefcp"
        Me.SaveDefaultColPosToolStripMenuItem.Text = "Save Default Col/Pos"
        Me.GetDefaultColPosToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.GetDefaultColPosToolStripMenuItem.Name = "GetDefaultColPosToolStripMenuItem"
        Me.GetDefaultColPosToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.GetDefaultColPosToolStripMenuItem.Tag = "gdefcp"
        Me.GetDefaultColPosToolStripMenuItem.Text = "Get Default Col/Pos"
        Me.ToolStripSplitBtnGrid.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditableToolStripMenuItem, Me.SplitToolStripMenuItem, Me.FreezeToolStripMenuItem, Me.ToolStripSeparator34, Me.InsertRowToolStripMenuItem, Me.InsertColToolStripMenuItem, Me.RemoveRowToolStripMenuItem, Me.RemoveColToolStripMenuItem})
        Me.ToolStripSplitBtnGrid.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripSplitBtnGrid.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSplitBtnGrid.Image = My.Resources.grid_tool
        Me.ToolStripSplitBtnGrid.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitBtnGrid.Name = "ToolStripSplitBtnGrid"
        Me.ToolStripSplitBtnGrid.Size = New System.Drawing.Size(67, 45)
        Me.ToolStripSplitBtnGrid.Text = "Grid"
        Me.ToolStripSplitBtnGrid.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.EditableToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.EditableToolStripMenuItem.Name = "EditableToolStripMenuItem"
        Me.EditableToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.EditableToolStripMenuItem.Tag = "EditGrid"
        Me.EditableToolStripMenuItem.Text = "Editable"
        Me.SplitToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.SplitToolStripMenuItem.Name = "SplitToolStripMenuItem"
        Me.SplitToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.SplitToolStripMenuItem.Tag = "SplitGrid"
        Me.SplitToolStripMenuItem.Text = "Split"
        Me.FreezeToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.FreezeToolStripMenuItem.Name = "FreezeToolStripMenuItem"
        Me.FreezeToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.FreezeToolStripMenuItem.Tag = "FreezeGrid"
        Me.FreezeToolStripMenuItem.Text = "Freeze"
        Me.ToolStripSeparator34.BackColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSeparator34.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        Me.ToolStripSeparator34.Size = New System.Drawing.Size(149, 6)
        Me.InsertRowToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.InsertRowToolStripMenuItem.Name = "InsertRowToolStripMenuItem"
        Me.InsertRowToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.InsertRowToolStripMenuItem.Tag = "irow"
        Me.InsertRowToolStripMenuItem.Text = "Insert Row"
        Me.InsertColToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.InsertColToolStripMenuItem.Name = "InsertColToolStripMenuItem"
        Me.InsertColToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.InsertColToolStripMenuItem.Tag = "icol"
        Me.InsertColToolStripMenuItem.Text = "Insert Col"
        Me.RemoveRowToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.RemoveRowToolStripMenuItem.Name = "RemoveRowToolStripMenuItem"
        Me.RemoveRowToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.RemoveRowToolStripMenuItem.Tag = "rrow"
        Me.RemoveRowToolStripMenuItem.Text = "Remove Row"
        Me.RemoveColToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.RemoveColToolStripMenuItem.Name = "RemoveColToolStripMenuItem"
        Me.RemoveColToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.RemoveColToolStripMenuItem.Tag = "rcol"
        Me.RemoveColToolStripMenuItem.Text = "Remove Col"
        Me.ToolStripSplitBtnSTotal.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SubTotalToolStripMenuItem, Me.ClearSubTotalToolStripMenuItem})
        Me.ToolStripSplitBtnSTotal.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripSplitBtnSTotal.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSplitBtnSTotal.Image = My.Resources.sum
        Me.ToolStripSplitBtnSTotal.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitBtnSTotal.Name = "ToolStripSplitBtnSTotal"
        Me.ToolStripSplitBtnSTotal.Size = New System.Drawing.Size(67, 45)
        Me.ToolStripSplitBtnSTotal.Text = "S. Tota&l"
        Me.ToolStripSplitBtnSTotal.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.SubTotalToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.SubTotalToolStripMenuItem.Name = "SubTotalToolStripMenuItem"
        Me.SubTotalToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.SubTotalToolStripMenuItem.Tag = "stotal"
        Me.SubTotalToolStripMenuItem.Text = "Sub Total"
        Me.ClearSubTotalToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ClearSubTotalToolStripMenuItem.Name = "ClearSubTotalToolStripMenuItem"
        Me.ClearSubTotalToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.ClearSubTotalToolStripMenuItem.Tag = "ctotal"
        Me.ClearSubTotalToolStripMenuItem.Text = "Clear Sub Total"
        Me.ToolStripSplitBtnFunction.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SUMRowToolStripMenuItem, Me.SUMColumnToolStripMenuItem, Me.ToolStripSeparator37, Me.MaxRowToolStripMenuItem, Me.MaxColumnToolStripMenuItem, Me.ToolStripSeparator38, Me.MinRowToolStripMenuItem, Me.MinColumnToolStripMenuItem})
        Me.ToolStripSplitBtnFunction.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripSplitBtnFunction.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSplitBtnFunction.Image = My.Resources.function_tool
        Me.ToolStripSplitBtnFunction.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitBtnFunction.Name = "ToolStripSplitBtnFunction"
        Me.ToolStripSplitBtnFunction.Size = New System.Drawing.Size(67, 45)
        Me.ToolStripSplitBtnFunction.Text = "Function"
        Me.ToolStripSplitBtnFunction.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.SUMRowToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.SUMRowToolStripMenuItem.Name = "SUMRowToolStripMenuItem"
        Me.SUMRowToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.SUMRowToolStripMenuItem.Tag = "fsumr"
        Me.SUMRowToolStripMenuItem.Text = "SUM(Row)"
        Me.SUMColumnToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.SUMColumnToolStripMenuItem.Name = "SUMColumnToolStripMenuItem"
        Me.SUMColumnToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.SUMColumnToolStripMenuItem.Tag = "fsumc"
        Me.SUMColumnToolStripMenuItem.Text = "SUM(Column)"
        Me.ToolStripSeparator37.BackColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSeparator37.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSeparator37.Name = "ToolStripSeparator37"
        Me.ToolStripSeparator37.Size = New System.Drawing.Size(153, 6)
        Me.MaxRowToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.MaxRowToolStripMenuItem.Name = "MaxRowToolStripMenuItem"
        Me.MaxRowToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.MaxRowToolStripMenuItem.Tag = "fmaxr"
        Me.MaxRowToolStripMenuItem.Text = "Max(Row)"
        Me.MaxColumnToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.MaxColumnToolStripMenuItem.Name = "MaxColumnToolStripMenuItem"
        Me.MaxColumnToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.MaxColumnToolStripMenuItem.Tag = "fmaxc"
        Me.MaxColumnToolStripMenuItem.Text = "Max(Column)"
        Me.ToolStripSeparator38.BackColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSeparator38.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripSeparator38.Name = "ToolStripSeparator38"
        Me.ToolStripSeparator38.Size = New System.Drawing.Size(153, 6)
        Me.MinRowToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.MinRowToolStripMenuItem.Name = "MinRowToolStripMenuItem"
        Me.MinRowToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.MinRowToolStripMenuItem.Tag = "fminr"
        Me.MinRowToolStripMenuItem.Text = "Min(Row)"
        Me.MinColumnToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.MinColumnToolStripMenuItem.Name = "MinColumnToolStripMenuItem"
        Me.MinColumnToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.MinColumnToolStripMenuItem.Tag = "fminc"
        Me.MinColumnToolStripMenuItem.Text = "Min(Column)"
        Me.ToolStripBtnClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripBtnClose.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(129, Byte), Integer))
        Me.ToolStripBtnClose.Image = My.Resources.Resources.remove
        Me.ToolStripBtnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolStripBtnClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBtnClose.Name = "ToolStripBtnClose"
        Me.ToolStripBtnClose.Size = New System.Drawing.Size(67, 28)
        Me.ToolStripBtnClose.Text = " Close "
        Me.ToolStripBtnClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnClose.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnClose.Location = New System.Drawing.Point(192, 522)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnClose.Size = New System.Drawing.Size(73, 25)
        Me.btnClose.TabIndex = 41
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = False
        Me.ToolStripBtnPrint.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripBtnPrint.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripBtnPrint.Image = My.Resources.print_tool
        Me.ToolStripBtnPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBtnPrint.Name = "ToolStripBtnPrint"
        Me.ToolStripBtnPrint.Size = New System.Drawing.Size(67, 45)
        Me.ToolStripBtnPrint.Text = "&Print"
        Me.ToolStripBtnPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripBtnExit.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripBtnExit.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripBtnExit.Image = My.Resources.exit_tool
        Me.ToolStripBtnExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBtnExit.Name = "ToolStripBtnExit"
        Me.ToolStripBtnExit.Size = New System.Drawing.Size(67, 45)
        Me.ToolStripBtnExit.Text = "&Close"
        Me.ToolStripBtnExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripSeparator290.Name = "ToolStripSeparator290"
        Me.ToolStripSeparator290.Size = New System.Drawing.Size(67, 6)
        Me.ToolStripSeparator300.Name = "ToolStripSeparator300"
        Me.ToolStripSeparator300.Size = New System.Drawing.Size(67, 6)
        Me.ToolStripSeparator310.Name = "ToolStripSeparator310"
        Me.ToolStripSeparator310.Size = New System.Drawing.Size(67, 6)
        Me.ToolStripSeparator320.Name = "ToolStripSeparator320"
        Me.ToolStripSeparator320.Size = New System.Drawing.Size(67, 6)
        Me.ToolStripSeparator330.Name = "ToolStripSeparator330"
        Me.ToolStripSeparator330.Size = New System.Drawing.Size(67, 6)
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSeparator35.Size = New System.Drawing.Size(67, 6)
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        Me.ToolStripSeparator36.Size = New System.Drawing.Size(67, 6)
        Me.ToolStripSeparator39.Name = "ToolStripSeparator39"
        Me.ToolStripSeparator39.Size = New System.Drawing.Size(67, 6)
        Me.ToolStripSeparator40.Name = "ToolStripSeparator40"
        Me.ToolStripSeparator40.Size = New System.Drawing.Size(67, 6)
        Me.IncomeAndExpenseReportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MonthlySummaryToolStripMenuItem, Me.DetailToolStripMenuItem1})
        Me.IncomeAndExpenseReportToolStripMenuItem.Image = My.Resources.Resources.crystalreport
        Me.IncomeAndExpenseReportToolStripMenuItem.Name = "IncomeAndExpenseReportToolStripMenuItem"
        Me.IncomeAndExpenseReportToolStripMenuItem.Size = New System.Drawing.Size(291, 22)
        Me.IncomeAndExpenseReportToolStripMenuItem.Text = "Income And Expense report"
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(288, 6)
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(288, 6)
        Me.MonthlySummaryToolStripMenuItem.Name = "MonthlySummaryToolStripMenuItem"
        Me.MonthlySummaryToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.MonthlySummaryToolStripMenuItem.Text = "Monthly Summary"
        Me.DetailToolStripMenuItem1.Name = "DetailToolStripMenuItem1"
        Me.DetailToolStripMenuItem1.Size = New System.Drawing.Size(173, 22)
        Me.DetailToolStripMenuItem1.Text = "Detail"
        Me.MonthlySaleOutstandingReportToolStripMenuItem.Image = My.Resources.Resources.crystalreport
        Me.MonthlySaleOutstandingReportToolStripMenuItem.Name = "MonthlySaleOutstandingReportToolStripMenuItem"
        Me.MonthlySaleOutstandingReportToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.MonthlySaleOutstandingReportToolStripMenuItem.Text = "Monthly Sale Outstanding report"
        Me.ToolStripMenuItem9.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuaccountbookssales, Me.mnuaccountbookssalesdatewise, Me.mnuaccountbookssalesaccount, Me.mnuaccountbookssalecreditregister, Me.mnuaccountbookssaleparty, Me.SaleRegisterBillWiseToolStripMenuItem})
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(253, 22)
        Me.ToolStripMenuItem9.Text = "Sale"
        Me.SaleRegisterBillWiseToolStripMenuItem.Image = My.Resources.Resources.crystalreport
        Me.SaleRegisterBillWiseToolStripMenuItem.Name = "SaleRegisterBillWiseToolStripMenuItem"
        Me.SaleRegisterBillWiseToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.SaleRegisterBillWiseToolStripMenuItem.Text = "Sale Register (Bill Wise)"
        Me.mnuaccountbookssales.Name = "mnuaccountbookssales"
        Me.mnuaccountbookssales.Size = New System.Drawing.Size(203, 22)
        Me.mnuaccountbookssales.Text = "Sale Register"
        Me.mnuaccountbookssales.ToolTipText = "Sale R"
        Me.mnuaccountbookssalesdatewise.Name = "mnuaccountbookssalesdatewise"
        Me.mnuaccountbookssalesdatewise.Size = New System.Drawing.Size(203, 22)
        Me.mnuaccountbookssalesdatewise.Text = "Sale Register (Date Wise)"
        Me.mnuaccountbookssalesaccount.Name = "mnuaccountbookssalesaccount"
        Me.mnuaccountbookssalesaccount.Size = New System.Drawing.Size(203, 22)
        Me.mnuaccountbookssalesaccount.Text = "Sale Register Account"
        Me.mnuaccountbookssalecreditregister.Name = "mnuaccountbookssalecreditregister"
        Me.mnuaccountbookssalecreditregister.Size = New System.Drawing.Size(203, 22)
        Me.mnuaccountbookssalecreditregister.Text = "Sale / Credit &Register"
        Me.mnuaccountbookssaleparty.Name = "mnuaccountbookssaleparty"
        Me.mnuaccountbookssaleparty.Size = New System.Drawing.Size(203, 22)
        Me.mnuaccountbookssaleparty.Text = "Sale Re&Gister (Party)"
        Me.AdjustToolStripMenuItem.Name = "AdjustToolStripMenuItem"
        Me.AdjustToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.AdjustToolStripMenuItem.Text = "Adjusted"
        Me.UnAdjustToolStripMenuItem.Name = "UnAdjustToolStripMenuItem"
        Me.UnAdjustToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.UnAdjustToolStripMenuItem.Text = "Un Adjusted"
        Me.AllToolStripMenuItem4.Name = "AllToolStripMenuItem4"
        Me.AllToolStripMenuItem4.Size = New System.Drawing.Size(139, 22)
        Me.AllToolStripMenuItem4.Text = "All"
        Me.AdjustToolStripMenuItem1.Name = "AdjustToolStripMenuItem1"
        Me.AdjustToolStripMenuItem1.Size = New System.Drawing.Size(139, 22)
        Me.AdjustToolStripMenuItem1.Text = "Adjusted"
        Me.UnAdjustToolStripMenuItem1.Name = "UnAdjustToolStripMenuItem1"
        Me.UnAdjustToolStripMenuItem1.Size = New System.Drawing.Size(139, 22)
        Me.UnAdjustToolStripMenuItem1.Text = "Un Adjusted"
        Me.AllToolStripMenuItem5.Name = "AllToolStripMenuItem5"
        Me.AllToolStripMenuItem5.Size = New System.Drawing.Size(139, 22)
        Me.AllToolStripMenuItem5.Text = "All"
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(253, 6)
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        Me.ToolStripSeparator32.Size = New System.Drawing.Size(253, 6)
        Me.ToolStripSeparator33.Name = "ToolStripSeparator33"
        Me.ToolStripSeparator33.Size = New System.Drawing.Size(253, 6)
        Me.GSTLedgerToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ElectronicCashLedgerToolStripMenuItem, Me.ElectronicCreditLedgerOfRegisteredPersonToolStripMenuItem, Me.ElectronicLiabilityRegisterOfRegisteredPersonToolStripMenuItem})
        Me.GSTLedgerToolStripMenuItem.Image = My.Resources.Resources.crystalreport
        Me.GSTLedgerToolStripMenuItem.Name = "GSTLedgerToolStripMenuItem"
        Me.GSTLedgerToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.GSTLedgerToolStripMenuItem.Text = "GST Ledger"
        Me.ElectronicCashLedgerToolStripMenuItem.Name = "ElectronicCashLedgerToolStripMenuItem"
        Me.ElectronicCashLedgerToolStripMenuItem.Size = New System.Drawing.Size(328, 22)
        Me.ElectronicCashLedgerToolStripMenuItem.Text = "Electronic Cash Ledger"
        Me.ElectronicCreditLedgerOfRegisteredPersonToolStripMenuItem.Name = "ElectronicCreditLedgerOfRegisteredPersonToolStripMenuItem"
        Me.ElectronicCreditLedgerOfRegisteredPersonToolStripMenuItem.Size = New System.Drawing.Size(328, 22)
        Me.ElectronicCreditLedgerOfRegisteredPersonToolStripMenuItem.Text = "Electronic Credit Ledger Of Registered Person"
        Me.ElectronicLiabilityRegisterOfRegisteredPersonToolStripMenuItem.Name = "ElectronicLiabilityRegisterOfRegisteredPersonToolStripMenuItem"
        Me.ElectronicLiabilityRegisterOfRegisteredPersonToolStripMenuItem.Size = New System.Drawing.Size(328, 22)
        Me.ElectronicLiabilityRegisterOfRegisteredPersonToolStripMenuItem.Text = "Electronic Liability Register Of Registered Person"
        Me.ElectronicLiabilityRegisterOfRegisteredPersonToolStripMenuItem.Visible = False
        Me.GSTReportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaleReportToolStripMenuItem1, Me.PurchaseReportToolStripMenuItem, Me.OtherReportToolStripMenuItem, Me.GSTLedgerToolStripMenuItem})
        Me.GSTReportToolStripMenuItem.Name = "GSTReportToolStripMenuItem"
        Me.GSTReportToolStripMenuItem.Size = New System.Drawing.Size(78, 20)
        Me.GSTReportToolStripMenuItem.Text = "GST Report"
        Me.ToolStripSeparator48.Name = "ToolStripSeparator48"
        Me.ToolStripSeparator48.Size = New System.Drawing.Size(67, 6)
        Me.ToolStripBtnMail.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.ToolStripBtnMail.ForeColor = System.Drawing.Color.FromArgb(21, 66, 129)
        Me.ToolStripBtnMail.Image = My.Resources.mailPng
        Me.ToolStripBtnMail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBtnMail.Name = "ToolStripBtnMail"
        Me.ToolStripBtnMail.Size = New System.Drawing.Size(67, 45)
        Me.ToolStripBtnMail.Text = "E-Mail"
        Me.ToolStripBtnMail.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripSeparator51.Name = "ToolStripSeparator51"
        Me.ToolStripSeparator51.Size = New System.Drawing.Size(67, 6)
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(340, 6)
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(340, 6)
        Me.PurchaseReportToolStripMenuItem1.Name = "PurchaseReportToolStripMenuItem1"
        Me.PurchaseReportToolStripMenuItem1.Size = New System.Drawing.Size(241, 24)
        Me.PurchaseReportToolStripMenuItem1.Text = "Purchase Report"
        Me.mnuFavorite.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFav1})
        Me.mnuFavorite.Image = My.Resources.Resources.Favourites
        Me.mnuFavorite.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.mnuFavorite.Name = "mnuFavorite"
        Me.mnuFavorite.Size = New System.Drawing.Size(89, 24)
        Me.mnuFavorite.Text = "Favorite"
        Me.mnuFavorite.Visible = False
        Me.mnuFav1.Name = "mnuFav1"
        Me.mnuFav1.Size = New System.Drawing.Size(99, 24)
        Me.mnuFav1.Text = "Fav"
        Me.mnuFrequent.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFre1})
        Me.mnuFrequent.Image = My.Resources.Resources.History1
        Me.mnuFrequent.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.mnuFrequent.Name = "mnuFrequent"
        Me.mnuFrequent.Size = New System.Drawing.Size(95, 24)
        Me.mnuFrequent.Text = "Frequent"
        Me.mnuFrequent.Visible = False
        Me.mnuFre1.Name = "mnuFre1"
        Me.mnuFre1.Size = New System.Drawing.Size(106, 24)
        Me.mnuFre1.Text = "Fre1"
        Me.mnuFre1.Visible = False
        Me.ProductWiseToolStripMenuItem.Name = "ProductWiseToolStripMenuItem"
        Me.ProductWiseToolStripMenuItem.Size = New System.Drawing.Size(173, 24)
        Me.ProductWiseToolStripMenuItem.Text = "Product Wise"
        Me.CompanyWiseToolStripMenuItem.Name = "CompanyWiseToolStripMenuItem"
        Me.CompanyWiseToolStripMenuItem.Size = New System.Drawing.Size(177, 24)
        Me.CompanyWiseToolStripMenuItem.Text = "Company Wise"
        Me.MenuSaveMakeDefaultSetting.Image = My.Resources.Resources.save_tool
        Me.MenuSaveMakeDefaultSetting.Name = "MenuSaveMakeDefaultSetting"
        Me.MenuSaveMakeDefaultSetting.Size = New System.Drawing.Size(281, 24)
        Me.MenuSaveMakeDefaultSetting.Text = "Save As New"
        Me.MenuOverwriteSetting.Enabled = False
        Me.MenuOverwriteSetting.Image = My.Resources.Resources.Notebook_Save
        Me.MenuOverwriteSetting.Name = "MenuOverwriteSetting"
        Me.MenuOverwriteSetting.Size = New System.Drawing.Size(281, 24)
        Me.MenuOverwriteSetting.Text = "Save As Selected"
        Me.ColReportSavedBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ColReportSavedBox.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ColReportSavedBox.Name = "ColReportSavedBox"
        Me.ColReportSavedBox.Size = New System.Drawing.Size(350, 28)
        Me.SettingMakeDefault.Name = "SettingMakeDefault"
        Me.SettingMakeDefault.Size = New System.Drawing.Size(234, 24)
        Me.SettingMakeDefault.Text = "Make Default"
        Me.DelSetting.Name = "DelSetting"
        Me.DelSetting.Size = New System.Drawing.Size(234, 24)
        Me.DelSetting.Text = "Delete Selected Setting"
        Me.SettingBox.Dock = System.Windows.Forms.DockStyle.None
        Me.SettingBox.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.SettingBox.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.ColReportSavedBox, Me.ToolStripSeparator41, Me.btnOption, Me.ToolStripSeparator42, Me.ToolStripDDButton})
        Me.SettingBox.Location = New System.Drawing.Point(3, 0)
        Me.SettingBox.Name = "SettingBox"
        Me.SettingBox.Size = New System.Drawing.Size(759, 28)
        Me.SettingBox.TabIndex = 0
        Me.ComboSavedBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboSavedBox.Name = "ComboSavedBox"
        Me.ComboSavedBox.Size = New System.Drawing.Size(221, 23)
        Me.ComboSavedBox.ToolTipText = "Select Custom Setting To Overwrite"
        Me.AllToolStripMenuItem1.Name = "AllToolStripMenuItem1"
        Me.AllToolStripMenuItem1.Size = New System.Drawing.Size(288, 24)
        Me.AllToolStripMenuItem1.Text = "All"
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(227, 24)
        Me.ToolStripMenuItem1.Text = "Quotation"
        Me.SaleReportToolStripMenuItem.Image = My.Resources.Resources.crystalreport
        Me.SaleReportToolStripMenuItem.Name = "SaleReportToolStripMenuItem"
        Me.SaleReportToolStripMenuItem.Size = New System.Drawing.Size(245, 24)
        Me.SaleReportToolStripMenuItem.Text = "Sale Report"
        Me.UseDate2.AllowPromptAsInput = False
        Me.UseDate2.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UseDate2.Location = New System.Drawing.Point(708, 524)
        Me.UseDate2.Mask = "##/##/####"
        Me.UseDate2.Name = "UseDate2"
        Me.UseDate2.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.UseDate2.Size = New System.Drawing.Size(81, 20)
        Me.UseDate2.TabIndex = 1
        Me.UseDate2.TabStop = False
        Me.UseDate1.AllowPromptAsInput = False
        Me.UseDate1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UseDate1.Location = New System.Drawing.Point(622, 524)
        Me.UseDate1.Mask = "##/##/####"
        Me.UseDate1.Name = "UseDate1"
        Me.UseDate1.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.UseDate1.Size = New System.Drawing.Size(81, 20)
        Me.UseDate1.TabIndex = 0
        Me.UseDate1.TabStop = False
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.Command7)
        Me.Frame2.Controls.Add(Me.OptionButton2)
        Me.Frame2.Controls.Add(Me.OptionButton1)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(620, 20)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(162, 33)
        Me.Frame2.TabIndex = 11
        Me.PopupMenuOpenNew.Name = "PopupMenuOpenNew"
        Me.PopupMenuOpenNew.Size = New System.Drawing.Size(233, 22)
        Me.PopupMenuOpenNew.Text = "Open Reports In New Window"
        Me.PopupMenuCurrentReportPeriod.Name = "PopupMenuCurrentReportPeriod"
        Me.PopupMenuCurrentReportPeriod.Size = New System.Drawing.Size(233, 22)
        Me.PopupMenuCurrentReportPeriod.Text = "Use Current Report Period"
        Me.PopupMenuForm11.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PopupMenuOpenNew, Me.PopupMenuUnfreeze, Me.PopupMenuChangeDate, Me.PopupMenuCurrentReportPeriod})
        Me.PopupMenuForm11.Name = "PopupMenuForm11"
        Me.PopupMenuForm11.Size = New System.Drawing.Size(234, 92)
        Me.PopupMenuForm11.Text = "Popup Menu"
        Me.Combo1.AllowDrop = True
        Me.Combo1.BackColor = System.Drawing.SystemColors.Window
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
        Me.Combo2.AllowDrop = True
        Me.Combo2.BackColor = System.Drawing.SystemColors.Window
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
        Me.Command3.BackColor = System.Drawing.Color.Lime
        Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command3.Location = New System.Drawing.Point(392, 548)
        Me.Command3.Name = "Command3"
        Me.Command3.Size = New System.Drawing.Size(81, 25)
        Me.Command3.TabIndex = 19
        Me.Command3.TabStop = False
        Me.Command3.Text = "Tool&Bar"
        Me.Command3.UseVisualStyleBackColor = False
        Me.Command3.Visible = False
        Me.mnurptsalesstockstatdetail.Name = "mnurptsalesstockstatdetail"
        Me.mnurptsalesstockstatdetail.Text = "rptsalesstockstatdetail"
        Me.RegularCustomerConjuctionToolStripMenuItem.Name = "RegularCustomerConjuctionToolStripMenuItem"
        Me.RegularCustomerConjuctionToolStripMenuItem.Text = "Regular Customer Conjuction"
        Me.ListOfRegularCustomerToolStripMenuItem.Name = "ListOfRegularCustomerToolStripMenuItem"
        Me.ListOfRegularCustomerToolStripMenuItem.Text = "List Of Regular Customer"
        Me.RegularCustomerMissingToolStripMenuItem.Name = "RegularCustomerMissingToolStripMenuItem"
        Me.RegularCustomerMissingToolStripMenuItem.Text = "Regular Customer Missing"
        Me.dg.AllowUserToAddRows = False
        Me.dg.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dg.Location = New System.Drawing.Point(12, 64)
        Me.dg.Name = "dg"
        Me.dg.Size = New System.Drawing.Size(785, 449)
        Me.dg.TabIndex = 23
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.dg)
        Me.ReffByToolStripMenuItem.Name = "ReffByToolStripMenuItem"
        Me.ReffByToolStripMenuItem.Text = "Reff By"
        Me.mnuSpecialReport.Name = "mnuSpecialReport"
        Me.mnuSpecialReport.Text = "Special Report"
        Me.StockReportToolStripMenuItem.Name = "StockReportToolStripMenuItem"
        Me.StockReportToolStripMenuItem.Text = "Stock Report"
        Me.ShortListToolStripMenuItem.Name = "ShortListToolStripMenuItem"
        Me.ShortListToolStripMenuItem.Text = "Short List"
        Me.ReportsToolStripMenuItem.Name = "ReportsToolStripMenuItem"
        Me.ReportsToolStripMenuItem.Text = "Reports"
        Me.AreaToolStripMenuItem.Name = "AreaToolStripMenuItem"
        Me.AreaToolStripMenuItem.Text = "Area"
        Me.HeadQuaterToolStripMenuItem.Name = "HeadQuaterToolStripMenuItem"
        Me.HeadQuaterToolStripMenuItem.Text = "Head Quater"
        Me.DiscountToolStripMenuItem.Name = "DiscountToolStripMenuItem"
        Me.DiscountToolStripMenuItem.Text = "Discount"
        Me.SchemeToolStripMenuItem.Name = "SchemeToolStripMenuItem"
        Me.SchemeToolStripMenuItem.Text = "Scheme"
        Me.BillWiseToolStripMenuItem.Name = "BillWiseToolStripMenuItem"
        Me.BillWiseToolStripMenuItem.Text = "Bill Wise"
        Me.SummaryToolStripMenuItem.Name = "SummaryToolStripMenuItem"
        Me.SummaryToolStripMenuItem.Text = "Summary"
        Me.CommissionProductToolStripMenuItem.Name = "CommissionProductToolStripMenuItem"
        Me.CommissionProductToolStripMenuItem.Text = "Commission Product"
        Me.CommissionToolStripMenuItem.Name = "CommissionToolStripMenuItem"
        Me.CommissionToolStripMenuItem.Text = "Commission"
        Me.ProductDetailToolStripMenuItem.Name = "ProductDetailToolStripMenuItem"
        Me.ProductDetailToolStripMenuItem.Text = "Product Detail"
        Me.CompanyWiseToolStripMenuItem1.Name = "CompanyWiseToolStripMenuItem1"
        Me.CompanyWiseToolStripMenuItem1.Text = "Company Wise"
        Me.CurrentToolStripMenuItem.Name = "CurrentToolStripMenuItem"
        Me.CurrentToolStripMenuItem.Text = "Current"
        Me.SupplierToolStripMenuItem1.Name = "SupplierToolStripMenuItem1"
        Me.SupplierToolStripMenuItem1.Text = "Supplier"
        Me.SupplierAnalysisToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SupplierWiseProductListToolStripMenuItem1, Me.SupplierWiseCompanyListToolStripMenuItem, Me.CompanyWiseSupplierListToolStripMenuItem1, Me.SupplierListWithProductToolStripMenuItem1, Me.SupplierSummaryToolStripMenuItem, Me.NonMovingPartySupplierAccountToolStripMenuItem})
        Me.SupplierAnalysisToolStripMenuItem.Name = "SupplierAnalysisToolStripMenuItem"
        Me.SupplierAnalysisToolStripMenuItem.Text = "Supplier Analysis"
        Me.RegularCustomerToolStripMenuItem.Name = "RegularCustomerToolStripMenuItem"
        Me.RegularCustomerToolStripMenuItem.Text = "Regular Customer"
        Me.PurchaseOrderToolStripMenuItem.Name = "PurchaseOrderToolStripMenuItem"
        Me.PurchaseOrderToolStripMenuItem.Text = "Purchase Order"
        Me.BreakageExpiryToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SupplierToolStripMenuItem1})
        Me.BreakageExpiryToolStripMenuItem.Name = "BreakageExpiryToolStripMenuItem"
        Me.BreakageExpiryToolStripMenuItem.Text = "Breakage Expiry"
        Me.SupplierWiseProductListToolStripMenuItem1.Name = "SupplierWiseProductListToolStripMenuItem1"
        Me.SupplierWiseProductListToolStripMenuItem1.Text = "Supplier Wise Product List"
        Me.SupplierWiseCompanyListToolStripMenuItem.Name = "SupplierWiseCompanyListToolStripMenuItem"
        Me.SupplierWiseCompanyListToolStripMenuItem.Text = "Supplier Wise Company List"
        Me.CompanyWiseSupplierListToolStripMenuItem1.Name = "CompanyWiseSupplierListToolStripMenuItem1"
        Me.CompanyWiseSupplierListToolStripMenuItem1.Text = "Company Wise Supplier List"
        Me.PurchaseNetSummaryToolStripMenuItem1.Name = "PurchaseNetSummaryToolStripMenuItem1"
        Me.PurchaseNetSummaryToolStripMenuItem1.Text = "Purchase Net Summary"
        Me.PurchaseNetDetailToolStripMenuItem1.Name = "PurchaseNetDetailToolStripMenuItem1"
        Me.PurchaseNetDetailToolStripMenuItem1.Text = "Purchase Net Detail"
        Me.SupplierListWithProductToolStripMenuItem1.Name = "SupplierListWithProductToolStripMenuItem1"
        Me.SupplierListWithProductToolStripMenuItem1.Text = "Supplier List With Product"
        Me.PurchaseMarginComparisonToolStripMenuItem.Name = "PurchaseMarginComparisonToolStripMenuItem"
        Me.PurchaseMarginComparisonToolStripMenuItem.Text = "Purchase Margin Comparison"
        Me.SupplierSummaryToolStripMenuItem.Name = "SupplierSummaryToolStripMenuItem"
        Me.SupplierSummaryToolStripMenuItem.Text = "Supplier Summary"
        Me.ProductAnalysisReportToolStripMenuItem1.Name = "ProductAnalysisReportToolStripMenuItem1"
        Me.ProductAnalysisReportToolStripMenuItem1.Text = "Product Analysis Report"
        Me.CompanyGroupWiseToolStripMenuItem1.Name = "CompanyGroupWiseToolStripMenuItem1"
        Me.CompanyGroupWiseToolStripMenuItem1.Text = "Company Group Wise"
        Me.PartyProductWiseToolStripMenuItem1.Name = "PartyProductWiseToolStripMenuItem1"
        Me.PartyProductWiseToolStripMenuItem1.Text = "Party Product Wise"
        Me.RefBySaleToolStripMenuItem.Name = "RefBySaleToolStripMenuItem"
        Me.RefBySaleToolStripMenuItem.Text = "Ref By Sale"
        Me.NonMovingPartySupplierAccountToolStripMenuItem.Name = "NonMovingPartySupplierAccountToolStripMenuItem"
        Me.NonMovingPartySupplierAccountToolStripMenuItem.Text = "Non Moving Party Supplier Account"
        Me.CustomerWithNoBillingToolStripMenuItem1.Name = "CustomerWithNoBillingToolStripMenuItem1"
        Me.CustomerWithNoBillingToolStripMenuItem1.Text = "Customer With No Billing"
        Me.PrescriptionRegisterToolStripMenuItem1.Name = "PrescriptionRegisterToolStripMenuItem1"
        Me.PrescriptionRegisterToolStripMenuItem1.Text = "Prescription Register"
        Me.ShedualH1RegisterToolStripMenuItem.Name = "ShedualH1RegisterToolStripMenuItem"
        Me.ShedualH1RegisterToolStripMenuItem.Text = "Shedual H1Register"
        Me.SalePurchasePercentToolStripMenuItem.Name = "SalePurchasePercentToolStripMenuItem"
        Me.SalePurchasePercentToolStripMenuItem.Text = "Sale Purchase Percent"
        Me.lblGSTR.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGSTR.Location = New System.Drawing.Point(12, 40)
        Me.lblGSTR.Name = "lblGSTR"
        Me.lblGSTR.Size = New System.Drawing.Size(785, 22)
        Me.lblGSTR.TabIndex = 22
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.lblGSTR)
        Me.mnulist.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AreaToolStripMenuItem, Me.HeadQuaterToolStripMenuItem, Me.DiscountToolStripMenuItem, Me.SchemeToolStripMenuItem, Me.ProductDetailToolStripMenuItem})
        Me.ReffByToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BillWiseToolStripMenuItem, Me.ProductWiseToolStripMenuItem, Me.CompanyWiseToolStripMenuItem, Me.SummaryToolStripMenuItem, Me.CommissionProductToolStripMenuItem, Me.CommissionToolStripMenuItem, Me.RefBySaleToolStripMenuItem})
        Me.ShortListToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CompanyWiseToolStripMenuItem1, Me.CurrentToolStripMenuItem})
        Me.StockReportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ALLToolStripMenuItem1})
        Me.PurchaseReportToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PurchaseNetSummaryToolStripMenuItem1, Me.PurchaseNetDetailToolStripMenuItem1, Me.PurchaseMarginComparisonToolStripMenuItem, Me.PurchaseOrderToolStripMenuItem})
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReffByToolStripMenuItem, Me.ShortListToolStripMenuItem, Me.StockReportToolStripMenuItem, Me.BreakageExpiryToolStripMenuItem, Me.SupplierAnalysisToolStripMenuItem, Me.PurchaseReportToolStripMenuItem1, Me.mnuSpecialReport, Me.ReportsToolStripMenuItem, Me.RegularCustomerToolStripMenuItem, Me.RegularCustomerConjuctionToolStripMenuItem, Me.ListOfRegularCustomerToolStripMenuItem, Me.RegularCustomerMissingToolStripMenuItem, Me.CompanyGroupWiseToolStripMenuItem1, Me.PartyProductWiseToolStripMenuItem1, Me.ToolStripMenuItem1, Me.ProductAnalysisReportToolStripMenuItem1, Me.CustomerWithNoBillingToolStripMenuItem1, Me.PrescriptionRegisterToolStripMenuItem1, Me.ShedualH1RegisterToolStripMenuItem, Me.SalePurchasePercentToolStripMenuItem})
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.Command1
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Controls.Add(Me.MainMenu1)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MainMenu1
        Me.Name = "pmsdisplayRNew"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Retailer Reports"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.pnlMenuArrangement.ResumeLayout(False)
        Me.pnlMenuArrangement.PerformLayout()
        Me.ToolStripContainer1.BottomToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.BottomToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ContentPanel.PerformLayout()
        Me.ToolStripContainer1.RightToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.RightToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.ToolBar.ResumeLayout(False)
        Me.ToolBar.PerformLayout()
        Me.ToolBar.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.ToolStripContainer1.PerformLayout()
        Me.SettingBox.ResumeLayout(False)
        Me.SettingBox.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.PopupMenuForm11.ResumeLayout(False)
        Me.PopupMenuForm11.PerformLayout()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
