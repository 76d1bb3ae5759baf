Partial Class Form11New
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()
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
        '
        'UseDate2
        '
        Me.UseDate2.AllowPromptAsInput = False
        Me.UseDate2.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UseDate2.Location = New System.Drawing.Point(708, 524)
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
        Me.UseDate1.Location = New System.Drawing.Point(622, 524)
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
        '
        'Combo2
        '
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
        '
        'Frame2
        '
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
        '
        'Command7
        '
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
        '
        '_Label8_3
        '
        Me._Label8_3.BackColor = System.Drawing.Color.Transparent
        Me._Label8_3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label8_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.SetIndex(Me._Label8_3, CType(3, Short))
        Me._Label8_3.Location = New System.Drawing.Point(476, 524)
        Me._Label8_3.Name = "_Label8_3"
        Me._Label8_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label8_3.Size = New System.Drawing.Size(145, 25)
        Me._Label8_3.TabIndex = 20
        Me._Label8_3.Text = "Current Report Period :"
        Me._Label8_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(127, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(12, 31)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(753, 22)
        Me.Label3.TabIndex = 15
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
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
        Me.Label2.BackColor = System.Drawing.Color.Transparent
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
        Me.Label1.BackColor = System.Drawing.Color.Transparent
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
        Me.MainMenu1.Dock = System.Windows.Forms.DockStyle.None
        Me.MainMenu1.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurpt, Me.ToolStripMenuItem4, Me.mnuana, Me.mnulist, Me.GSTReportToolStripMenuItem1, Me.mnuaccount, Me.mnuFavorite, Me.mnuFrequent})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(1101, 28)
        Me.MainMenu1.TabIndex = 21
        '
        'mnurpt
        '
        Me.mnurpt.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptdaily, Me.ToolStripSeparator8, Me.mnurptsale, Me.SaleOrderToolStripMenuItem, Me.mnusalebillcopypackchallan, Me.mnurptout, Me.ToolStripSeparator9, Me.ToolStripMenuItem1, Me.ToolStripSeparator12, Me.mnupurrpt, Me.mnupurchaseorder, Me.mnurptpurchallan, Me.mnurptpur, Me.ToolStripSeparator10, Me.CreditNoteToolStripMenuItem, Me.DebitNoteToolStripMenuItem, Me.ToolStripSeparator11, Me.ReplacementReportToolStripMenuItem, Me.ProductionConversonToolStripMenuItem, Me.ToolStripSeparator13, Me.mnurptprice, Me.mnurptdump, Me.BlockedProductListToolStripMenuItem1, Me.mnurptshort, Me.ToolStripSeparator14, Me.mnurptsalebreakexp, Me.mnurptnear1, Me.LRReportToolStripMenuItem})
        Me.mnurpt.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.mnurpt.Name = "mnurpt"
        Me.mnurpt.Size = New System.Drawing.Size(82, 24)
        Me.mnurpt.Text = "&Inventory"
        Me.mnurpt.ToolTipText = "Report"
        '
        'mnurptdaily
        '
        Me.mnurptdaily.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptdailysalecomp, Me.mnurptdailyparty, Me.mnurptdailycompanywise})
        Me.mnurptdaily.Name = "mnurptdaily"
        Me.mnurptdaily.Size = New System.Drawing.Size(227, 24)
        Me.mnurptdaily.Text = "Daily/Weekly/Monthly"
        Me.mnurptdaily.ToolTipText = "Old Menu: D-W-M Report"
        '
        'mnurptdailysalecomp
        '
        Me.mnurptdailysalecomp.Name = "mnurptdailysalecomp"
        Me.mnurptdailysalecomp.Size = New System.Drawing.Size(177, 24)
        Me.mnurptdailysalecomp.Text = "Overall"
        '
        'mnurptdailyparty
        '
        Me.mnurptdailyparty.Name = "mnurptdailyparty"
        Me.mnurptdailyparty.Size = New System.Drawing.Size(177, 24)
        Me.mnurptdailyparty.Text = "Party Wise"
        '
        'mnurptdailycompanywise
        '
        Me.mnurptdailycompanywise.Name = "mnurptdailycompanywise"
        Me.mnurptdailycompanywise.Size = New System.Drawing.Size(177, 24)
        Me.mnurptdailycompanywise.Text = "Company Wise"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(224, 6)
        '
        'mnurptsale
        '
        Me.mnurptsale.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptsaleall, Me.mnusalebillcopy, Me.mnurptsaleparty, Me.mnuanalysisheadquarter, Me.mnuanalysisarea, Me.mnusalecomppartyprod, Me.mnurptsaleprod, Me.SalesManGroupWiseReportToolStripMenuItem1, Me.SaleTypeWiseReportToolStripMenuItem1, Me.MostFastMovingSaleReportToolStripMenuItem1, Me.DailySaleSummaryToolStripMenuItem1, Me.DailyProductReportToolStripMenuItem1, Me.ReverseChargeReportToolStripMenuItem1, Me.SaleWithoutOrderQuotationToolStripMenuItem})
        Me.mnurptsale.Name = "mnurptsale"
        Me.mnurptsale.Size = New System.Drawing.Size(227, 24)
        Me.mnurptsale.Text = "Sale"
        Me.mnurptsale.ToolTipText = "Sale Report"
        '
        'mnurptsaleall
        '
        Me.mnurptsaleall.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptsalebill, Me.mnurptsaleproduct, Me.ProductWisePartyBillToolStripMenuItem, Me.ProductWisePartyBillSummaryToolStripMenuItem, Me.mnuanalysisprofitcommission, Me.BillGodownWiseReportToolStripMenuItem, Me.PartyWiseBillWiseToolStripMenuItem})
        Me.mnurptsaleall.Name = "mnurptsaleall"
        Me.mnurptsaleall.Size = New System.Drawing.Size(292, 24)
        Me.mnurptsaleall.Text = "All"
        '
        'mnurptsalebill
        '
        Me.mnurptsalebill.Name = "mnurptsalebill"
        Me.mnurptsalebill.Size = New System.Drawing.Size(256, 24)
        Me.mnurptsalebill.Text = "Bill Wise"
        '
        'mnurptsaleproduct
        '
        Me.mnurptsaleproduct.Name = "mnurptsaleproduct"
        Me.mnurptsaleproduct.Size = New System.Drawing.Size(256, 24)
        Me.mnurptsaleproduct.Text = "Product Wise"
        '
        'ProductWisePartyBillToolStripMenuItem
        '
        Me.ProductWisePartyBillToolStripMenuItem.Name = "ProductWisePartyBillToolStripMenuItem"
        Me.ProductWisePartyBillToolStripMenuItem.Size = New System.Drawing.Size(256, 24)
        Me.ProductWisePartyBillToolStripMenuItem.Text = "Product Wise Party Bill"
        '
        'ProductWisePartyBillSummaryToolStripMenuItem
        '
        Me.ProductWisePartyBillSummaryToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PartyWiseToolStripMenuItem1})
        Me.ProductWisePartyBillSummaryToolStripMenuItem.Name = "ProductWisePartyBillSummaryToolStripMenuItem"
        Me.ProductWisePartyBillSummaryToolStripMenuItem.Size = New System.Drawing.Size(256, 24)
        Me.ProductWisePartyBillSummaryToolStripMenuItem.Text = "Product Party Bill Summary"
        '
        'PartyWiseToolStripMenuItem1
        '
        Me.PartyWiseToolStripMenuItem1.Name = "PartyWiseToolStripMenuItem1"
        Me.PartyWiseToolStripMenuItem1.Size = New System.Drawing.Size(146, 24)
        Me.PartyWiseToolStripMenuItem1.Text = "Party Wise"
        '
        'mnuanalysisprofitcommission
        '
        Me.mnuanalysisprofitcommission.Name = "mnuanalysisprofitcommission"
        Me.mnuanalysisprofitcommission.Size = New System.Drawing.Size(256, 24)
        Me.mnuanalysisprofitcommission.Text = "Commission Report"
        '
        'BillGodownWiseReportToolStripMenuItem
        '
        Me.BillGodownWiseReportToolStripMenuItem.Image = My.Resources.Resources.crystalreport
        Me.BillGodownWiseReportToolStripMenuItem.Name = "BillGodownWiseReportToolStripMenuItem"
        Me.BillGodownWiseReportToolStripMenuItem.Size = New System.Drawing.Size(256, 24)
        Me.BillGodownWiseReportToolStripMenuItem.Text = "Bill Godown Wise Report"
        '
        'PartyWiseBillWiseToolStripMenuItem
        '
        Me.PartyWiseBillWiseToolStripMenuItem.Name = "PartyWiseBillWiseToolStripMenuItem"
        Me.PartyWiseBillWiseToolStripMenuItem.Size = New System.Drawing.Size(256, 24)
        Me.PartyWiseBillWiseToolStripMenuItem.Text = "Party Wise Bill Wise"
        '
        'mnusalebillcopy
        '
        Me.mnusalebillcopy.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem11, Me.PartyWiseToolStripMenuItem, Me.DateWiseToolStripMenuItem, Me.CreditReportBillCopyPartyDatewiseToolStripMenuItem, Me.ChallanBillCopyToolStripMenuItem, Me.PartyWiseCustomIIToolStripMenuItem})
        Me.mnusalebillcopy.Name = "mnusalebillcopy"
        Me.mnusalebillcopy.Size = New System.Drawing.Size(292, 24)
        Me.mnusalebillcopy.Text = "Bill Copy"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(341, 24)
        Me.ToolStripMenuItem11.Text = "Party Wise"
        '
        'PartyWiseToolStripMenuItem
        '
        Me.PartyWiseToolStripMenuItem.Name = "PartyWiseToolStripMenuItem"
        Me.PartyWiseToolStripMenuItem.Size = New System.Drawing.Size(341, 24)
        Me.PartyWiseToolStripMenuItem.Text = "Party Wise (Custom)"
        '
        'DateWiseToolStripMenuItem
        '
        Me.DateWiseToolStripMenuItem.Name = "DateWiseToolStripMenuItem"
        Me.DateWiseToolStripMenuItem.Size = New System.Drawing.Size(341, 24)
        Me.DateWiseToolStripMenuItem.Text = "Date Wise"
        '
        'CreditReportBillCopyPartyDatewiseToolStripMenuItem
        '
        Me.CreditReportBillCopyPartyDatewiseToolStripMenuItem.Name = "CreditReportBillCopyPartyDatewiseToolStripMenuItem"
        Me.CreditReportBillCopyPartyDatewiseToolStripMenuItem.Size = New System.Drawing.Size(341, 24)
        Me.CreditReportBillCopyPartyDatewiseToolStripMenuItem.Text = "Credit Report Bill Copy Party / Datewise"
        '
        'ChallanBillCopyToolStripMenuItem
        '
        Me.ChallanBillCopyToolStripMenuItem.Name = "ChallanBillCopyToolStripMenuItem"
        Me.ChallanBillCopyToolStripMenuItem.Size = New System.Drawing.Size(341, 24)
        Me.ChallanBillCopyToolStripMenuItem.Text = "Challan Bill Copy"
        '
        'mnurptsaleparty
        '
        Me.mnurptsaleparty.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptsalepartybill, Me.ToolStripSeparator7, Me.mnurptsalepartyproduct, Me.mnurptsalepartygroup, Me.FinalStatementToolStripMenuItem1, Me.PartyTargetAchievementReportToolStripMenuItem, Me.ToolStripSeparator26, Me.SaleReportToolStripMenuItem, Me.DetailsSaleToolStripMenuItem, Me.SalesSummaryToolStripMenuItem, Me.SalesToolStripMenuItem})
        Me.mnurptsaleparty.Name = "mnurptsaleparty"
        Me.mnurptsaleparty.Size = New System.Drawing.Size(292, 24)
        Me.mnurptsaleparty.Text = "&Party"
        '
        'mnurptsalepartybill
        '
        Me.mnurptsalepartybill.Name = "mnurptsalepartybill"
        Me.mnurptsalepartybill.Size = New System.Drawing.Size(245, 24)
        Me.mnurptsalepartybill.Text = "&Bill Wise"
        Me.mnurptsalepartybill.ToolTipText = "Grid Report"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(242, 6)
        '
        'mnurptsalepartyproduct
        '
        Me.mnurptsalepartyproduct.Name = "mnurptsalepartyproduct"
        Me.mnurptsalepartyproduct.Size = New System.Drawing.Size(245, 24)
        Me.mnurptsalepartyproduct.Text = "&Product Wise"
        '
        'mnurptsalepartygroup
        '
        Me.mnurptsalepartygroup.Name = "mnurptsalepartygroup"
        Me.mnurptsalepartygroup.Size = New System.Drawing.Size(245, 24)
        Me.mnurptsalepartygroup.Text = "Group Summary"
        Me.mnurptsalepartygroup.ToolTipText = "Group Wise"
        '
        'FinalStatementToolStripMenuItem1
        '
        Me.FinalStatementToolStripMenuItem1.Name = "FinalStatementToolStripMenuItem1"
        Me.FinalStatementToolStripMenuItem1.Size = New System.Drawing.Size(245, 24)
        Me.FinalStatementToolStripMenuItem1.Text = "Final Statement"
        '
        'PartyTargetAchievementReportToolStripMenuItem
        '
        Me.PartyTargetAchievementReportToolStripMenuItem.Name = "PartyTargetAchievementReportToolStripMenuItem"
        Me.PartyTargetAchievementReportToolStripMenuItem.Size = New System.Drawing.Size(245, 24)
        Me.PartyTargetAchievementReportToolStripMenuItem.Text = "Party Target Achievement"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(242, 6)
        '
        'SaleReportToolStripMenuItem
        '
        Me.SaleReportToolStripMenuItem.Image = My.Resources.Resources.crystalreport
        Me.SaleReportToolStripMenuItem.Name = "SaleReportToolStripMenuItem"
        Me.SaleReportToolStripMenuItem.Size = New System.Drawing.Size(245, 24)
        Me.SaleReportToolStripMenuItem.Text = "Sale Report"
        '
        'DetailsSaleToolStripMenuItem
        '
        Me.DetailsSaleToolStripMenuItem.Image = My.Resources.Resources.crystalreport
        Me.DetailsSaleToolStripMenuItem.Name = "DetailsSaleToolStripMenuItem"
        Me.DetailsSaleToolStripMenuItem.Size = New System.Drawing.Size(245, 24)
        Me.DetailsSaleToolStripMenuItem.Text = "Details Sale"
        '
        'SalesSummaryToolStripMenuItem
        '
        Me.SalesSummaryToolStripMenuItem.Image = My.Resources.Resources.crystalreport
        Me.SalesSummaryToolStripMenuItem.Name = "SalesSummaryToolStripMenuItem"
        Me.SalesSummaryToolStripMenuItem.Size = New System.Drawing.Size(245, 24)
        Me.SalesSummaryToolStripMenuItem.Text = "Sales Summary"
        '
        'SalesToolStripMenuItem
        '
        Me.SalesToolStripMenuItem.Image = My.Resources.Resources.crystalreport
        Me.SalesToolStripMenuItem.Name = "SalesToolStripMenuItem"
        Me.SalesToolStripMenuItem.Size = New System.Drawing.Size(245, 24)
        Me.SalesToolStripMenuItem.Text = "Sales Details"
        '
        'mnuanalysisheadquarter
        '
        Me.mnuanalysisheadquarter.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptheadbill, Me.mnurptheadproduct, Me.mnurptheadproductcompanywise, Me.CompanyBillWiseToolStripMenuItem, Me.mnuanalysisprofitinvoicehead, Me.HQtrBillWiseSaleReportToolStripMenuItem, Me.HQtrItemWiseSaleReportSummaryToolStripMenuItem, Me.HQtrItemWiseSaleReportDetailToolStripMenuItem})
        Me.mnuanalysisheadquarter.Name = "mnuanalysisheadquarter"
        Me.mnuanalysisheadquarter.Size = New System.Drawing.Size(292, 24)
        Me.mnuanalysisheadquarter.Text = "&Head  Qtr"
        '
        'mnurptheadbill
        '
        Me.mnurptheadbill.Name = "mnurptheadbill"
        Me.mnurptheadbill.Size = New System.Drawing.Size(297, 24)
        Me.mnurptheadbill.Text = "Bill Wise"
        Me.mnurptheadbill.ToolTipText = "Grid Report"
        '
        'mnurptheadproduct
        '
        Me.mnurptheadproduct.Name = "mnurptheadproduct"
        Me.mnurptheadproduct.Size = New System.Drawing.Size(297, 24)
        Me.mnurptheadproduct.Text = "Product Wise"
        '
        'mnurptheadproductcompanywise
        '
        Me.mnurptheadproductcompanywise.Name = "mnurptheadproductcompanywise"
        Me.mnurptheadproductcompanywise.Size = New System.Drawing.Size(297, 24)
        Me.mnurptheadproductcompanywise.Text = "Company Product Summary "
        Me.mnurptheadproductcompanywise.ToolTipText = "Company Wise"
        '
        'CompanyBillWiseToolStripMenuItem
        '
        Me.CompanyBillWiseToolStripMenuItem.Name = "CompanyBillWiseToolStripMenuItem"
        Me.CompanyBillWiseToolStripMenuItem.Size = New System.Drawing.Size(297, 24)
        Me.CompanyBillWiseToolStripMenuItem.Text = "Company Bill Wise"
        Me.CompanyBillWiseToolStripMenuItem.ToolTipText = "Details"
        '
        'mnuanalysisprofitinvoicehead
        '
        Me.mnuanalysisprofitinvoicehead.Name = "mnuanalysisprofitinvoicehead"
        Me.mnuanalysisprofitinvoicehead.Size = New System.Drawing.Size(297, 24)
        Me.mnuanalysisprofitinvoicehead.Text = "By Invoice"
        '
        'HQtrBillWiseSaleReportToolStripMenuItem
        '
        Me.HQtrBillWiseSaleReportToolStripMenuItem.Image = My.Resources.Resources.crystalreport
        Me.HQtrBillWiseSaleReportToolStripMenuItem.Name = "HQtrBillWiseSaleReportToolStripMenuItem"
        Me.HQtrBillWiseSaleReportToolStripMenuItem.Size = New System.Drawing.Size(297, 24)
        Me.HQtrBillWiseSaleReportToolStripMenuItem.Text = "Bill Wise Sale Report"
        '
        'HQtrItemWiseSaleReportSummaryToolStripMenuItem
        '
        Me.HQtrItemWiseSaleReportSummaryToolStripMenuItem.Image = My.Resources.Resources.crystalreport
        Me.HQtrItemWiseSaleReportSummaryToolStripMenuItem.Name = "HQtrItemWiseSaleReportSummaryToolStripMenuItem"
        Me.HQtrItemWiseSaleReportSummaryToolStripMenuItem.Size = New System.Drawing.Size(297, 24)
        Me.HQtrItemWiseSaleReportSummaryToolStripMenuItem.Text = "Item Wise Sale Report[Summary]"
        '
        'HQtrItemWiseSaleReportDetailToolStripMenuItem
        '
        Me.HQtrItemWiseSaleReportDetailToolStripMenuItem.Image = My.Resources.Resources.crystalreport
        Me.HQtrItemWiseSaleReportDetailToolStripMenuItem.Name = "HQtrItemWiseSaleReportDetailToolStripMenuItem"
        Me.HQtrItemWiseSaleReportDetailToolStripMenuItem.Size = New System.Drawing.Size(297, 24)
        Me.HQtrItemWiseSaleReportDetailToolStripMenuItem.Text = "Item Wise Sale Report[Detail]"
        '
        'mnuanalysisarea
        '
        Me.mnuanalysisarea.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptsaleareabill, Me.mnurptsaleareaprod, Me.mnurptareaproductcompanywise, Me.CompanyBillWiseToolStripMenuItem1})
        Me.mnuanalysisarea.Name = "mnuanalysisarea"
        Me.mnuanalysisarea.Size = New System.Drawing.Size(292, 24)
        Me.mnuanalysisarea.Text = "&Area"
        '
        'mnurptsaleareabill
        '
        Me.mnurptsaleareabill.Name = "mnurptsaleareabill"
        Me.mnurptsaleareabill.Size = New System.Drawing.Size(266, 24)
        Me.mnurptsaleareabill.Text = "Bill Wise"
        '
        'mnurptsaleareaprod
        '
        Me.mnurptsaleareaprod.Name = "mnurptsaleareaprod"
        Me.mnurptsaleareaprod.Size = New System.Drawing.Size(266, 24)
        Me.mnurptsaleareaprod.Text = "Product Wise"
        '
        'mnurptareaproductcompanywise
        '
        Me.mnurptareaproductcompanywise.Name = "mnurptareaproductcompanywise"
        Me.mnurptareaproductcompanywise.Size = New System.Drawing.Size(266, 24)
        Me.mnurptareaproductcompanywise.Text = "Company Product Summary "
        Me.mnurptareaproductcompanywise.ToolTipText = "Company Wise"
        '
        'CompanyBillWiseToolStripMenuItem1
        '
        Me.CompanyBillWiseToolStripMenuItem1.Name = "CompanyBillWiseToolStripMenuItem1"
        Me.CompanyBillWiseToolStripMenuItem1.Size = New System.Drawing.Size(266, 24)
        Me.CompanyBillWiseToolStripMenuItem1.Text = "Bill Wise Detail"
        Me.CompanyBillWiseToolStripMenuItem1.ToolTipText = "Details"
        '
        'mnusalecomppartyprod
        '
        Me.mnusalecomppartyprod.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPartyProductDetailToolStripMenuItem, Me.mnuCashCreditSummaryToolStripMenuItem, Me.SaleReportCompanyHqtrPartySummaryToolStripMenuItem, Me.CompanyHqtrPartyProductDetailToolStripMenuItem, Me.CompanyWiseBillWiseReportToolStripMenuItem1})
        Me.mnusalecomppartyprod.Name = "mnusalecomppartyprod"
        Me.mnusalecomppartyprod.Size = New System.Drawing.Size(292, 24)
        Me.mnusalecomppartyprod.Text = "Company"
        '
        'mnuPartyProductDetailToolStripMenuItem
        '
        Me.mnuPartyProductDetailToolStripMenuItem.Name = "mnuPartyProductDetailToolStripMenuItem"
        Me.mnuPartyProductDetailToolStripMenuItem.Size = New System.Drawing.Size(324, 24)
        Me.mnuPartyProductDetailToolStripMenuItem.Text = "Party Product"
        '
        'mnuCashCreditSummaryToolStripMenuItem
        '
        Me.mnuCashCreditSummaryToolStripMenuItem.Name = "mnuCashCreditSummaryToolStripMenuItem"
        Me.mnuCashCreditSummaryToolStripMenuItem.Size = New System.Drawing.Size(324, 24)
        Me.mnuCashCreditSummaryToolStripMenuItem.Text = "Cash / Credit Summary"
        '
        'SaleReportCompanyHqtrPartySummaryToolStripMenuItem
        '
        Me.SaleReportCompanyHqtrPartySummaryToolStripMenuItem.Name = "SaleReportCompanyHqtrPartySummaryToolStripMenuItem"
        Me.SaleReportCompanyHqtrPartySummaryToolStripMenuItem.Size = New System.Drawing.Size(324, 24)
        Me.SaleReportCompanyHqtrPartySummaryToolStripMenuItem.Text = "Company/ Hqtr/Party Summary"
        '
        'CompanyHqtrPartyProductDetailToolStripMenuItem
        '
        Me.CompanyHqtrPartyProductDetailToolStripMenuItem.Name = "CompanyHqtrPartyProductDetailToolStripMenuItem"
        Me.CompanyHqtrPartyProductDetailToolStripMenuItem.Size = New System.Drawing.Size(324, 24)
        Me.CompanyHqtrPartyProductDetailToolStripMenuItem.Text = "Company/ Hqtr/Party/ Product Detail"
        '
        'CompanyWiseBillWiseReportToolStripMenuItem1
        '
        Me.CompanyWiseBillWiseReportToolStripMenuItem1.Name = "CompanyWiseBillWiseReportToolStripMenuItem1"
        Me.CompanyWiseBillWiseReportToolStripMenuItem1.Size = New System.Drawing.Size(324, 24)
        Me.CompanyWiseBillWiseReportToolStripMenuItem1.Text = "Company Wise Bill Wise Report"
        '
        'mnurptsaleprod
        '
        Me.mnurptsaleprod.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BillWiseToolStripMenuItem1, Me.PartyWiseToolStripMenuItem2, Me.HQtrWiseToolStripMenuItem1})
        Me.mnurptsaleprod.Name = "mnurptsaleprod"
        Me.mnurptsaleprod.Size = New System.Drawing.Size(292, 24)
        Me.mnurptsaleprod.Text = "P&roduct"
        '
        'BillWiseToolStripMenuItem1
        '
        Me.BillWiseToolStripMenuItem1.Name = "BillWiseToolStripMenuItem1"
        Me.BillWiseToolStripMenuItem1.Size = New System.Drawing.Size(146, 24)
        Me.BillWiseToolStripMenuItem1.Text = "Bill Wise"
        '
        'PartyWiseToolStripMenuItem2
        '
        Me.PartyWiseToolStripMenuItem2.Name = "PartyWiseToolStripMenuItem2"
        Me.PartyWiseToolStripMenuItem2.Size = New System.Drawing.Size(146, 24)
        Me.PartyWiseToolStripMenuItem2.Text = "Party Wise"
        '
        'HQtrWiseToolStripMenuItem1
        '
        Me.HQtrWiseToolStripMenuItem1.Name = "HQtrWiseToolStripMenuItem1"
        Me.HQtrWiseToolStripMenuItem1.Size = New System.Drawing.Size(146, 24)
        Me.HQtrWiseToolStripMenuItem1.Text = "HQtr Wise"
        '
        'SalesManGroupWiseReportToolStripMenuItem1
        '
        Me.SalesManGroupWiseReportToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RoadChallanToolStripMenuItem, Me.VanLoadingToolStripMenuItem, Me.SaleSummaryToolStripMenuItem, Me.SalesManGroupWiseToolStripMenuItem})
        Me.SalesManGroupWiseReportToolStripMenuItem1.Name = "SalesManGroupWiseReportToolStripMenuItem1"
        Me.SalesManGroupWiseReportToolStripMenuItem1.Size = New System.Drawing.Size(292, 24)
        Me.SalesManGroupWiseReportToolStripMenuItem1.Text = "Sales Man Wise "
        '
        'RoadChallanToolStripMenuItem
        '
        Me.RoadChallanToolStripMenuItem.Name = "RoadChallanToolStripMenuItem"
        Me.RoadChallanToolStripMenuItem.Size = New System.Drawing.Size(228, 24)
        Me.RoadChallanToolStripMenuItem.Text = "Road Challan"
        '
        'VanLoadingToolStripMenuItem
        '
        Me.VanLoadingToolStripMenuItem.Name = "VanLoadingToolStripMenuItem"
        Me.VanLoadingToolStripMenuItem.Size = New System.Drawing.Size(228, 24)
        Me.VanLoadingToolStripMenuItem.Text = "Van Loading"
        '
        'SaleSummaryToolStripMenuItem
        '
        Me.SaleSummaryToolStripMenuItem.Name = "SaleSummaryToolStripMenuItem"
        Me.SaleSummaryToolStripMenuItem.Size = New System.Drawing.Size(228, 24)
        Me.SaleSummaryToolStripMenuItem.Text = "SaleMan Summary"
        '
        'SalesManGroupWiseToolStripMenuItem
        '
        Me.SalesManGroupWiseToolStripMenuItem.Name = "SalesManGroupWiseToolStripMenuItem"
        Me.SalesManGroupWiseToolStripMenuItem.Size = New System.Drawing.Size(228, 24)
        Me.SalesManGroupWiseToolStripMenuItem.Text = "SalesMan/ Group Wise"
        '
        'SaleTypeWiseReportToolStripMenuItem1
        '
        Me.SaleTypeWiseReportToolStripMenuItem1.Name = "SaleTypeWiseReportToolStripMenuItem1"
        Me.SaleTypeWiseReportToolStripMenuItem1.Size = New System.Drawing.Size(292, 24)
        Me.SaleTypeWiseReportToolStripMenuItem1.Text = "Sale Type Wise Report"
        '
        'MostFastMovingSaleReportToolStripMenuItem1
        '
        Me.MostFastMovingSaleReportToolStripMenuItem1.Name = "MostFastMovingSaleReportToolStripMenuItem1"
        Me.MostFastMovingSaleReportToolStripMenuItem1.Size = New System.Drawing.Size(292, 24)
        Me.MostFastMovingSaleReportToolStripMenuItem1.Text = "Most Fast Moving Sale Report"
        '
        'DailySaleSummaryToolStripMenuItem1
        '
        Me.DailySaleSummaryToolStripMenuItem1.Name = "DailySaleSummaryToolStripMenuItem1"
        Me.DailySaleSummaryToolStripMenuItem1.Size = New System.Drawing.Size(292, 24)
        Me.DailySaleSummaryToolStripMenuItem1.Text = "Daily Summary"
        Me.DailySaleSummaryToolStripMenuItem1.ToolTipText = "Daily Sale Summary"
        '
        'DailyProductReportToolStripMenuItem1
        '
        Me.DailyProductReportToolStripMenuItem1.Name = "DailyProductReportToolStripMenuItem1"
        Me.DailyProductReportToolStripMenuItem1.Size = New System.Drawing.Size(292, 24)
        Me.DailyProductReportToolStripMenuItem1.Text = "Daily Product Report"
        '
        'ReverseChargeReportToolStripMenuItem1
        '
        Me.ReverseChargeReportToolStripMenuItem1.Name = "ReverseChargeReportToolStripMenuItem1"
        Me.ReverseChargeReportToolStripMenuItem1.Size = New System.Drawing.Size(292, 24)
        Me.ReverseChargeReportToolStripMenuItem1.Text = "Reverse Charge Report"
        '
        'SaleWithoutOrderQuotationToolStripMenuItem
        '
        Me.SaleWithoutOrderQuotationToolStripMenuItem.Name = "SaleWithoutOrderQuotationToolStripMenuItem"
        Me.SaleWithoutOrderQuotationToolStripMenuItem.Size = New System.Drawing.Size(292, 24)
        Me.SaleWithoutOrderQuotationToolStripMenuItem.Text = "Sale Without Order && Quotation"
        '
        'SaleOrderToolStripMenuItem
        '
        Me.SaleOrderToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BillWiseToolStripMenuItem2, Me.ProductWiseToolStripMenuItem, Me.PendingToolStripMenuItem, Me.ReconciliationToolStripMenuItem})
        Me.SaleOrderToolStripMenuItem.Name = "SaleOrderToolStripMenuItem"
        Me.SaleOrderToolStripMenuItem.Size = New System.Drawing.Size(227, 24)
        Me.SaleOrderToolStripMenuItem.Text = "Sale Order"
        '
        'BillWiseToolStripMenuItem2
        '
        Me.BillWiseToolStripMenuItem2.Name = "BillWiseToolStripMenuItem2"
        Me.BillWiseToolStripMenuItem2.Size = New System.Drawing.Size(173, 24)
        Me.BillWiseToolStripMenuItem2.Text = "Bill Wise"
        '
        'ProductWiseToolStripMenuItem
        '
        Me.ProductWiseToolStripMenuItem.Name = "ProductWiseToolStripMenuItem"
        Me.ProductWiseToolStripMenuItem.Size = New System.Drawing.Size(173, 24)
        Me.ProductWiseToolStripMenuItem.Text = "Product Wise"
        '
        'PendingToolStripMenuItem
        '
        Me.PendingToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OrderPartyProductToolStripMenuItem, Me.OrderProductSummaryToolStripMenuItem, Me.OrderPartySummaryToolStripMenuItem, Me.OrderBillCopyToolStripMenuItem, Me.BillCopyCompanyGroupWiseToolStripMenuItem, Me.AllPartyPendingReportToolStripMenuItem})
        Me.PendingToolStripMenuItem.Name = "PendingToolStripMenuItem"
        Me.PendingToolStripMenuItem.Size = New System.Drawing.Size(173, 24)
        Me.PendingToolStripMenuItem.Text = "Pending Order"
        '
        'OrderPartyProductToolStripMenuItem
        '
        Me.OrderPartyProductToolStripMenuItem.Name = "OrderPartyProductToolStripMenuItem"
        Me.OrderPartyProductToolStripMenuItem.Size = New System.Drawing.Size(285, 24)
        Me.OrderPartyProductToolStripMenuItem.Text = "Party Product"
        '
        'OrderProductSummaryToolStripMenuItem
        '
        Me.OrderProductSummaryToolStripMenuItem.Name = "OrderProductSummaryToolStripMenuItem"
        Me.OrderProductSummaryToolStripMenuItem.Size = New System.Drawing.Size(285, 24)
        Me.OrderProductSummaryToolStripMenuItem.Text = "Product Summary"
        '
        'OrderPartySummaryToolStripMenuItem
        '
        Me.OrderPartySummaryToolStripMenuItem.Name = "OrderPartySummaryToolStripMenuItem"
        Me.OrderPartySummaryToolStripMenuItem.Size = New System.Drawing.Size(285, 24)
        Me.OrderPartySummaryToolStripMenuItem.Text = "Party Summary"
        '
        'OrderBillCopyToolStripMenuItem
        '
        Me.OrderBillCopyToolStripMenuItem.Name = "OrderBillCopyToolStripMenuItem"
        Me.OrderBillCopyToolStripMenuItem.Size = New System.Drawing.Size(285, 24)
        Me.OrderBillCopyToolStripMenuItem.Text = "Bill Copy"
        '
        'BillCopyCompanyGroupWiseToolStripMenuItem
        '
        Me.BillCopyCompanyGroupWiseToolStripMenuItem.Name = "BillCopyCompanyGroupWiseToolStripMenuItem"
        Me.BillCopyCompanyGroupWiseToolStripMenuItem.Size = New System.Drawing.Size(285, 24)
        Me.BillCopyCompanyGroupWiseToolStripMenuItem.Text = "Bill Copy Company Group Wise"
        '
        'AllPartyPendingReportToolStripMenuItem
        '
        Me.AllPartyPendingReportToolStripMenuItem.Name = "AllPartyPendingReportToolStripMenuItem"
        Me.AllPartyPendingReportToolStripMenuItem.Size = New System.Drawing.Size(285, 24)
        Me.AllPartyPendingReportToolStripMenuItem.Text = "Party Order And Sale Report"
        '
        'ReconciliationToolStripMenuItem
        '
        Me.ReconciliationToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OrderVsSaleDifferenceToolStripMenuItem, Me.OrderVsSaleChallanToolStripMenuItem})
        Me.ReconciliationToolStripMenuItem.Name = "ReconciliationToolStripMenuItem"
        Me.ReconciliationToolStripMenuItem.Size = New System.Drawing.Size(173, 24)
        Me.ReconciliationToolStripMenuItem.Text = "Reconciliation"
        '
        'OrderVsSaleDifferenceToolStripMenuItem
        '
        Me.OrderVsSaleDifferenceToolStripMenuItem.Name = "OrderVsSaleDifferenceToolStripMenuItem"
        Me.OrderVsSaleDifferenceToolStripMenuItem.Size = New System.Drawing.Size(240, 24)
        Me.OrderVsSaleDifferenceToolStripMenuItem.Text = "Order Vs Sale Difference"
        '
        'OrderVsSaleChallanToolStripMenuItem
        '
        Me.OrderVsSaleChallanToolStripMenuItem.Name = "OrderVsSaleChallanToolStripMenuItem"
        Me.OrderVsSaleChallanToolStripMenuItem.Size = New System.Drawing.Size(240, 24)
        Me.OrderVsSaleChallanToolStripMenuItem.Text = "Order Vs Sale Challan"
        '
        'mnusalebillcopypackchallan
        '
        Me.mnusalebillcopypackchallan.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnusalebillcopypackchallanbillwise, Me.mnusalebillcopypackchallanproduct, Me.mnusalebillcopypackchallanheadqtrproduct, Me.mnusalebillcopypackchallansalebillwise, Me.mnusalebillcopypackchallansaleproduct, Me.mnusalebillcopypackchallanvanloading, Me.mnusalebillcopypackchallansaleproductbychallanhead, Me.SaleChallanToolStripMenuItem})
        Me.mnusalebillcopypackchallan.Name = "mnusalebillcopypackchallan"
        Me.mnusalebillcopypackchallan.Size = New System.Drawing.Size(227, 24)
        Me.mnusalebillcopypackchallan.Text = "Sale Challan"
        Me.mnusalebillcopypackchallan.ToolTipText = "Pack / Challan / Sale"
        '
        'mnusalebillcopypackchallanbillwise
        '
        Me.mnusalebillcopypackchallanbillwise.Name = "mnusalebillcopypackchallanbillwise"
        Me.mnusalebillcopypackchallanbillwise.Size = New System.Drawing.Size(248, 24)
        Me.mnusalebillcopypackchallanbillwise.Text = "Challan Bill Wise"
        '
        'mnusalebillcopypackchallanproduct
        '
        Me.mnusalebillcopypackchallanproduct.Name = "mnusalebillcopypackchallanproduct"
        Me.mnusalebillcopypackchallanproduct.Size = New System.Drawing.Size(248, 24)
        Me.mnusalebillcopypackchallanproduct.Text = "Challan Product Wise"
        '
        'mnusalebillcopypackchallanheadqtrproduct
        '
        Me.mnusalebillcopypackchallanheadqtrproduct.Name = "mnusalebillcopypackchallanheadqtrproduct"
        Me.mnusalebillcopypackchallanheadqtrproduct.Size = New System.Drawing.Size(248, 24)
        Me.mnusalebillcopypackchallanheadqtrproduct.Text = "Challan Head Qtr Wise"
        '
        'mnusalebillcopypackchallansalebillwise
        '
        Me.mnusalebillcopypackchallansalebillwise.Name = "mnusalebillcopypackchallansalebillwise"
        Me.mnusalebillcopypackchallansalebillwise.Size = New System.Drawing.Size(248, 24)
        Me.mnusalebillcopypackchallansalebillwise.Text = "Sale Bill Wise"
        '
        'mnusalebillcopypackchallansaleproduct
        '
        Me.mnusalebillcopypackchallansaleproduct.Name = "mnusalebillcopypackchallansaleproduct"
        Me.mnusalebillcopypackchallansaleproduct.Size = New System.Drawing.Size(248, 24)
        Me.mnusalebillcopypackchallansaleproduct.Text = "Sale Product Wise"
        '
        'mnusalebillcopypackchallanvanloading
        '
        Me.mnusalebillcopypackchallanvanloading.Name = "mnusalebillcopypackchallanvanloading"
        Me.mnusalebillcopypackchallanvanloading.Size = New System.Drawing.Size(248, 24)
        Me.mnusalebillcopypackchallanvanloading.Text = "Van Loading Report"
        '
        'mnusalebillcopypackchallansaleproductbychallanhead
        '
        Me.mnusalebillcopypackchallansaleproductbychallanhead.Name = "mnusalebillcopypackchallansaleproductbychallanhead"
        Me.mnusalebillcopypackchallansaleproductbychallanhead.Size = New System.Drawing.Size(248, 24)
        Me.mnusalebillcopypackchallansaleproductbychallanhead.Text = "By Challan Head Qtr Wise"
        '
        'SaleChallanToolStripMenuItem
        '
        Me.SaleChallanToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnusalebillcopypackchallanbill, Me.mnusalebillcopypackchallanprodwise})
        Me.SaleChallanToolStripMenuItem.Name = "SaleChallanToolStripMenuItem"
        Me.SaleChallanToolStripMenuItem.Size = New System.Drawing.Size(248, 24)
        Me.SaleChallanToolStripMenuItem.Text = "Sale Challan"
        '
        'mnusalebillcopypackchallanbill
        '
        Me.mnusalebillcopypackchallanbill.Name = "mnusalebillcopypackchallanbill"
        Me.mnusalebillcopypackchallanbill.Size = New System.Drawing.Size(165, 24)
        Me.mnusalebillcopypackchallanbill.Text = "Bill Wise"
        '
        'mnusalebillcopypackchallanprodwise
        '
        Me.mnusalebillcopypackchallanprodwise.Name = "mnusalebillcopypackchallanprodwise"
        Me.mnusalebillcopypackchallanprodwise.Size = New System.Drawing.Size(165, 24)
        Me.mnusalebillcopypackchallanprodwise.Text = "Product Wise"
        '
        'mnurptout
        '
        Me.mnurptout.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SimpleToolStripMenuItem, Me.OutstandingAgeWiseToolStripMenuItem, Me.ByDueDateToolStripMenuItem, Me.CompanyMonthWiseToolStripMenuItem, Me.StateWiseOutstandingToolStripMenuItem, Me.MonthlySaleOutstandingReportToolStripMenuItem1})
        Me.mnurptout.Name = "mnurptout"
        Me.mnurptout.Size = New System.Drawing.Size(227, 24)
        Me.mnurptout.Text = "Sales Outstanding"
        '
        'SimpleToolStripMenuItem
        '
        Me.SimpleToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptoutbillwiseparty, Me.ToolStripMenuItem12, Me.mnurptoutbillwisehead, Me.mnurptoutbillwiseallpartyDueDate, Me.mnuoutstandingpaymentdate})
        Me.SimpleToolStripMenuItem.Name = "SimpleToolStripMenuItem"
        Me.SimpleToolStripMenuItem.Size = New System.Drawing.Size(304, 24)
        Me.SimpleToolStripMenuItem.Text = "General"
        '
        'mnurptoutbillwiseparty
        '
        Me.mnurptoutbillwiseparty.Name = "mnurptoutbillwiseparty"
        Me.mnurptoutbillwiseparty.Size = New System.Drawing.Size(288, 24)
        Me.mnurptoutbillwiseparty.Text = "Party"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Image = My.Resources.Resources.crystalreport
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(288, 24)
        Me.ToolStripMenuItem12.Text = "Party"
        '
        'mnurptoutbillwisehead
        '
        Me.mnurptoutbillwisehead.Name = "mnurptoutbillwisehead"
        Me.mnurptoutbillwisehead.Size = New System.Drawing.Size(288, 24)
        Me.mnurptoutbillwisehead.Text = "Head Quarter / Area Wise"
        '
        'mnurptoutbillwiseallpartyDueDate
        '
        Me.mnurptoutbillwiseallpartyDueDate.Name = "mnurptoutbillwiseallpartyDueDate"
        Me.mnurptoutbillwiseallpartyDueDate.Size = New System.Drawing.Size(288, 24)
        Me.mnurptoutbillwiseallpartyDueDate.Text = "All Party By Due Days/Due Date"
        '
        'mnuoutstandingpaymentdate
        '
        Me.mnuoutstandingpaymentdate.Name = "mnuoutstandingpaymentdate"
        Me.mnuoutstandingpaymentdate.Size = New System.Drawing.Size(288, 24)
        Me.mnuoutstandingpaymentdate.Text = "Payment Date Wise"
        '
        'OutstandingAgeWiseToolStripMenuItem
        '
        Me.OutstandingAgeWiseToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuanalysisoutall, Me.mnuanalysisoutallparty, Me.mnuanalysisouthead, Me.mnuanalysisoutparty, Me.mnuanalysisoutarea, Me.mnuanalysisoutdate, Me.mnuanalysisoutsummary, Me.mnuanalysisoutallheadqtr})
        Me.OutstandingAgeWiseToolStripMenuItem.Name = "OutstandingAgeWiseToolStripMenuItem"
        Me.OutstandingAgeWiseToolStripMenuItem.Size = New System.Drawing.Size(304, 24)
        Me.OutstandingAgeWiseToolStripMenuItem.Text = "Outstanding Age Wise"
        '
        'mnuanalysisoutall
        '
        Me.mnuanalysisoutall.Name = "mnuanalysisoutall"
        Me.mnuanalysisoutall.Size = New System.Drawing.Size(225, 24)
        Me.mnuanalysisoutall.Text = "All"
        '
        'mnuanalysisoutallparty
        '
        Me.mnuanalysisoutallparty.Name = "mnuanalysisoutallparty"
        Me.mnuanalysisoutallparty.Size = New System.Drawing.Size(225, 24)
        Me.mnuanalysisoutallparty.Text = "Party Wise"
        '
        'mnuanalysisouthead
        '
        Me.mnuanalysisouthead.Name = "mnuanalysisouthead"
        Me.mnuanalysisouthead.Size = New System.Drawing.Size(225, 24)
        Me.mnuanalysisouthead.Text = "HQTR Wise Party"
        '
        'mnuanalysisoutparty
        '
        Me.mnuanalysisoutparty.Name = "mnuanalysisoutparty"
        Me.mnuanalysisoutparty.Size = New System.Drawing.Size(225, 24)
        Me.mnuanalysisoutparty.Text = "Party"
        '
        'mnuanalysisoutarea
        '
        Me.mnuanalysisoutarea.Name = "mnuanalysisoutarea"
        Me.mnuanalysisoutarea.Size = New System.Drawing.Size(225, 24)
        Me.mnuanalysisoutarea.Text = "Area"
        '
        'mnuanalysisoutdate
        '
        Me.mnuanalysisoutdate.Name = "mnuanalysisoutdate"
        Me.mnuanalysisoutdate.Size = New System.Drawing.Size(225, 24)
        Me.mnuanalysisoutdate.Text = "As On Date"
        '
        'mnuanalysisoutsummary
        '
        Me.mnuanalysisoutsummary.Name = "mnuanalysisoutsummary"
        Me.mnuanalysisoutsummary.Size = New System.Drawing.Size(225, 24)
        Me.mnuanalysisoutsummary.Text = "Summary"
        '
        'mnuanalysisoutallheadqtr
        '
        Me.mnuanalysisoutallheadqtr.Name = "mnuanalysisoutallheadqtr"
        Me.mnuanalysisoutallheadqtr.Size = New System.Drawing.Size(225, 24)
        Me.mnuanalysisoutallheadqtr.Text = "Series / Head Qtr wise"
        '
        'ByDueDateToolStripMenuItem
        '
        Me.ByDueDateToolStripMenuItem.Name = "ByDueDateToolStripMenuItem"
        Me.ByDueDateToolStripMenuItem.Size = New System.Drawing.Size(304, 24)
        Me.ByDueDateToolStripMenuItem.Text = "By Due Date"
        '
        'CompanyMonthWiseToolStripMenuItem
        '
        Me.CompanyMonthWiseToolStripMenuItem.Name = "CompanyMonthWiseToolStripMenuItem"
        Me.CompanyMonthWiseToolStripMenuItem.Size = New System.Drawing.Size(304, 24)
        Me.CompanyMonthWiseToolStripMenuItem.Text = "Company Month Wise"
        '
        'StateWiseOutstandingToolStripMenuItem
        '
        Me.StateWiseOutstandingToolStripMenuItem.Name = "StateWiseOutstandingToolStripMenuItem"
        Me.StateWiseOutstandingToolStripMenuItem.Size = New System.Drawing.Size(304, 24)
        Me.StateWiseOutstandingToolStripMenuItem.Text = "State Wise Outstanding"
        '
        'MonthlySaleOutstandingReportToolStripMenuItem1
        '
        Me.MonthlySaleOutstandingReportToolStripMenuItem1.Image = My.Resources.Resources.crystalreport
        Me.MonthlySaleOutstandingReportToolStripMenuItem1.Name = "MonthlySaleOutstandingReportToolStripMenuItem1"
        Me.MonthlySaleOutstandingReportToolStripMenuItem1.Size = New System.Drawing.Size(304, 24)
        Me.MonthlySaleOutstandingReportToolStripMenuItem1.Text = "Monthly Sales Outstanding Report"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(224, 6)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripMenuItem3})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(227, 24)
        Me.ToolStripMenuItem1.Text = "Quotation"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnusalebillcopypackchallanbillquotation})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(264, 24)
        Me.ToolStripMenuItem2.Text = "Party Wise (All / Pending)"
        '
        'mnusalebillcopypackchallanbillquotation
        '
        Me.mnusalebillcopypackchallanbillquotation.Name = "mnusalebillcopypackchallanbillquotation"
        Me.mnusalebillcopypackchallanbillquotation.Size = New System.Drawing.Size(135, 24)
        Me.mnusalebillcopypackchallanbillquotation.Text = "Bill Wise"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnusalebillcopypackchallanproductquotation})
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(264, 24)
        Me.ToolStripMenuItem3.Text = "Product Wise (All / Pending)"
        '
        'mnusalebillcopypackchallanproductquotation
        '
        Me.mnusalebillcopypackchallanproductquotation.Name = "mnusalebillcopypackchallanproductquotation"
        Me.mnusalebillcopypackchallanproductquotation.Size = New System.Drawing.Size(165, 24)
        Me.mnusalebillcopypackchallanproductquotation.Text = "Product Wise"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(224, 6)
        '
        'mnupurrpt
        '
        Me.mnupurrpt.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnupurrptall, Me.mnupurrptcomp, Me.mnurptpurbillcopy, Me.mnurptpurproduct, Me.PurhcaseProductDetailToolStripMenuItem, Me.RemarksReportToolStripMenuItem, Me.PurhcaseReturnProdWiseCompToolStripMenuItem, Me.RemarksVerificationToolStripMenuItem, Me.PurchaseSaleReportToolStripMenuItem})
        Me.mnupurrpt.Name = "mnupurrpt"
        Me.mnupurrpt.Size = New System.Drawing.Size(227, 24)
        Me.mnupurrpt.Text = "Purchase"
        '
        'mnupurrptall
        '
        Me.mnupurrptall.Name = "mnupurrptall"
        Me.mnupurrptall.Size = New System.Drawing.Size(279, 24)
        Me.mnupurrptall.Text = "ALL"
        Me.mnupurrptall.ToolTipText = "Bill Wise"
        '
        'mnupurrptcomp
        '
        Me.mnupurrptcomp.Name = "mnupurrptcomp"
        Me.mnupurrptcomp.Size = New System.Drawing.Size(279, 24)
        Me.mnupurrptcomp.Text = "Supplier Wise "
        Me.mnupurrptcomp.ToolTipText = "Company Wise "
        '
        'mnurptpurbillcopy
        '
        Me.mnurptpurbillcopy.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptpurbillcopybycompany, Me.mnurptpurbillcopybyproduct, Me.mnurptpurbillcopybyproductdetail, Me.mnurptpurbillcopybyproductsingle})
        Me.mnurptpurbillcopy.Name = "mnurptpurbillcopy"
        Me.mnurptpurbillcopy.Size = New System.Drawing.Size(279, 24)
        Me.mnurptpurbillcopy.Text = "Bill &Copy"
        Me.mnurptpurbillcopy.ToolTipText = "Bill &Copy"
        '
        'mnurptpurbillcopybycompany
        '
        Me.mnurptpurbillcopybycompany.Name = "mnurptpurbillcopybycompany"
        Me.mnurptpurbillcopybycompany.Size = New System.Drawing.Size(245, 24)
        Me.mnurptpurbillcopybycompany.Text = "By Supplier"
        Me.mnurptpurbillcopybycompany.ToolTipText = "Bill By Company"
        '
        'mnurptpurbillcopybyproduct
        '
        Me.mnurptpurbillcopybyproduct.Name = "mnurptpurbillcopybyproduct"
        Me.mnurptpurbillcopybyproduct.Size = New System.Drawing.Size(245, 24)
        Me.mnurptpurbillcopybyproduct.Text = "Product Detail"
        Me.mnurptpurbillcopybyproduct.ToolTipText = "Bill By Product"
        '
        'mnurptpurbillcopybyproductdetail
        '
        Me.mnurptpurbillcopybyproductdetail.Name = "mnurptpurbillcopybyproductdetail"
        Me.mnurptpurbillcopybyproductdetail.Size = New System.Drawing.Size(245, 24)
        Me.mnurptpurbillcopybyproductdetail.Text = "Date Wise Product Detail"
        '
        'mnurptpurbillcopybyproductsingle
        '
        Me.mnurptpurbillcopybyproductsingle.Name = "mnurptpurbillcopybyproductsingle"
        Me.mnurptpurbillcopybyproductsingle.Size = New System.Drawing.Size(245, 24)
        Me.mnurptpurbillcopybyproductsingle.Text = "By Product"
        Me.mnurptpurbillcopybyproductsingle.ToolTipText = "Bill By Single Product"
        '
        'mnurptpurproduct
        '
        Me.mnurptpurproduct.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptpurprodall, Me.mnurptpurprodcomp, Me.mnurptpurprodcompsuppprodpur})
        Me.mnurptpurproduct.Name = "mnurptpurproduct"
        Me.mnurptpurproduct.Size = New System.Drawing.Size(279, 24)
        Me.mnurptpurproduct.Text = "Product Wise"
        '
        'mnurptpurprodall
        '
        Me.mnurptpurprodall.Name = "mnurptpurprodall"
        Me.mnurptpurprodall.Size = New System.Drawing.Size(195, 24)
        Me.mnurptpurprodall.Text = "All"
        '
        'mnurptpurprodcomp
        '
        Me.mnurptpurprodcomp.Name = "mnurptpurprodcomp"
        Me.mnurptpurprodcomp.Size = New System.Drawing.Size(195, 24)
        Me.mnurptpurprodcomp.Text = "Supplier Wise "
        Me.mnurptpurprodcomp.ToolTipText = "Company Wise "
        '
        'mnurptpurprodcompsuppprodpur
        '
        Me.mnurptpurprodcompsuppprodpur.Name = "mnurptpurprodcompsuppprodpur"
        Me.mnurptpurprodcompsuppprodpur.Size = New System.Drawing.Size(195, 24)
        Me.mnurptpurprodcompsuppprodpur.Text = "Supplier Purchase"
        '
        'PurhcaseProductDetailToolStripMenuItem
        '
        Me.PurhcaseProductDetailToolStripMenuItem.Name = "PurhcaseProductDetailToolStripMenuItem"
        Me.PurhcaseProductDetailToolStripMenuItem.Size = New System.Drawing.Size(279, 24)
        Me.PurhcaseProductDetailToolStripMenuItem.Text = "Product Detail"
        '
        'RemarksReportToolStripMenuItem
        '
        Me.RemarksReportToolStripMenuItem.Name = "RemarksReportToolStripMenuItem"
        Me.RemarksReportToolStripMenuItem.Size = New System.Drawing.Size(279, 24)
        Me.RemarksReportToolStripMenuItem.Text = "Remarks Report"
        '
        'PurhcaseReturnProdWiseCompToolStripMenuItem
        '
        Me.PurhcaseReturnProdWiseCompToolStripMenuItem.Name = "PurhcaseReturnProdWiseCompToolStripMenuItem"
        Me.PurhcaseReturnProdWiseCompToolStripMenuItem.Size = New System.Drawing.Size(279, 24)
        Me.PurhcaseReturnProdWiseCompToolStripMenuItem.Text = "Return Product Company Wise"
        '
        'RemarksVerificationToolStripMenuItem
        '
        Me.RemarksVerificationToolStripMenuItem.Name = "RemarksVerificationToolStripMenuItem"
        Me.RemarksVerificationToolStripMenuItem.Size = New System.Drawing.Size(279, 24)
        Me.RemarksVerificationToolStripMenuItem.Text = "Remarks Verification"
        '
        'PurchaseSaleReportToolStripMenuItem
        '
        Me.PurchaseSaleReportToolStripMenuItem.Name = "PurchaseSaleReportToolStripMenuItem"
        Me.PurchaseSaleReportToolStripMenuItem.Size = New System.Drawing.Size(279, 24)
        Me.PurchaseSaleReportToolStripMenuItem.Text = "Purchase && Sale Report"
        '
        'mnupurchaseorder
        '
        Me.mnupurchaseorder.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuorderandchalan, Me.mnuanalysisprofitorderinrptpartysummarygenorder, Me.PartyOrderHQtrSalesPersonToolStripMenuItem, Me.CopyCompanyGroupWiseToolStripMenuItem, Me.OrderReportToolStripMenuItem, Me.PendingOrderToolStripMenuItem, Me.ProductWiseToolStripMenuItem1, Me.OrderVsDifferenceToolStripMenuItem})
        Me.mnupurchaseorder.Name = "mnupurchaseorder"
        Me.mnupurchaseorder.Size = New System.Drawing.Size(227, 24)
        Me.mnupurchaseorder.Text = "Purchase Order"
        '
        'mnuorderandchalan
        '
        Me.mnuorderandchalan.Name = "mnuorderandchalan"
        Me.mnuorderandchalan.Size = New System.Drawing.Size(275, 24)
        Me.mnuorderandchalan.Text = "Order Vs Challan"
        '
        'mnuanalysisprofitorderinrptpartysummarygenorder
        '
        Me.mnuanalysisprofitorderinrptpartysummarygenorder.Name = "mnuanalysisprofitorderinrptpartysummarygenorder"
        Me.mnuanalysisprofitorderinrptpartysummarygenorder.Size = New System.Drawing.Size(275, 24)
        Me.mnuanalysisprofitorderinrptpartysummarygenorder.Text = "Generate No of Copy"
        '
        'PartyOrderHQtrSalesPersonToolStripMenuItem
        '
        Me.PartyOrderHQtrSalesPersonToolStripMenuItem.Name = "PartyOrderHQtrSalesPersonToolStripMenuItem"
        Me.PartyOrderHQtrSalesPersonToolStripMenuItem.Size = New System.Drawing.Size(275, 24)
        Me.PartyOrderHQtrSalesPersonToolStripMenuItem.Text = "Party Order HQtr/Sales Person"
        '
        'CopyCompanyGroupWiseToolStripMenuItem
        '
        Me.CopyCompanyGroupWiseToolStripMenuItem.Name = "CopyCompanyGroupWiseToolStripMenuItem"
        Me.CopyCompanyGroupWiseToolStripMenuItem.Size = New System.Drawing.Size(275, 24)
        Me.CopyCompanyGroupWiseToolStripMenuItem.Text = "Company/Group Wise"
        '
        'OrderReportToolStripMenuItem
        '
        Me.OrderReportToolStripMenuItem.Name = "OrderReportToolStripMenuItem"
        Me.OrderReportToolStripMenuItem.Size = New System.Drawing.Size(275, 24)
        Me.OrderReportToolStripMenuItem.Text = "Order Report"
        '
        'PendingOrderToolStripMenuItem
        '
        Me.PendingOrderToolStripMenuItem.Name = "PendingOrderToolStripMenuItem"
        Me.PendingOrderToolStripMenuItem.Size = New System.Drawing.Size(275, 24)
        Me.PendingOrderToolStripMenuItem.Text = "Pending Order"
        '
        'ProductWiseToolStripMenuItem1
        '
        Me.ProductWiseToolStripMenuItem1.Name = "ProductWiseToolStripMenuItem1"
        Me.ProductWiseToolStripMenuItem1.Size = New System.Drawing.Size(275, 24)
        Me.ProductWiseToolStripMenuItem1.Text = "Product Wise"
        '
        'OrderVsDifferenceToolStripMenuItem
        '
        Me.OrderVsDifferenceToolStripMenuItem.Name = "OrderVsDifferenceToolStripMenuItem"
        Me.OrderVsDifferenceToolStripMenuItem.Size = New System.Drawing.Size(275, 24)
        Me.OrderVsDifferenceToolStripMenuItem.Text = "Pur Order Vs Pur Difference"
        '
        'mnurptpurchallan
        '
        Me.mnurptpurchallan.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptpurchallanbillwise, Me.mnurptpurchallanproductwise})
        Me.mnurptpurchallan.Name = "mnurptpurchallan"
        Me.mnurptpurchallan.Size = New System.Drawing.Size(227, 24)
        Me.mnurptpurchallan.Text = "Purchase Challan"
        '
        'mnurptpurchallanbillwise
        '
        Me.mnurptpurchallanbillwise.Name = "mnurptpurchallanbillwise"
        Me.mnurptpurchallanbillwise.Size = New System.Drawing.Size(256, 24)
        Me.mnurptpurchallanbillwise.Text = "All/Pending"
        '
        'mnurptpurchallanproductwise
        '
        Me.mnurptpurchallanproductwise.Name = "mnurptpurchallanproductwise"
        Me.mnurptpurchallanproductwise.Size = New System.Drawing.Size(256, 24)
        Me.mnurptpurchallanproductwise.Text = "Supplier Wise[All/Pending]"
        '
        'mnurptpur
        '
        Me.mnurptpur.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SupplierWiseToolStripMenuItem, Me.InDatePeriodToolStripMenuItem, Me.HeadQtrAreaWiseToolStripMenuItem, Me.AgeWiseToolStripMenuItem, Me.DueDateWiseToolStripMenuItem})
        Me.mnurptpur.Name = "mnurptpur"
        Me.mnurptpur.Size = New System.Drawing.Size(227, 24)
        Me.mnurptpur.Text = "Purchase Outstanding"
        '
        'SupplierWiseToolStripMenuItem
        '
        Me.SupplierWiseToolStripMenuItem.Name = "SupplierWiseToolStripMenuItem"
        Me.SupplierWiseToolStripMenuItem.Size = New System.Drawing.Size(220, 24)
        Me.SupplierWiseToolStripMenuItem.Text = "Supplier Wise"
        '
        'InDatePeriodToolStripMenuItem
        '
        Me.InDatePeriodToolStripMenuItem.Name = "InDatePeriodToolStripMenuItem"
        Me.InDatePeriodToolStripMenuItem.Size = New System.Drawing.Size(220, 24)
        Me.InDatePeriodToolStripMenuItem.Text = "In Date Period"
        '
        'HeadQtrAreaWiseToolStripMenuItem
        '
        Me.HeadQtrAreaWiseToolStripMenuItem.Name = "HeadQtrAreaWiseToolStripMenuItem"
        Me.HeadQtrAreaWiseToolStripMenuItem.Size = New System.Drawing.Size(220, 24)
        Me.HeadQtrAreaWiseToolStripMenuItem.Text = "Head Qtr / Area Wise"
        '
        'AgeWiseToolStripMenuItem
        '
        Me.AgeWiseToolStripMenuItem.Name = "AgeWiseToolStripMenuItem"
        Me.AgeWiseToolStripMenuItem.Size = New System.Drawing.Size(220, 24)
        Me.AgeWiseToolStripMenuItem.Text = "Age Wise"
        '
        'DueDateWiseToolStripMenuItem
        '
        Me.DueDateWiseToolStripMenuItem.Name = "DueDateWiseToolStripMenuItem"
        Me.DueDateWiseToolStripMenuItem.Size = New System.Drawing.Size(220, 24)
        Me.DueDateWiseToolStripMenuItem.Text = "Due Date Wise"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(224, 6)
        '
        'CreditNoteToolStripMenuItem
        '
        Me.CreditNoteToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptcreditrptall, Me.mnurptcreditrptbreakexp})
        Me.CreditNoteToolStripMenuItem.Name = "CreditNoteToolStripMenuItem"
        Me.CreditNoteToolStripMenuItem.Size = New System.Drawing.Size(227, 24)
        Me.CreditNoteToolStripMenuItem.Text = "Credit Note"
        '
        'mnurptcreditrptall
        '
        Me.mnurptcreditrptall.Name = "mnurptcreditrptall"
        Me.mnurptcreditrptall.Size = New System.Drawing.Size(259, 24)
        Me.mnurptcreditrptall.Text = "Credit Report All"
        '
        'mnurptcreditrptbreakexp
        '
        Me.mnurptcreditrptbreakexp.Name = "mnurptcreditrptbreakexp"
        Me.mnurptcreditrptbreakexp.Size = New System.Drawing.Size(259, 24)
        Me.mnurptcreditrptbreakexp.Text = "Credit Report (Break / Exp.)"
        '
        'DebitNoteToolStripMenuItem
        '
        Me.DebitNoteToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptpurbillcopydebit, Me.CompanyProductWiseDebitRegisterToolStripMenuItem})
        Me.DebitNoteToolStripMenuItem.Name = "DebitNoteToolStripMenuItem"
        Me.DebitNoteToolStripMenuItem.Size = New System.Drawing.Size(227, 24)
        Me.DebitNoteToolStripMenuItem.Text = "Debit Note"
        '
        'mnurptpurbillcopydebit
        '
        Me.mnurptpurbillcopydebit.Name = "mnurptpurbillcopydebit"
        Me.mnurptpurbillcopydebit.Size = New System.Drawing.Size(331, 24)
        Me.mnurptpurbillcopydebit.Text = "Bill Copy Supplier / Date Wise"
        Me.mnurptpurbillcopydebit.ToolTipText = "Debit Report Bill Copy Party / Date wise"
        '
        'CompanyProductWiseDebitRegisterToolStripMenuItem
        '
        Me.CompanyProductWiseDebitRegisterToolStripMenuItem.Name = "CompanyProductWiseDebitRegisterToolStripMenuItem"
        Me.CompanyProductWiseDebitRegisterToolStripMenuItem.Size = New System.Drawing.Size(331, 24)
        Me.CompanyProductWiseDebitRegisterToolStripMenuItem.Text = "Company Product Wise Debit Register"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(224, 6)
        '
        'ReplacementReportToolStripMenuItem
        '
        Me.ReplacementReportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReplacementInRegisterToolStripMenuItem, Me.ReplacementInProdWiseToolStripMenuItem, Me.ReplacementOutRegisterToolStripMenuItem, Me.ReplacementOutProdWiseToolStripMenuItem, Me.RplInRplOutRegisterToolStripMenuItem, Me.RplInRplOutRegisterProdWiseToolStripMenuItem, Me.RplInRplOutRegisterPackingToolStripMenuItem, Me.RplInOutPartyProductWiseToolStripMenuItem, Me.DebitPurRplReconToolStripMenuItem, Me.BillCopyToolStripMenuItem, Me.BillCopyStatusWiseToolStripMenuItem, Me.SummaryToolStripMenuItem1, Me.DetailToolStripMenuItem, Me.RplInOutRegisterToolStripMenuItem})
        Me.ReplacementReportToolStripMenuItem.Name = "ReplacementReportToolStripMenuItem"
    End Sub
#End Region
End Class
