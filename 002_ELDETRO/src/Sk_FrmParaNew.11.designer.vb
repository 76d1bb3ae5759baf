Partial Class Sk_FrmParaNew
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart5()
        Me.txtMarginMsg.Location = New System.Drawing.Point(796, 117)
        Me.txtMarginMsg.MaxLength = 20
        Me.txtMarginMsg.Name = "txtMarginMsg"
        Me.txtMarginMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMarginMsg.Size = New System.Drawing.Size(107, 20)
        Me.txtMarginMsg.TabIndex = 24
        Me.ToolTip1.SetToolTip(Me.txtMarginMsg, "Enter Text.")
        Me.cmbRndVal.BackColor = System.Drawing.SystemColors.Window
        Me.cmbRndVal.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbRndVal.DropDownWidth = 150
        Me.cmbRndVal.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRndVal.Items.AddRange(New Object() {"No Rounded", "Standard Rounded", "Upper Value Rounded"})
        Me.cmbRndVal.Location = New System.Drawing.Point(797, 291)
        Me.cmbRndVal.Name = "cmbRndVal"
        Me.cmbRndVal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbRndVal.Size = New System.Drawing.Size(138, 22)
        Me.cmbRndVal.TabIndex = 29
        Me.cmbRndVal.Text = " "
        Me.ToolTip1.SetToolTip(Me.cmbRndVal, "Select a Value.")
        Me.cmbSshPurRate.BackColor = System.Drawing.SystemColors.Window
        Me.cmbSshPurRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbSshPurRate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSshPurRate.Location = New System.Drawing.Point(1003, 280)
        Me.cmbSshPurRate.Name = "cmbSshPurRate"
        Me.cmbSshPurRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbSshPurRate.Size = New System.Drawing.Size(108, 22)
        Me.cmbSshPurRate.TabIndex = 302
        Me.cmbSshPurRate.Text = " "
        Me.ToolTip1.SetToolTip(Me.cmbSshPurRate, "Select a Value.")
        Me.cmbSshPurRate.Visible = False
        Me.cmbSshNetRate.BackColor = System.Drawing.SystemColors.Window
        Me.cmbSshNetRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbSshNetRate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSshNetRate.Location = New System.Drawing.Point(1020, 305)
        Me.cmbSshNetRate.Name = "cmbSshNetRate"
        Me.cmbSshNetRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbSshNetRate.Size = New System.Drawing.Size(107, 22)
        Me.cmbSshNetRate.TabIndex = 303
        Me.cmbSshNetRate.Text = " "
        Me.ToolTip1.SetToolTip(Me.cmbSshNetRate, "Select a Value.")
        Me.cmbSshNetRate.Visible = False
        Me.cmbSpftCtrl.BackColor = System.Drawing.SystemColors.Window
        Me.cmbSpftCtrl.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbSpftCtrl.DropDownWidth = 150
        Me.cmbSpftCtrl.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSpftCtrl.Items.AddRange(New Object() {"Not Show Profit Margin", "Show Profit Margin", "Show Profit Margin For Admin", "Alert Message Show"})
        Me.cmbSpftCtrl.Location = New System.Drawing.Point(633, 167)
        Me.cmbSpftCtrl.Name = "cmbSpftCtrl"
        Me.cmbSpftCtrl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbSpftCtrl.Size = New System.Drawing.Size(269, 22)
        Me.cmbSpftCtrl.TabIndex = 25
        Me.cmbSpftCtrl.Text = " "
        Me.ToolTip1.SetToolTip(Me.cmbSpftCtrl, "Select a Value.")
        Me.Txtshowsaleperson.AcceptsReturn = True
        Me.Txtshowsaleperson.BackColor = System.Drawing.SystemColors.Window
        Me.Txtshowsaleperson.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Txtshowsaleperson.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txtshowsaleperson.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txtshowsaleperson.Location = New System.Drawing.Point(994, 405)
        Me.Txtshowsaleperson.MaxLength = 2
        Me.Txtshowsaleperson.Name = "Txtshowsaleperson"
        Me.Txtshowsaleperson.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txtshowsaleperson.Size = New System.Drawing.Size(107, 20)
        Me.Txtshowsaleperson.TabIndex = 27
        Me.Txtshowsaleperson.Text = " "
        Me.Txtshowsaleperson.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Txtshowsaleperson, "Enter Value.")
        Me.Txtshowsaleperson.Visible = False
        Me.TxtSaleDefPcode.AcceptsReturn = True
        Me.TxtSaleDefPcode.BackColor = System.Drawing.SystemColors.Window
        Me.TxtSaleDefPcode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSaleDefPcode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtSaleDefPcode.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSaleDefPcode.Location = New System.Drawing.Point(797, 196)
        Me.TxtSaleDefPcode.MaxLength = 10
        Me.TxtSaleDefPcode.Name = "TxtSaleDefPcode"
        Me.TxtSaleDefPcode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtSaleDefPcode.Size = New System.Drawing.Size(107, 20)
        Me.TxtSaleDefPcode.TabIndex = 26
        Me.TxtSaleDefPcode.Text = " "
        Me.TxtSaleDefPcode.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtSaleDefPcode, "Enter Value.")
        Me.chkDefCcredit.AutoSize = True
        Me.chkDefCcredit.BackColor = System.Drawing.Color.Transparent
        Me.chkDefCcredit.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDefCcredit.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDefCcredit.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDefCcredit.Location = New System.Drawing.Point(-184, 418)
        Me.chkDefCcredit.Name = "chkDefCcredit"
        Me.chkDefCcredit.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkDefCcredit.Size = New System.Drawing.Size(185, 20)
        Me.chkDefCcredit.TabIndex = 279
        Me.chkDefCcredit.Text = "Default InvType Cash Credit"
        Me.ToolTip1.SetToolTip(Me.chkDefCcredit, "Check or UnCheck.")
        Me.chkDefCcredit.UseVisualStyleBackColor = False
        Me.chkDefCcredit.Visible = False
        Me.chkShSMargin.AutoSize = True
        Me.chkShSMargin.BackColor = System.Drawing.Color.LawnGreen
        Me.chkShSMargin.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkShSMargin.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkShSMargin.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShSMargin.Location = New System.Drawing.Point(633, 272)
        Me.chkShSMargin.Name = "chkShSMargin"
        Me.chkShSMargin.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkShSMargin.Size = New System.Drawing.Size(132, 20)
        Me.chkShSMargin.TabIndex = 28
        Me.chkShSMargin.Text = "Show Sale Margin"
        Me.ToolTip1.SetToolTip(Me.chkShSMargin, "Check or UnCheck.")
        Me.chkShSMargin.UseVisualStyleBackColor = False
        Me._cmbProdOrder_6.BackColor = System.Drawing.Color.White
        Me._cmbProdOrder_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbProdOrder_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmbProdOrder_6.Location = New System.Drawing.Point(-124, 306)
        Me._cmbProdOrder_6.Name = "_cmbProdOrder_6"
        Me._cmbProdOrder_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbProdOrder_6.Size = New System.Drawing.Size(128, 22)
        Me._cmbProdOrder_6.TabIndex = 312
        Me._cmbProdOrder_6.Text = " "
        Me.ToolTip1.SetToolTip(Me._cmbProdOrder_6, "Select a Value.")
        Me._cmbProdOrder_6.Visible = False
        Me.cmbAutoSchemeSale.BackColor = System.Drawing.SystemColors.Window
        Me.cmbAutoSchemeSale.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbAutoSchemeSale.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAutoSchemeSale.Items.AddRange(New Object() {"Scheme From Stock", "Scheme From Product"})
        Me.cmbAutoSchemeSale.Location = New System.Drawing.Point(319, 148)
        Me.cmbAutoSchemeSale.Name = "cmbAutoSchemeSale"
        Me.cmbAutoSchemeSale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbAutoSchemeSale.Size = New System.Drawing.Size(291, 22)
        Me.cmbAutoSchemeSale.TabIndex = 18
        Me.cmbAutoSchemeSale.Text = " "
        Me.ToolTip1.SetToolTip(Me.cmbAutoSchemeSale, "Select a Value.")
        Me.ChkAllowSplCharInSeries.AutoSize = True
        Me.ChkAllowSplCharInSeries.BackColor = System.Drawing.Color.Transparent
        Me.ChkAllowSplCharInSeries.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkAllowSplCharInSeries.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkAllowSplCharInSeries.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkAllowSplCharInSeries.Location = New System.Drawing.Point(994, 167)
        Me.ChkAllowSplCharInSeries.Name = "ChkAllowSplCharInSeries"
        Me.ChkAllowSplCharInSeries.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkAllowSplCharInSeries.Size = New System.Drawing.Size(269, 20)
        Me.ChkAllowSplCharInSeries.TabIndex = 18
        Me.ChkAllowSplCharInSeries.Text = "Allow Use Special Character In Bill Series"
        Me.ToolTip1.SetToolTip(Me.ChkAllowSplCharInSeries, "Check or UnCheck.")
        Me.ChkAllowSplCharInSeries.UseVisualStyleBackColor = False
        Me.ChkAllowSplCharInSeries.Visible = False
        Me.CmbDefaultCashcredit.BackColor = System.Drawing.SystemColors.Window
        Me.CmbDefaultCashcredit.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbDefaultCashcredit.DropDownWidth = 150
        Me.CmbDefaultCashcredit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbDefaultCashcredit.Items.AddRange(New Object() {"Activate Credit", "Activate Cash"})
        Me.CmbDefaultCashcredit.Location = New System.Drawing.Point(176, 41)
        Me.CmbDefaultCashcredit.Name = "CmbDefaultCashcredit"
        Me.CmbDefaultCashcredit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbDefaultCashcredit.Size = New System.Drawing.Size(103, 22)
        Me.CmbDefaultCashcredit.TabIndex = 1
        Me.CmbDefaultCashcredit.Text = " "
        Me.ToolTip1.SetToolTip(Me.CmbDefaultCashcredit, "Select a Value.")
        Me.ChkHideInvTime.AutoSize = True
        Me.ChkHideInvTime.BackColor = System.Drawing.Color.Transparent
        Me.ChkHideInvTime.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkHideInvTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkHideInvTime.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkHideInvTime.Location = New System.Drawing.Point(11, 23)
        Me.ChkHideInvTime.Name = "ChkHideInvTime"
        Me.ChkHideInvTime.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkHideInvTime.Size = New System.Drawing.Size(128, 20)
        Me.ChkHideInvTime.TabIndex = 0
        Me.ChkHideInvTime.Text = "Hide Invoice Time"
        Me.ToolTip1.SetToolTip(Me.ChkHideInvTime, "Check or UnCheck.")
        Me.ChkHideInvTime.UseVisualStyleBackColor = False
        Me.ChkOpenOrderIfStockNill.AutoSize = True
        Me.ChkOpenOrderIfStockNill.BackColor = System.Drawing.Color.Transparent
        Me.ChkOpenOrderIfStockNill.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkOpenOrderIfStockNill.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkOpenOrderIfStockNill.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkOpenOrderIfStockNill.Location = New System.Drawing.Point(11, 67)
        Me.ChkOpenOrderIfStockNill.Name = "ChkOpenOrderIfStockNill"
        Me.ChkOpenOrderIfStockNill.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkOpenOrderIfStockNill.Size = New System.Drawing.Size(194, 20)
        Me.ChkOpenOrderIfStockNill.TabIndex = 2
        Me.ChkOpenOrderIfStockNill.Text = "Open Sale Order If Stock Nill"
        Me.ToolTip1.SetToolTip(Me.ChkOpenOrderIfStockNill, "Check or UnCheck.")
        Me.ChkOpenOrderIfStockNill.UseVisualStyleBackColor = False
        Me.ChkUseSimpleDiscount.AutoSize = True
        Me.ChkUseSimpleDiscount.BackColor = System.Drawing.Color.Transparent
        Me.ChkUseSimpleDiscount.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkUseSimpleDiscount.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkUseSimpleDiscount.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkUseSimpleDiscount.Location = New System.Drawing.Point(-145, 85)
        Me.ChkUseSimpleDiscount.Name = "ChkUseSimpleDiscount"
        Me.ChkUseSimpleDiscount.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkUseSimpleDiscount.Size = New System.Drawing.Size(149, 20)
        Me.ChkUseSimpleDiscount.TabIndex = 10
        Me.ChkUseSimpleDiscount.Text = "Use Simple Discount"
        Me.ToolTip1.SetToolTip(Me.ChkUseSimpleDiscount, "Check or UnCheck.")
        Me.ChkUseSimpleDiscount.UseVisualStyleBackColor = False
        Me.ChkUseSimpleDiscount.Visible = False
        Me.ChkLockInvNo.AutoSize = True
        Me.ChkLockInvNo.BackColor = System.Drawing.Color.LawnGreen
        Me.ChkLockInvNo.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkLockInvNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkLockInvNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkLockInvNo.Location = New System.Drawing.Point(321, 23)
        Me.ChkLockInvNo.Name = "ChkLockInvNo"
        Me.ChkLockInvNo.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkLockInvNo.Size = New System.Drawing.Size(222, 20)
        Me.ChkLockInvNo.TabIndex = 13
        Me.ChkLockInvNo.Text = "Allow Change Invoice No Manualy"
        Me.ToolTip1.SetToolTip(Me.ChkLockInvNo, "Check or UnCheck.")
        Me.ChkLockInvNo.UseVisualStyleBackColor = False
        Me.ChkLockSaleDiscount.AutoSize = True
        Me.ChkLockSaleDiscount.BackColor = System.Drawing.Color.Transparent
        Me.ChkLockSaleDiscount.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkLockSaleDiscount.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkLockSaleDiscount.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkLockSaleDiscount.Location = New System.Drawing.Point(321, 86)
        Me.ChkLockSaleDiscount.Name = "ChkLockSaleDiscount"
        Me.ChkLockSaleDiscount.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkLockSaleDiscount.Size = New System.Drawing.Size(140, 20)
        Me.ChkLockSaleDiscount.TabIndex = 16
        Me.ChkLockSaleDiscount.Text = "Lock Sale Discount"
        Me.ToolTip1.SetToolTip(Me.ChkLockSaleDiscount, "Check or UnCheck.")
        Me.ChkLockSaleDiscount.UseVisualStyleBackColor = False
        Me.CmbCompareMrpNetRate.BackColor = System.Drawing.SystemColors.Window
        Me.CmbCompareMrpNetRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbCompareMrpNetRate.DropDownWidth = 150
        Me.CmbCompareMrpNetRate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCompareMrpNetRate.Items.AddRange(New Object() {"No Restriction", "Alert Message And Allow", "Alert Message But Not Allow"})
        Me.CmbCompareMrpNetRate.Location = New System.Drawing.Point(321, 194)
        Me.CmbCompareMrpNetRate.Name = "CmbCompareMrpNetRate"
        Me.CmbCompareMrpNetRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbCompareMrpNetRate.Size = New System.Drawing.Size(287, 22)
        Me.CmbCompareMrpNetRate.TabIndex = 19
        Me.CmbCompareMrpNetRate.Text = " "
        Me.ToolTip1.SetToolTip(Me.CmbCompareMrpNetRate, "Select a Value.")
        Me.ChkCreateProdIfNotExist.AutoSize = True
        Me.ChkCreateProdIfNotExist.BackColor = System.Drawing.Color.Transparent
        Me.ChkCreateProdIfNotExist.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCreateProdIfNotExist.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkCreateProdIfNotExist.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCreateProdIfNotExist.Location = New System.Drawing.Point(322, 220)
        Me.ChkCreateProdIfNotExist.Name = "ChkCreateProdIfNotExist"
        Me.ChkCreateProdIfNotExist.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkCreateProdIfNotExist.Size = New System.Drawing.Size(277, 36)
        Me.ChkCreateProdIfNotExist.TabIndex = 20
        Me.ChkCreateProdIfNotExist.Text = "Create New Product If Not Exist In Barcode" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                            Scaning With Sale" &
    "/Tout"
        Me.ToolTip1.SetToolTip(Me.ChkCreateProdIfNotExist, "Check or UnCheck.")
        Me.ChkCreateProdIfNotExist.UseVisualStyleBackColor = False
        Me.ChkSaleShowPurchaseRate.AutoSize = True
        Me.ChkSaleShowPurchaseRate.BackColor = System.Drawing.Color.Transparent
        Me.ChkSaleShowPurchaseRate.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkSaleShowPurchaseRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkSaleShowPurchaseRate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSaleShowPurchaseRate.Location = New System.Drawing.Point(993, 192)
        Me.ChkSaleShowPurchaseRate.Name = "ChkSaleShowPurchaseRate"
        Me.ChkSaleShowPurchaseRate.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkSaleShowPurchaseRate.Size = New System.Drawing.Size(287, 20)
        Me.ChkSaleShowPurchaseRate.TabIndex = 31
        Me.ChkSaleShowPurchaseRate.Text = "Show Purchase Rate In Batch Selection Grid"
        Me.ToolTip1.SetToolTip(Me.ChkSaleShowPurchaseRate, "Check or UnCheck.")
        Me.ChkSaleShowPurchaseRate.UseVisualStyleBackColor = False
        Me.ChkSaleShowPurchaseRate.Visible = False
        Me.ChkSaleShowNetRate.AutoSize = True
        Me.ChkSaleShowNetRate.BackColor = System.Drawing.Color.Transparent
        Me.ChkSaleShowNetRate.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkSaleShowNetRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkSaleShowNetRate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSaleShowNetRate.Location = New System.Drawing.Point(994, 212)
        Me.ChkSaleShowNetRate.Name = "ChkSaleShowNetRate"
        Me.ChkSaleShowNetRate.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkSaleShowNetRate.Size = New System.Drawing.Size(252, 20)
        Me.ChkSaleShowNetRate.TabIndex = 32
        Me.ChkSaleShowNetRate.Text = "Show Net Rate In Batch Selection Grid"
        Me.ToolTip1.SetToolTip(Me.ChkSaleShowNetRate, "Check or UnCheck.")
        Me.ChkSaleShowNetRate.UseVisualStyleBackColor = False
        Me.ChkSaleShowNetRate.Visible = False
        Me.ChkBatchWiseTaxplan.AutoSize = True
        Me.ChkBatchWiseTaxplan.BackColor = System.Drawing.Color.Transparent
        Me.ChkBatchWiseTaxplan.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkBatchWiseTaxplan.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkBatchWiseTaxplan.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkBatchWiseTaxplan.Location = New System.Drawing.Point(636, 317)
        Me.ChkBatchWiseTaxplan.Name = "ChkBatchWiseTaxplan"
        Me.ChkBatchWiseTaxplan.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkBatchWiseTaxplan.Size = New System.Drawing.Size(270, 20)
        Me.ChkBatchWiseTaxplan.TabIndex = 30
        Me.ChkBatchWiseTaxplan.Text = "Batch Wise Taxplan From Product Master"
        Me.ToolTip1.SetToolTip(Me.ChkBatchWiseTaxplan, "Check or UnCheck.")
        Me.ChkBatchWiseTaxplan.UseVisualStyleBackColor = False
        Me.ChkGroupWiseGross.AutoSize = True
        Me.ChkGroupWiseGross.BackColor = System.Drawing.Color.Transparent
        Me.ChkGroupWiseGross.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkGroupWiseGross.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkGroupWiseGross.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkGroupWiseGross.Location = New System.Drawing.Point(636, 339)
        Me.ChkGroupWiseGross.Name = "ChkGroupWiseGross"
        Me.ChkGroupWiseGross.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkGroupWiseGross.Size = New System.Drawing.Size(304, 20)
        Me.ChkGroupWiseGross.TabIndex = 31
        Me.ChkGroupWiseGross.Text = "Group Wise Gross Limit Set For Selected Party"
        Me.ToolTip1.SetToolTip(Me.ChkGroupWiseGross, "Check or UnCheck.")
        Me.ChkGroupWiseGross.UseVisualStyleBackColor = False
        Me.ChkMonthWiseQty.AutoSize = True
        Me.ChkMonthWiseQty.BackColor = System.Drawing.Color.Transparent
        Me.ChkMonthWiseQty.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkMonthWiseQty.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkMonthWiseQty.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkMonthWiseQty.Location = New System.Drawing.Point(636, 361)
        Me.ChkMonthWiseQty.Name = "ChkMonthWiseQty"
        Me.ChkMonthWiseQty.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkMonthWiseQty.Size = New System.Drawing.Size(263, 20)
        Me.ChkMonthWiseQty.TabIndex = 32
        Me.ChkMonthWiseQty.Text = "Month Wise Quantity For Selected Party"
        Me.ToolTip1.SetToolTip(Me.ChkMonthWiseQty, "Check or UnCheck.")
        Me.ChkMonthWiseQty.UseVisualStyleBackColor = False
        Me.ChkNotStopOnInvDate.AutoSize = True
        Me.ChkNotStopOnInvDate.BackColor = System.Drawing.Color.Transparent
        Me.ChkNotStopOnInvDate.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkNotStopOnInvDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNotStopOnInvDate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkNotStopOnInvDate.Location = New System.Drawing.Point(11, 109)
        Me.ChkNotStopOnInvDate.Name = "ChkNotStopOnInvDate"
        Me.ChkNotStopOnInvDate.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkNotStopOnInvDate.Size = New System.Drawing.Size(149, 20)
        Me.ChkNotStopOnInvDate.TabIndex = 3
        Me.ChkNotStopOnInvDate.Text = "Stop On Invoice Date"
        Me.ToolTip1.SetToolTip(Me.ChkNotStopOnInvDate, "Check or UnCheck.")
        Me.ChkNotStopOnInvDate.UseVisualStyleBackColor = False
        Me.txtbarcodeactive.AcceptsReturn = True
        Me.txtbarcodeactive.BackColor = System.Drawing.SystemColors.Window
        Me.txtbarcodeactive.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtbarcodeactive.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtbarcodeactive.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtbarcodeactive.Location = New System.Drawing.Point(794, 26)
        Me.txtbarcodeactive.MaxLength = 20
        Me.txtbarcodeactive.Name = "txtbarcodeactive"
        Me.txtbarcodeactive.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtbarcodeactive.Size = New System.Drawing.Size(107, 20)
        Me.txtbarcodeactive.TabIndex = 21
        Me.txtbarcodeactive.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtbarcodeactive, "Enter Text or Value.")
        Me.txtbillseriessize.AcceptsReturn = True
        Me.txtbillseriessize.BackColor = System.Drawing.SystemColors.Window
        Me.txtbillseriessize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtbillseriessize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtbillseriessize.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtbillseriessize.Location = New System.Drawing.Point(795, 48)
        Me.txtbillseriessize.MaxLength = 4
        Me.txtbillseriessize.Name = "txtbillseriessize"
        Me.txtbillseriessize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtbillseriessize.Size = New System.Drawing.Size(107, 20)
        Me.txtbillseriessize.TabIndex = 22
        Me.txtbillseriessize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtbillseriessize, "Enter Value.")
        Me.TxSaleReportWord.AcceptsReturn = True
        Me.TxSaleReportWord.BackColor = System.Drawing.SystemColors.Window
        Me.TxSaleReportWord.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxSaleReportWord.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxSaleReportWord.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxSaleReportWord.Location = New System.Drawing.Point(176, 107)
        Me.TxSaleReportWord.MaxLength = 10
        Me.TxSaleReportWord.Name = "TxSaleReportWord"
        Me.TxSaleReportWord.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxSaleReportWord.Size = New System.Drawing.Size(117, 20)
        Me.TxSaleReportWord.TabIndex = 3
        Me.TxSaleReportWord.Text = " "
        Me.ToolTip1.SetToolTip(Me.TxSaleReportWord, "Enter Text or Value.")
        Me.chkstoponsaleaddress.AutoSize = True
        Me.chkstoponsaleaddress.BackColor = System.Drawing.Color.Transparent
        Me.chkstoponsaleaddress.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkstoponsaleaddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkstoponsaleaddress.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkstoponsaleaddress.Location = New System.Drawing.Point(5, 161)
        Me.chkstoponsaleaddress.Name = "chkstoponsaleaddress"
        Me.chkstoponsaleaddress.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkstoponsaleaddress.Size = New System.Drawing.Size(156, 20)
        Me.chkstoponsaleaddress.TabIndex = 4
        Me.chkstoponsaleaddress.Text = "Stop On Sale Address"
        Me.ToolTip1.SetToolTip(Me.chkstoponsaleaddress, "Check or UnCheck.")
        Me.chkstoponsaleaddress.UseVisualStyleBackColor = False
        Me._cmbDistLock_0.BackColor = System.Drawing.SystemColors.Window
        Me._cmbDistLock_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbDistLock_0.DropDownWidth = 250
        Me._cmbDistLock_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._cmbDistLock_0.Items.AddRange(New Object() {"No Restriction", "Alert Message To Credit Limit Of Party", "After Message To Locked Credit Limit Of Party", "Credit Limit Checking With Sale"})
        Me._cmbDistLock_0.Location = New System.Drawing.Point(3, 243)
        Me._cmbDistLock_0.Name = "_cmbDistLock_0"
        Me._cmbDistLock_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbDistLock_0.Size = New System.Drawing.Size(238, 22)
        Me._cmbDistLock_0.TabIndex = 6
        Me._cmbDistLock_0.Text = " "
        Me.ToolTip1.SetToolTip(Me._cmbDistLock_0, "Select a Value.")
        Me.TxtBookNo.AcceptsReturn = True
        Me.TxtBookNo.BackColor = System.Drawing.SystemColors.Window
        Me.TxtBookNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtBookNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtBookNo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBookNo.Location = New System.Drawing.Point(155, 313)
        Me.TxtBookNo.MaxLength = 2
        Me.TxtBookNo.Name = "TxtBookNo"
        Me.TxtBookNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtBookNo.Size = New System.Drawing.Size(85, 20)
        Me.TxtBookNo.TabIndex = 8
        Me.TxtBookNo.Text = " "
        Me.TxtBookNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtBookNo, "Enter Value.")
        Me.ChkBlockInvoiceIfNoVatFound.AutoSize = True
        Me.ChkBlockInvoiceIfNoVatFound.BackColor = System.Drawing.Color.Transparent
        Me.ChkBlockInvoiceIfNoVatFound.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkBlockInvoiceIfNoVatFound.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkBlockInvoiceIfNoVatFound.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkBlockInvoiceIfNoVatFound.Location = New System.Drawing.Point(3, 334)
        Me.ChkBlockInvoiceIfNoVatFound.Name = "ChkBlockInvoiceIfNoVatFound"
        Me.ChkBlockInvoiceIfNoVatFound.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkBlockInvoiceIfNoVatFound.Size = New System.Drawing.Size(242, 20)
        Me.ChkBlockInvoiceIfNoVatFound.TabIndex = 9
        Me.ChkBlockInvoiceIfNoVatFound.Text = "Block Tax Invoice If GstNo Not Found"
        Me.ToolTip1.SetToolTip(Me.ChkBlockInvoiceIfNoVatFound, "Check or UnCheck.")
        Me.ChkBlockInvoiceIfNoVatFound.UseVisualStyleBackColor = False
        Me.ChkShowAllOrderInSale.AutoSize = True
        Me.ChkShowAllOrderInSale.BackColor = System.Drawing.Color.Transparent
        Me.ChkShowAllOrderInSale.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkShowAllOrderInSale.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkShowAllOrderInSale.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkShowAllOrderInSale.Location = New System.Drawing.Point(3, 354)
        Me.ChkShowAllOrderInSale.Name = "ChkShowAllOrderInSale"
        Me.ChkShowAllOrderInSale.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkShowAllOrderInSale.Size = New System.Drawing.Size(157, 20)
        Me.ChkShowAllOrderInSale.TabIndex = 10
        Me.ChkShowAllOrderInSale.Text = "Show All Order In Sale"
        Me.ToolTip1.SetToolTip(Me.ChkShowAllOrderInSale, "Check or UnCheck.")
        Me.ChkShowAllOrderInSale.UseVisualStyleBackColor = False
        Me.cmbDistStock.BackColor = System.Drawing.SystemColors.Window
        Me.cmbDistStock.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbDistStock.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDistStock.Items.AddRange(New Object() {"Show All Batch With All Stock Fields", "Show All Batch", "Show Only Stock Batch", "Show All Batch With EntDate Asc", "Show Only Stock Batch With EntDate Asc", "Show All Batch With EntDate Desc", "Show Only Stock Batch With EntDate Desc", "Show All Batch With ExpDate Asc", "Show Only Stock Batch With ExpDate Asc", "Show All Batch Wise Asc Order", "Show Only Stock Batch Wise Asc Order", "Show All Without Expiry Batch", "Show Positive Stock Without Expiry"})
        Me.cmbDistStock.Location = New System.Drawing.Point(748, 55)
        Me.cmbDistStock.Name = "cmbDistStock"
        Me.cmbDistStock.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbDistStock.Size = New System.Drawing.Size(235, 22)
        Me.cmbDistStock.TabIndex = 40
        Me.cmbDistStock.Text = " "
        Me.ToolTip1.SetToolTip(Me.cmbDistStock, "Select a Value.")
        Me.ChkSaleShowPartyMessage.AutoSize = True
        Me.ChkSaleShowPartyMessage.BackColor = System.Drawing.Color.Transparent
        Me.ChkSaleShowPartyMessage.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkSaleShowPartyMessage.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkSaleShowPartyMessage.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSaleShowPartyMessage.Location = New System.Drawing.Point(3, 373)
        Me.ChkSaleShowPartyMessage.Name = "ChkSaleShowPartyMessage"
        Me.ChkSaleShowPartyMessage.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkSaleShowPartyMessage.Size = New System.Drawing.Size(151, 20)
        Me.ChkSaleShowPartyMessage.TabIndex = 11
        Me.ChkSaleShowPartyMessage.Text = "Show Party Message"
        Me.ToolTip1.SetToolTip(Me.ChkSaleShowPartyMessage, "Check or UnCheck.")
        Me.ChkSaleShowPartyMessage.UseVisualStyleBackColor = False
        Me.CmbShowPendingOrder.BackColor = System.Drawing.SystemColors.Window
        Me.CmbShowPendingOrder.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbShowPendingOrder.DropDownWidth = 250
        Me.CmbShowPendingOrder.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbShowPendingOrder.Items.AddRange(New Object() {"No Restriction", "Show Only Pending Order", "Show Only Pending Packing Slip", "Show Pending Order And Packing Slip"})
        Me.CmbShowPendingOrder.Location = New System.Drawing.Point(5, 415)
        Me.CmbShowPendingOrder.Name = "CmbShowPendingOrder"
        Me.CmbShowPendingOrder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbShowPendingOrder.Size = New System.Drawing.Size(235, 22)
        Me.CmbShowPendingOrder.TabIndex = 12
        Me.CmbShowPendingOrder.Text = " "
        Me.ToolTip1.SetToolTip(Me.CmbShowPendingOrder, "Select a Value.")
        Me.cmbSaleFormStyle.BackColor = System.Drawing.SystemColors.Window
        Me.cmbSaleFormStyle.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbSaleFormStyle.DropDownWidth = 150
        Me.cmbSaleFormStyle.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSaleFormStyle.Items.AddRange(New Object() {"Sale", "Quick Sale", "Both"})
        Me.cmbSaleFormStyle.Location = New System.Drawing.Point(370, 9)
        Me.cmbSaleFormStyle.Name = "cmbSaleFormStyle"
        Me.cmbSaleFormStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbSaleFormStyle.Size = New System.Drawing.Size(119, 22)
        Me.cmbSaleFormStyle.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.cmbSaleFormStyle, "Select a Value.")
        Me.ChkNoMissingInvonClient.AutoSize = True
        Me.ChkNoMissingInvonClient.BackColor = System.Drawing.Color.Transparent
        Me.ChkNoMissingInvonClient.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkNoMissingInvonClient.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNoMissingInvonClient.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkNoMissingInvonClient.Location = New System.Drawing.Point(252, 32)
        Me.ChkNoMissingInvonClient.Name = "ChkNoMissingInvonClient"
        Me.ChkNoMissingInvonClient.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkNoMissingInvonClient.Size = New System.Drawing.Size(218, 36)
        Me.ChkNoMissingInvonClient.TabIndex = 14
        Me.ChkNoMissingInvonClient.Text = "Check Missing Invoice On Client " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                              " &
    "   Computer"
        Me.ToolTip1.SetToolTip(Me.ChkNoMissingInvonClient, "Check or UnCheck.")
        Me.ChkNoMissingInvonClient.UseVisualStyleBackColor = False
        Me.ChkRaiseJournalInSale.AutoSize = True
        Me.ChkRaiseJournalInSale.BackColor = System.Drawing.Color.Transparent
        Me.ChkRaiseJournalInSale.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkRaiseJournalInSale.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkRaiseJournalInSale.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkRaiseJournalInSale.Location = New System.Drawing.Point(251, 66)
        Me.ChkRaiseJournalInSale.Name = "ChkRaiseJournalInSale"
        Me.ChkRaiseJournalInSale.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkRaiseJournalInSale.Size = New System.Drawing.Size(152, 20)
        Me.ChkRaiseJournalInSale.TabIndex = 15
        Me.ChkRaiseJournalInSale.Text = "Sale Save In Negative"
        Me.ToolTip1.SetToolTip(Me.ChkRaiseJournalInSale, "Check or UnCheck.")
        Me.ChkRaiseJournalInSale.UseVisualStyleBackColor = False
        Me.txtOprParty.AcceptsReturn = True
        Me.txtOprParty.BackColor = System.Drawing.SystemColors.Window
        Me.txtOprParty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOprParty.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOprParty.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOprParty.Location = New System.Drawing.Point(360, 102)
        Me.txtOprParty.MaxLength = 2
        Me.txtOprParty.Name = "txtOprParty"
        Me.txtOprParty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOprParty.Size = New System.Drawing.Size(132, 20)
        Me.txtOprParty.TabIndex = 16
        Me.txtOprParty.Text = " "
        Me.txtOprParty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtOprParty, "Enter Value.")
        Me.ChkShowPendingQuotation.AutoSize = True
        Me.ChkShowPendingQuotation.BackColor = System.Drawing.Color.Transparent
        Me.ChkShowPendingQuotation.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkShowPendingQuotation.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkShowPendingQuotation.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkShowPendingQuotation.Location = New System.Drawing.Point(251, 122)
        Me.ChkShowPendingQuotation.Name = "ChkShowPendingQuotation"
        Me.ChkShowPendingQuotation.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkShowPendingQuotation.Size = New System.Drawing.Size(170, 20)
        Me.ChkShowPendingQuotation.TabIndex = 17
        Me.ChkShowPendingQuotation.Text = "Show Pending Quotation"
        Me.ToolTip1.SetToolTip(Me.ChkShowPendingQuotation, "Check or UnCheck.")
        Me.ChkShowPendingQuotation.UseVisualStyleBackColor = False
        Me.ChkShowPackinSaleCtrlE.AutoSize = True
        Me.ChkShowPackinSaleCtrlE.BackColor = System.Drawing.Color.Transparent
        Me.ChkShowPackinSaleCtrlE.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkShowPackinSaleCtrlE.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkShowPackinSaleCtrlE.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkShowPackinSaleCtrlE.Location = New System.Drawing.Point(251, 144)
        Me.ChkShowPackinSaleCtrlE.Name = "ChkShowPackinSaleCtrlE"
        Me.ChkShowPackinSaleCtrlE.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkShowPackinSaleCtrlE.Size = New System.Drawing.Size(147, 20)
        Me.ChkShowPackinSaleCtrlE.TabIndex = 18
        Me.ChkShowPackinSaleCtrlE.Text = "Show Packing Detail"
        Me.ToolTip1.SetToolTip(Me.ChkShowPackinSaleCtrlE, "Check or UnCheck.")
        Me.ChkShowPackinSaleCtrlE.UseVisualStyleBackColor = False
        Me.ChkShowOrdShift.AutoSize = True
        Me.ChkShowOrdShift.BackColor = System.Drawing.Color.Transparent
        Me.ChkShowOrdShift.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkShowOrdShift.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkShowOrdShift.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkShowOrdShift.Location = New System.Drawing.Point(5, 98)
        Me.ChkShowOrdShift.Name = "ChkShowOrdShift"
        Me.ChkShowOrdShift.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkShowOrdShift.Size = New System.Drawing.Size(125, 20)
        Me.ChkShowOrdShift.TabIndex = 2
        Me.ChkShowOrdShift.Text = "Show Order Shift"
        Me.ToolTip1.SetToolTip(Me.ChkShowOrdShift, "Check or UnCheck.")
        Me.ChkShowOrdShift.UseVisualStyleBackColor = False
        Me.CmbLastInvGross.BackColor = System.Drawing.SystemColors.Window
        Me.CmbLastInvGross.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbLastInvGross.DropDownWidth = 150
        Me.CmbLastInvGross.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbLastInvGross.Items.AddRange(New Object() {"Lock All Record", "Show Only Last 3 Invoice", "Show Login Wise Last Invoice"})
        Me.CmbLastInvGross.Location = New System.Drawing.Point(4, 72)
        Me.CmbLastInvGross.Name = "CmbLastInvGross"
        Me.CmbLastInvGross.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbLastInvGross.Size = New System.Drawing.Size(242, 22)
        Me.CmbLastInvGross.TabIndex = 1
        Me.CmbLastInvGross.Text = " "
        Me.ToolTip1.SetToolTip(Me.CmbLastInvGross, "Select a Value.")
        Me.CmbUseMonthlyGross.BackColor = System.Drawing.SystemColors.Window
        Me.CmbUseMonthlyGross.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbUseMonthlyGross.DropDownWidth = 150
        Me.CmbUseMonthlyGross.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbUseMonthlyGross.Items.AddRange(New Object() {"No Restriction", "Allow After Message", "Restrict With No Billing"})
        Me.CmbUseMonthlyGross.Location = New System.Drawing.Point(251, 184)
        Me.CmbUseMonthlyGross.Name = "CmbUseMonthlyGross"
        Me.CmbUseMonthlyGross.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbUseMonthlyGross.Size = New System.Drawing.Size(237, 22)
        Me.CmbUseMonthlyGross.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.CmbUseMonthlyGross, "Select a Value.")
        Me.TxtCustInfo.AcceptsReturn = True
        Me.TxtCustInfo.BackColor = System.Drawing.SystemColors.Window
        Me.TxtCustInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCustInfo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCustInfo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCustInfo.Location = New System.Drawing.Point(1042, 154)
        Me.TxtCustInfo.MaxLength = 2
        Me.TxtCustInfo.Name = "TxtCustInfo"
        Me.TxtCustInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCustInfo.Size = New System.Drawing.Size(84, 20)
        Me.TxtCustInfo.TabIndex = 332
        Me.TxtCustInfo.Text = " "
        Me.TxtCustInfo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtCustInfo, "Enter Value.")
        Me.TxtCustInfo.Visible = False
        Me.CmbAskForEmptyHSN.BackColor = System.Drawing.SystemColors.Window
        Me.CmbAskForEmptyHSN.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbAskForEmptyHSN.DropDownWidth = 150
        Me.CmbAskForEmptyHSN.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbAskForEmptyHSN.Items.AddRange(New Object() {"No Validation Of HSN", "Warning On Blank HSN", "Confirmation From User On Blank HSN", "Restriction On Blank HSN"})
        Me.CmbAskForEmptyHSN.Location = New System.Drawing.Point(495, 95)
        Me.CmbAskForEmptyHSN.Name = "CmbAskForEmptyHSN"
        Me.CmbAskForEmptyHSN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbAskForEmptyHSN.Size = New System.Drawing.Size(244, 22)
        Me.CmbAskForEmptyHSN.TabIndex = 30
        Me.CmbAskForEmptyHSN.Text = " "
        Me.ToolTip1.SetToolTip(Me.CmbAskForEmptyHSN, "Select a Value.")
        Me.ChkSaleMrpStop.AutoSize = True
        Me.ChkSaleMrpStop.BackColor = System.Drawing.Color.Transparent
        Me.ChkSaleMrpStop.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkSaleMrpStop.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkSaleMrpStop.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSaleMrpStop.Location = New System.Drawing.Point(249, 269)
        Me.ChkSaleMrpStop.Name = "ChkSaleMrpStop"
        Me.ChkSaleMrpStop.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkSaleMrpStop.Size = New System.Drawing.Size(110, 20)
        Me.ChkSaleMrpStop.TabIndex = 21
        Me.ChkSaleMrpStop.Text = "Sale Mrp Stop"
        Me.ToolTip1.SetToolTip(Me.ChkSaleMrpStop, "Check or UnCheck.")
        Me.ChkSaleMrpStop.UseVisualStyleBackColor = False
        Me.CmbSaleAutoUpdateRate.BackColor = System.Drawing.SystemColors.Window
        Me.CmbSaleAutoUpdateRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbSaleAutoUpdateRate.DropDownWidth = 300
        Me.CmbSaleAutoUpdateRate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbSaleAutoUpdateRate.Items.AddRange(New Object() {"No Activity", "Update Rate To Batch Wise", "Update Rate To Product Master", "Update Rate To Table (Stock, Opening Stock, Product) "})
        Me.CmbSaleAutoUpdateRate.Location = New System.Drawing.Point(500, 143)
        Me.CmbSaleAutoUpdateRate.Name = "CmbSaleAutoUpdateRate"
        Me.CmbSaleAutoUpdateRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbSaleAutoUpdateRate.Size = New System.Drawing.Size(237, 22)
        Me.CmbSaleAutoUpdateRate.TabIndex = 31
        Me.CmbSaleAutoUpdateRate.Text = " "
        Me.ToolTip1.SetToolTip(Me.CmbSaleAutoUpdateRate, "Select a Value.")
        Me.ChkAutoShowPrdetailsOnRate.AutoSize = True
        Me.ChkAutoShowPrdetailsOnRate.BackColor = System.Drawing.Color.Transparent
        Me.ChkAutoShowPrdetailsOnRate.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkAutoShowPrdetailsOnRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkAutoShowPrdetailsOnRate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkAutoShowPrdetailsOnRate.Location = New System.Drawing.Point(990, 53)
        Me.ChkAutoShowPrdetailsOnRate.Name = "ChkAutoShowPrdetailsOnRate"
        Me.ChkAutoShowPrdetailsOnRate.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkAutoShowPrdetailsOnRate.Size = New System.Drawing.Size(235, 20)
        Me.ChkAutoShowPrdetailsOnRate.TabIndex = 338
        Me.ChkAutoShowPrdetailsOnRate.Text = "Auto Show Product Details On Rate"
        Me.ToolTip1.SetToolTip(Me.ChkAutoShowPrdetailsOnRate, "Check or UnCheck.")
        Me.ChkAutoShowPrdetailsOnRate.UseVisualStyleBackColor = False
        Me.ChkAutoShowPrdetailsOnRate.Visible = False
        Me.ChkBaseRateOnTaxChange.AutoSize = True
        Me.ChkBaseRateOnTaxChange.BackColor = System.Drawing.Color.Transparent
        Me.ChkBaseRateOnTaxChange.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkBaseRateOnTaxChange.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkBaseRateOnTaxChange.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkBaseRateOnTaxChange.Location = New System.Drawing.Point(498, 170)
        Me.ChkBaseRateOnTaxChange.Name = "ChkBaseRateOnTaxChange"
        Me.ChkBaseRateOnTaxChange.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkBaseRateOnTaxChange.Size = New System.Drawing.Size(208, 36)
        Me.ChkBaseRateOnTaxChange.TabIndex = 32
        Me.ChkBaseRateOnTaxChange.Text = "Base Rate On Tax Change For " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                   Selec" &
    "ted Taxplan"
        Me.ToolTip1.SetToolTip(Me.ChkBaseRateOnTaxChange, "Check or UnCheck.")
        Me.ChkBaseRateOnTaxChange.UseVisualStyleBackColor = False
        Me.ChkStopOnDiscount.AutoSize = True
        Me.ChkStopOnDiscount.BackColor = System.Drawing.Color.Transparent
        Me.ChkStopOnDiscount.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkStopOnDiscount.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkStopOnDiscount.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkStopOnDiscount.Location = New System.Drawing.Point(249, 359)
        Me.ChkStopOnDiscount.Name = "ChkStopOnDiscount"
        Me.ChkStopOnDiscount.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkStopOnDiscount.Size = New System.Drawing.Size(130, 20)
        Me.ChkStopOnDiscount.TabIndex = 25
        Me.ChkStopOnDiscount.Text = "Stop On Discount"
        Me.ToolTip1.SetToolTip(Me.ChkStopOnDiscount, "Check or UnCheck.")
        Me.ChkStopOnDiscount.UseVisualStyleBackColor = False
        Me.ChkStopOnSaleAmount.AutoSize = True
        Me.ChkStopOnSaleAmount.BackColor = System.Drawing.Color.Transparent
        Me.ChkStopOnSaleAmount.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkStopOnSaleAmount.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkStopOnSaleAmount.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkStopOnSaleAmount.Location = New System.Drawing.Point(249, 381)
        Me.ChkStopOnSaleAmount.Name = "ChkStopOnSaleAmount"
        Me.ChkStopOnSaleAmount.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkStopOnSaleAmount.Size = New System.Drawing.Size(153, 20)
        Me.ChkStopOnSaleAmount.TabIndex = 26
        Me.ChkStopOnSaleAmount.Text = "Stop On Sale Amount"
        Me.ToolTip1.SetToolTip(Me.ChkStopOnSaleAmount, "Check or UnCheck.")
        Me.ChkStopOnSaleAmount.UseVisualStyleBackColor = False
        Me.ChkBatchToPrintMDisc.AutoSize = True
        Me.ChkBatchToPrintMDisc.BackColor = System.Drawing.Color.Transparent
        Me.ChkBatchToPrintMDisc.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkBatchToPrintMDisc.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkBatchToPrintMDisc.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkBatchToPrintMDisc.Location = New System.Drawing.Point(498, 206)
        Me.ChkBatchToPrintMDisc.Name = "ChkBatchToPrintMDisc"
        Me.ChkBatchToPrintMDisc.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkBatchToPrintMDisc.Size = New System.Drawing.Size(173, 20)
        Me.ChkBatchToPrintMDisc.TabIndex = 33
        Me.ChkBatchToPrintMDisc.Text = "Batch To Print Mdiscount"
        Me.ToolTip1.SetToolTip(Me.ChkBatchToPrintMDisc, "Check or UnCheck.")
        Me.ChkBatchToPrintMDisc.UseVisualStyleBackColor = False
        Me.ChkLessExciseForDis.AutoSize = True
        Me.ChkLessExciseForDis.BackColor = System.Drawing.Color.Transparent
        Me.ChkLessExciseForDis.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkLessExciseForDis.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkLessExciseForDis.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkLessExciseForDis.Location = New System.Drawing.Point(990, 241)
        Me.ChkLessExciseForDis.Name = "ChkLessExciseForDis"
        Me.ChkLessExciseForDis.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkLessExciseForDis.Size = New System.Drawing.Size(177, 20)
        Me.ChkLessExciseForDis.TabIndex = 343
    End Sub
#End Region
End Class
