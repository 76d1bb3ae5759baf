Partial Class Sk_FrmParaNew
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()

        Me.ChkLessExciseForDis.Text = "Less Excise For Discount"
        Me.ToolTip1.SetToolTip(Me.ChkLessExciseForDis, "Check or UnCheck.")
        Me.ChkLessExciseForDis.UseVisualStyleBackColor = False
        Me.ChkLessExciseForDis.Visible = False
        Me.ChkStopOnRate.AutoSize = True
        Me.ChkStopOnRate.BackColor = System.Drawing.Color.Transparent
        Me.ChkStopOnRate.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkStopOnRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkStopOnRate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkStopOnRate.Location = New System.Drawing.Point(249, 290)
        Me.ChkStopOnRate.Name = "ChkStopOnRate"
        Me.ChkStopOnRate.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkStopOnRate.Size = New System.Drawing.Size(106, 20)
        Me.ChkStopOnRate.TabIndex = 22
        Me.ChkStopOnRate.Text = "Stop On Rate"
        Me.ToolTip1.SetToolTip(Me.ChkStopOnRate, "Check or UnCheck.")
        Me.ChkStopOnRate.UseVisualStyleBackColor = False
        Me.ChkMargineOnSaleValue.AutoSize = True
        Me.ChkMargineOnSaleValue.BackColor = System.Drawing.Color.Transparent
        Me.ChkMargineOnSaleValue.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkMargineOnSaleValue.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkMargineOnSaleValue.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkMargineOnSaleValue.Location = New System.Drawing.Point(499, 231)
        Me.ChkMargineOnSaleValue.Name = "ChkMargineOnSaleValue"
        Me.ChkMargineOnSaleValue.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkMargineOnSaleValue.Size = New System.Drawing.Size(196, 20)
        Me.ChkMargineOnSaleValue.TabIndex = 34
        Me.ChkMargineOnSaleValue.Text = "Show Margine On Sale Value"
        Me.ToolTip1.SetToolTip(Me.ChkMargineOnSaleValue, "Check or UnCheck.")
        Me.ChkMargineOnSaleValue.UseVisualStyleBackColor = False
        Me.CmbSaleMrpLock.BackColor = System.Drawing.SystemColors.Window
        Me.CmbSaleMrpLock.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbSaleMrpLock.DropDownWidth = 250
        Me.CmbSaleMrpLock.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbSaleMrpLock.Items.AddRange(New Object() {"No Restriction", "Restriction For Manager/Operator", "Restriction For All User"})
        Me.CmbSaleMrpLock.Location = New System.Drawing.Point(499, 275)
        Me.CmbSaleMrpLock.Name = "CmbSaleMrpLock"
        Me.CmbSaleMrpLock.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbSaleMrpLock.Size = New System.Drawing.Size(236, 22)
        Me.CmbSaleMrpLock.TabIndex = 35
        Me.ToolTip1.SetToolTip(Me.CmbSaleMrpLock, "Select a Value.")
        Me.CmbShowCreditProd.BackColor = System.Drawing.SystemColors.Window
        Me.CmbShowCreditProd.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbShowCreditProd.DropDownWidth = 300
        Me.CmbShowCreditProd.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbShowCreditProd.Items.AddRange(New Object() {"No Restriction", "Show Records From SaleReturn(F5)", "Show Records From Credit Note", "Show Records From SaleReturn(F5) And Credit Note", "Show Records From Replace In"})
        Me.CmbShowCreditProd.Location = New System.Drawing.Point(499, 317)
        Me.CmbShowCreditProd.Name = "CmbShowCreditProd"
        Me.CmbShowCreditProd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbShowCreditProd.Size = New System.Drawing.Size(238, 22)
        Me.CmbShowCreditProd.TabIndex = 36
        Me.CmbShowCreditProd.Text = " "
        Me.ToolTip1.SetToolTip(Me.CmbShowCreditProd, "Select a Value.")
        Me.ChkStoponBatchToPrint.AutoSize = True
        Me.ChkStoponBatchToPrint.BackColor = System.Drawing.Color.Transparent
        Me.ChkStoponBatchToPrint.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkStoponBatchToPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkStoponBatchToPrint.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkStoponBatchToPrint.Location = New System.Drawing.Point(249, 313)
        Me.ChkStoponBatchToPrint.Name = "ChkStoponBatchToPrint"
        Me.ChkStoponBatchToPrint.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkStoponBatchToPrint.Size = New System.Drawing.Size(161, 20)
        Me.ChkStoponBatchToPrint.TabIndex = 23
        Me.ChkStoponBatchToPrint.Text = "Stop On Batch To Print"
        Me.ToolTip1.SetToolTip(Me.ChkStoponBatchToPrint, "Check or UnCheck.")
        Me.ChkStoponBatchToPrint.UseVisualStyleBackColor = False
        Me.ChkNoFreeIfSchemeDelete.AutoSize = True
        Me.ChkNoFreeIfSchemeDelete.BackColor = System.Drawing.Color.Transparent
        Me.ChkNoFreeIfSchemeDelete.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkNoFreeIfSchemeDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNoFreeIfSchemeDelete.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkNoFreeIfSchemeDelete.Location = New System.Drawing.Point(749, 77)
        Me.ChkNoFreeIfSchemeDelete.Name = "ChkNoFreeIfSchemeDelete"
        Me.ChkNoFreeIfSchemeDelete.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkNoFreeIfSchemeDelete.Size = New System.Drawing.Size(176, 20)
        Me.ChkNoFreeIfSchemeDelete.TabIndex = 41
        Me.ChkNoFreeIfSchemeDelete.Text = "No Free If Scheme Delete"
        Me.ToolTip1.SetToolTip(Me.ChkNoFreeIfSchemeDelete, "Check or UnCheck.")
        Me.ChkNoFreeIfSchemeDelete.UseVisualStyleBackColor = False
        Me.chkVPurNet.AutoSize = True
        Me.chkVPurNet.BackColor = System.Drawing.Color.Transparent
        Me.chkVPurNet.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVPurNet.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkVPurNet.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVPurNet.Location = New System.Drawing.Point(743, 138)
        Me.chkVPurNet.Name = "chkVPurNet"
        Me.chkVPurNet.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkVPurNet.Size = New System.Drawing.Size(142, 20)
        Me.chkVPurNet.TabIndex = 43
        Me.chkVPurNet.Text = "Show Purchase Net"
        Me.ToolTip1.SetToolTip(Me.chkVPurNet, "Check or UnCheck.")
        Me.chkVPurNet.UseVisualStyleBackColor = False
        Me.ChkVPurrate.AutoSize = True
        Me.ChkVPurrate.BackColor = System.Drawing.Color.Transparent
        Me.ChkVPurrate.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkVPurrate.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkVPurrate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkVPurrate.Location = New System.Drawing.Point(743, 157)
        Me.ChkVPurrate.Name = "ChkVPurrate"
        Me.ChkVPurrate.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkVPurrate.Size = New System.Drawing.Size(149, 20)
        Me.ChkVPurrate.TabIndex = 44
        Me.ChkVPurrate.Text = "Show Purchase Rate"
        Me.ToolTip1.SetToolTip(Me.ChkVPurrate, "Check or UnCheck.")
        Me.ChkVPurrate.UseVisualStyleBackColor = False
        Me.chkvvisalefalsescheme.AutoSize = True
        Me.chkvvisalefalsescheme.BackColor = System.Drawing.Color.Transparent
        Me.chkvvisalefalsescheme.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkvvisalefalsescheme.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkvvisalefalsescheme.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkvvisalefalsescheme.Location = New System.Drawing.Point(743, 176)
        Me.chkvvisalefalsescheme.Name = "chkvvisalefalsescheme"
        Me.chkvvisalefalsescheme.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkvvisalefalsescheme.Size = New System.Drawing.Size(177, 20)
        Me.chkvvisalefalsescheme.TabIndex = 45
        Me.chkvvisalefalsescheme.Text = "Show Sale False Scheme"
        Me.ToolTip1.SetToolTip(Me.chkvvisalefalsescheme, "Check or UnCheck.")
        Me.chkvvisalefalsescheme.UseVisualStyleBackColor = False
        Me.chkVScheme.AutoSize = True
        Me.chkVScheme.BackColor = System.Drawing.Color.Transparent
        Me.chkVScheme.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVScheme.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkVScheme.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVScheme.Location = New System.Drawing.Point(743, 194)
        Me.chkVScheme.Name = "chkVScheme"
        Me.chkVScheme.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkVScheme.Size = New System.Drawing.Size(111, 20)
        Me.chkVScheme.TabIndex = 46
        Me.chkVScheme.Text = "Show Scheme"
        Me.ToolTip1.SetToolTip(Me.chkVScheme, "Check or UnCheck.")
        Me.chkVScheme.UseVisualStyleBackColor = False
        Me.chkVPurNetDis.AutoSize = True
        Me.chkVPurNetDis.BackColor = System.Drawing.Color.Transparent
        Me.chkVPurNetDis.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVPurNetDis.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkVPurNetDis.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVPurNetDis.Location = New System.Drawing.Point(743, 215)
        Me.chkVPurNetDis.Name = "chkVPurNetDis"
        Me.chkVPurNetDis.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkVPurNetDis.Size = New System.Drawing.Size(197, 20)
        Me.chkVPurNetDis.TabIndex = 47
        Me.chkVPurNetDis.Text = "Show Purchase Net Discount"
        Me.ToolTip1.SetToolTip(Me.chkVPurNetDis, "Check or UnCheck.")
        Me.chkVPurNetDis.UseVisualStyleBackColor = False
        Me.chkVPurDis.AutoSize = True
        Me.chkVPurDis.BackColor = System.Drawing.Color.Transparent
        Me.chkVPurDis.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVPurDis.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkVPurDis.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVPurDis.Location = New System.Drawing.Point(743, 236)
        Me.chkVPurDis.Name = "chkVPurDis"
        Me.chkVPurDis.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkVPurDis.Size = New System.Drawing.Size(173, 20)
        Me.chkVPurDis.TabIndex = 48
        Me.chkVPurDis.Text = "Show Purchase Discount"
        Me.ToolTip1.SetToolTip(Me.chkVPurDis, "Check or UnCheck.")
        Me.chkVPurDis.UseVisualStyleBackColor = False
        Me.chkVMarginPer.AutoSize = True
        Me.chkVMarginPer.BackColor = System.Drawing.Color.Transparent
        Me.chkVMarginPer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVMarginPer.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkVMarginPer.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVMarginPer.Location = New System.Drawing.Point(743, 257)
        Me.chkVMarginPer.Name = "chkVMarginPer"
        Me.chkVMarginPer.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkVMarginPer.Size = New System.Drawing.Size(172, 20)
        Me.chkVMarginPer.TabIndex = 49
        Me.chkVMarginPer.Text = "Show Percentage Margin"
        Me.ToolTip1.SetToolTip(Me.chkVMarginPer, "Check or UnCheck.")
        Me.chkVMarginPer.UseVisualStyleBackColor = False
        Me.Chkdiffmarginamount.AutoSize = True
        Me.Chkdiffmarginamount.BackColor = System.Drawing.Color.Transparent
        Me.Chkdiffmarginamount.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Chkdiffmarginamount.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chkdiffmarginamount.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chkdiffmarginamount.Location = New System.Drawing.Point(743, 275)
        Me.Chkdiffmarginamount.Name = "Chkdiffmarginamount"
        Me.Chkdiffmarginamount.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Chkdiffmarginamount.Size = New System.Drawing.Size(150, 20)
        Me.Chkdiffmarginamount.TabIndex = 50
        Me.Chkdiffmarginamount.Text = "Show Margin Amount"
        Me.ToolTip1.SetToolTip(Me.Chkdiffmarginamount, "Check or UnCheck.")
        Me.Chkdiffmarginamount.UseVisualStyleBackColor = False
        Me.chkDiffMrpTrade.AutoSize = True
        Me.chkDiffMrpTrade.BackColor = System.Drawing.Color.Transparent
        Me.chkDiffMrpTrade.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDiffMrpTrade.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDiffMrpTrade.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDiffMrpTrade.Location = New System.Drawing.Point(743, 296)
        Me.chkDiffMrpTrade.Name = "chkDiffMrpTrade"
        Me.chkDiffMrpTrade.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkDiffMrpTrade.Size = New System.Drawing.Size(216, 20)
        Me.chkDiffMrpTrade.TabIndex = 51
        Me.chkDiffMrpTrade.Text = "Show Diff. between Mrp To Trade"
        Me.ToolTip1.SetToolTip(Me.chkDiffMrpTrade, "Check or UnCheck.")
        Me.chkDiffMrpTrade.UseVisualStyleBackColor = False
        Me.chkVDiffMrpSale.AutoSize = True
        Me.chkVDiffMrpSale.BackColor = System.Drawing.Color.Transparent
        Me.chkVDiffMrpSale.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVDiffMrpSale.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkVDiffMrpSale.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVDiffMrpSale.Location = New System.Drawing.Point(743, 318)
        Me.chkVDiffMrpSale.Name = "chkVDiffMrpSale"
        Me.chkVDiffMrpSale.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkVDiffMrpSale.Size = New System.Drawing.Size(214, 20)
        Me.chkVDiffMrpSale.TabIndex = 52
        Me.chkVDiffMrpSale.Text = "Show Diff. between Mrp To Sale "
        Me.ToolTip1.SetToolTip(Me.chkVDiffMrpSale, "Check or UnCheck.")
        Me.chkVDiffMrpSale.UseVisualStyleBackColor = False
        Me.chkVDiffSalePur.AutoSize = True
        Me.chkVDiffSalePur.BackColor = System.Drawing.Color.Transparent
        Me.chkVDiffSalePur.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVDiffSalePur.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkVDiffSalePur.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVDiffSalePur.Location = New System.Drawing.Point(743, 359)
        Me.chkVDiffSalePur.Name = "chkVDiffSalePur"
        Me.chkVDiffSalePur.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkVDiffSalePur.Size = New System.Drawing.Size(247, 20)
        Me.chkVDiffSalePur.TabIndex = 54
        Me.chkVDiffSalePur.Text = "Show Diff. between Sale To Purchase " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.ToolTip1.SetToolTip(Me.chkVDiffSalePur, "Check or UnCheck.")
        Me.chkVDiffSalePur.UseVisualStyleBackColor = False
        Me.chkDifSaleNetPurNet.AutoSize = True
        Me.chkDifSaleNetPurNet.BackColor = System.Drawing.Color.Transparent
        Me.chkDifSaleNetPurNet.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDifSaleNetPurNet.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDifSaleNetPurNet.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDifSaleNetPurNet.Location = New System.Drawing.Point(743, 378)
        Me.chkDifSaleNetPurNet.Name = "chkDifSaleNetPurNet"
        Me.chkDifSaleNetPurNet.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkDifSaleNetPurNet.Size = New System.Drawing.Size(256, 20)
        Me.chkDifSaleNetPurNet.TabIndex = 55
        Me.chkDifSaleNetPurNet.Text = "Show Diff. between Sale Net To Pur Net" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.ToolTip1.SetToolTip(Me.chkDifSaleNetPurNet, "Check or UnCheck.")
        Me.chkDifSaleNetPurNet.UseVisualStyleBackColor = False
        Me.chkVSaleNet.AutoSize = True
        Me.chkVSaleNet.BackColor = System.Drawing.Color.Transparent
        Me.chkVSaleNet.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVSaleNet.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkVSaleNet.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVSaleNet.Location = New System.Drawing.Point(743, 398)
        Me.chkVSaleNet.Name = "chkVSaleNet"
        Me.chkVSaleNet.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkVSaleNet.Size = New System.Drawing.Size(113, 20)
        Me.chkVSaleNet.TabIndex = 56
        Me.chkVSaleNet.Text = "Show Sale Net"
        Me.ToolTip1.SetToolTip(Me.chkVSaleNet, "Check or UnCheck.")
        Me.chkVSaleNet.UseVisualStyleBackColor = False
        Me.chkVDiffTradeSale.AutoSize = True
        Me.chkVDiffTradeSale.BackColor = System.Drawing.Color.Transparent
        Me.chkVDiffTradeSale.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVDiffTradeSale.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkVDiffTradeSale.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVDiffTradeSale.Location = New System.Drawing.Point(743, 338)
        Me.chkVDiffTradeSale.Name = "chkVDiffTradeSale"
        Me.chkVDiffTradeSale.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkVDiffTradeSale.Size = New System.Drawing.Size(220, 20)
        Me.chkVDiffTradeSale.TabIndex = 53
        Me.chkVDiffTradeSale.Text = "Show Diff. between Trade To Sale"
        Me.ToolTip1.SetToolTip(Me.chkVDiffTradeSale, "Check or UnCheck.")
        Me.chkVDiffTradeSale.UseVisualStyleBackColor = False
        Me.ChkPackShowPartyMessage.AutoSize = True
        Me.ChkPackShowPartyMessage.BackColor = System.Drawing.Color.Transparent
        Me.ChkPackShowPartyMessage.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkPackShowPartyMessage.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkPackShowPartyMessage.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPackShowPartyMessage.Location = New System.Drawing.Point(347, 33)
        Me.ChkPackShowPartyMessage.Name = "ChkPackShowPartyMessage"
        Me.ChkPackShowPartyMessage.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkPackShowPartyMessage.Size = New System.Drawing.Size(324, 20)
        Me.ChkPackShowPartyMessage.TabIndex = 8
        Me.ChkPackShowPartyMessage.Text = "Show Party Message From Message And Remarks"
        Me.ToolTip1.SetToolTip(Me.ChkPackShowPartyMessage, "Check or UnCheck.")
        Me.ChkPackShowPartyMessage.UseVisualStyleBackColor = False
        Me.ChkPackMrpStop.AutoSize = True
        Me.ChkPackMrpStop.BackColor = System.Drawing.Color.Transparent
        Me.ChkPackMrpStop.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkPackMrpStop.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkPackMrpStop.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPackMrpStop.Location = New System.Drawing.Point(688, 49)
        Me.ChkPackMrpStop.Name = "ChkPackMrpStop"
        Me.ChkPackMrpStop.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkPackMrpStop.Size = New System.Drawing.Size(101, 20)
        Me.ChkPackMrpStop.TabIndex = 9
        Me.ChkPackMrpStop.Text = "Stop On Mrp"
        Me.ToolTip1.SetToolTip(Me.ChkPackMrpStop, "Check or UnCheck.")
        Me.ChkPackMrpStop.UseVisualStyleBackColor = False
        Me.CmbPackMrplock.BackColor = System.Drawing.SystemColors.Window
        Me.CmbPackMrplock.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbPackMrplock.DropDownWidth = 150
        Me.CmbPackMrplock.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbPackMrplock.Items.AddRange(New Object() {"No Restriction", "Restriction For Manager/Operator", "Restriction For All User"})
        Me.CmbPackMrplock.Location = New System.Drawing.Point(748, 70)
        Me.CmbPackMrplock.Name = "CmbPackMrplock"
        Me.CmbPackMrplock.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbPackMrplock.Size = New System.Drawing.Size(194, 22)
        Me.CmbPackMrplock.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.CmbPackMrplock, "Select a Value.")
        Me.TxPurReportWord.AcceptsReturn = True
        Me.TxPurReportWord.BackColor = System.Drawing.SystemColors.Window
        Me.TxPurReportWord.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxPurReportWord.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxPurReportWord.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxPurReportWord.Location = New System.Drawing.Point(176, 142)
        Me.TxPurReportWord.MaxLength = 10
        Me.TxPurReportWord.Name = "TxPurReportWord"
        Me.TxPurReportWord.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxPurReportWord.Size = New System.Drawing.Size(117, 20)
        Me.TxPurReportWord.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.TxPurReportWord, "Enter Text or Value.")
        Me.CmbDefaultCashCreditTout.BackColor = System.Drawing.SystemColors.Window
        Me.CmbDefaultCashCreditTout.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbDefaultCashCreditTout.DropDownWidth = 150
        Me.CmbDefaultCashCreditTout.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbDefaultCashCreditTout.Items.AddRange(New Object() {"Activate Credit", "Activate Cash"})
        Me.CmbDefaultCashCreditTout.Location = New System.Drawing.Point(199, 66)
        Me.CmbDefaultCashCreditTout.Name = "CmbDefaultCashCreditTout"
        Me.CmbDefaultCashCreditTout.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbDefaultCashCreditTout.Size = New System.Drawing.Size(100, 22)
        Me.CmbDefaultCashCreditTout.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.CmbDefaultCashCreditTout, "Select a Value.")
        Me.ChkToutStopOnDate.AutoSize = True
        Me.ChkToutStopOnDate.BackColor = System.Drawing.Color.Transparent
        Me.ChkToutStopOnDate.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkToutStopOnDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkToutStopOnDate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkToutStopOnDate.Location = New System.Drawing.Point(9, 106)
        Me.ChkToutStopOnDate.Name = "ChkToutStopOnDate"
        Me.ChkToutStopOnDate.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkToutStopOnDate.Size = New System.Drawing.Size(149, 20)
        Me.ChkToutStopOnDate.TabIndex = 2
        Me.ChkToutStopOnDate.Text = "Stop On Invoice Date"
        Me.ToolTip1.SetToolTip(Me.ChkToutStopOnDate, "Check or UnCheck.")
        Me.ChkToutStopOnDate.UseVisualStyleBackColor = False
        Me.ChkToutShowPartyMessage.AutoSize = True
        Me.ChkToutShowPartyMessage.BackColor = System.Drawing.Color.Transparent
        Me.ChkToutShowPartyMessage.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkToutShowPartyMessage.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkToutShowPartyMessage.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkToutShowPartyMessage.Location = New System.Drawing.Point(10, 237)
        Me.ChkToutShowPartyMessage.Name = "ChkToutShowPartyMessage"
        Me.ChkToutShowPartyMessage.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkToutShowPartyMessage.Size = New System.Drawing.Size(324, 20)
        Me.ChkToutShowPartyMessage.TabIndex = 8
        Me.ChkToutShowPartyMessage.Text = "Show Party Message From Message And Remarks"
        Me.ToolTip1.SetToolTip(Me.ChkToutShowPartyMessage, "Check or UnCheck.")
        Me.ChkToutShowPartyMessage.UseVisualStyleBackColor = False
        Me.ChkRaiseJournalInTout.AutoSize = True
        Me.ChkRaiseJournalInTout.BackColor = System.Drawing.Color.LawnGreen
        Me.ChkRaiseJournalInTout.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkRaiseJournalInTout.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkRaiseJournalInTout.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkRaiseJournalInTout.Location = New System.Drawing.Point(10, 259)
        Me.ChkRaiseJournalInTout.Name = "ChkRaiseJournalInTout"
        Me.ChkRaiseJournalInTout.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkRaiseJournalInTout.Size = New System.Drawing.Size(150, 20)
        Me.ChkRaiseJournalInTout.TabIndex = 9
        Me.ChkRaiseJournalInTout.Text = "Tout Save In Negative"
        Me.ToolTip1.SetToolTip(Me.ChkRaiseJournalInTout, "Check or UnCheck.")
        Me.ChkRaiseJournalInTout.UseVisualStyleBackColor = False
        Me.cmbToutMrpLock.BackColor = System.Drawing.SystemColors.Window
        Me.cmbToutMrpLock.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbToutMrpLock.DropDownWidth = 150
        Me.cmbToutMrpLock.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbToutMrpLock.Items.AddRange(New Object() {"No Restriction", "Restriction For Manager/Operator", "Restriction For All User"})
        Me.cmbToutMrpLock.Location = New System.Drawing.Point(398, 314)
        Me.cmbToutMrpLock.Name = "cmbToutMrpLock"
        Me.cmbToutMrpLock.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbToutMrpLock.Size = New System.Drawing.Size(194, 22)
        Me.cmbToutMrpLock.TabIndex = 23
        Me.ToolTip1.SetToolTip(Me.cmbToutMrpLock, "Select a Value.")
        Me.ChkToutMrpStop.AutoSize = True
        Me.ChkToutMrpStop.BackColor = System.Drawing.Color.Transparent
        Me.ChkToutMrpStop.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkToutMrpStop.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkToutMrpStop.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkToutMrpStop.Location = New System.Drawing.Point(336, 109)
        Me.ChkToutMrpStop.Name = "ChkToutMrpStop"
        Me.ChkToutMrpStop.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkToutMrpStop.Size = New System.Drawing.Size(101, 20)
        Me.ChkToutMrpStop.TabIndex = 13
        Me.ChkToutMrpStop.Text = "Stop On Mrp"
        Me.ToolTip1.SetToolTip(Me.ChkToutMrpStop, "Check or UnCheck.")
        Me.ChkToutMrpStop.UseVisualStyleBackColor = False
        Me.ChkTStopOnRate.AutoSize = True
        Me.ChkTStopOnRate.BackColor = System.Drawing.Color.Transparent
        Me.ChkTStopOnRate.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkTStopOnRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkTStopOnRate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkTStopOnRate.Location = New System.Drawing.Point(1004, 341)
        Me.ChkTStopOnRate.Name = "ChkTStopOnRate"
        Me.ChkTStopOnRate.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkTStopOnRate.Size = New System.Drawing.Size(157, 20)
        Me.ChkTStopOnRate.TabIndex = 329
        Me.ChkTStopOnRate.Text = "Stop On Rate For Tout"
        Me.ToolTip1.SetToolTip(Me.ChkTStopOnRate, "Check or UnCheck.")
        Me.ChkTStopOnRate.UseVisualStyleBackColor = False
        Me.ChkTStopOnRate.Visible = False
        Me.ChkExpToPrint.AutoSize = True
        Me.ChkExpToPrint.BackColor = System.Drawing.Color.Transparent
        Me.ChkExpToPrint.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkExpToPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkExpToPrint.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkExpToPrint.Location = New System.Drawing.Point(336, 341)
        Me.ChkExpToPrint.Name = "ChkExpToPrint"
        Me.ChkExpToPrint.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkExpToPrint.Size = New System.Drawing.Size(198, 20)
        Me.ChkExpToPrint.TabIndex = 24
        Me.ChkExpToPrint.Text = "ExpToPrint Object Hide/Show"
        Me.ToolTip1.SetToolTip(Me.ChkExpToPrint, "Check or UnCheck.")
        Me.ChkExpToPrint.UseVisualStyleBackColor = False
        Me.ChkStopOnRsDisInTout.AutoSize = True
        Me.ChkStopOnRsDisInTout.BackColor = System.Drawing.Color.Transparent
        Me.ChkStopOnRsDisInTout.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkStopOnRsDisInTout.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkStopOnRsDisInTout.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkStopOnRsDisInTout.Location = New System.Drawing.Point(336, 222)
        Me.ChkStopOnRsDisInTout.Name = "ChkStopOnRsDisInTout"
        Me.ChkStopOnRsDisInTout.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkStopOnRsDisInTout.Size = New System.Drawing.Size(150, 20)
        Me.ChkStopOnRsDisInTout.TabIndex = 19
        Me.ChkStopOnRsDisInTout.Text = "Stop On Rs Discount"
        Me.ToolTip1.SetToolTip(Me.ChkStopOnRsDisInTout, "Check or UnCheck.")
        Me.ChkStopOnRsDisInTout.UseVisualStyleBackColor = False
        Me.CmbLockInvnoPur.BackColor = System.Drawing.SystemColors.Window
        Me.CmbLockInvnoPur.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbLockInvnoPur.DropDownWidth = 150
        Me.CmbLockInvnoPur.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbLockInvnoPur.Items.AddRange(New Object() {"No Activity", "Lock Invoice No In Purchase", "Lock Invoice No In TransferIn", "Lock Invoice Both"})
        Me.CmbLockInvnoPur.Location = New System.Drawing.Point(10, 52)
        Me.CmbLockInvnoPur.Name = "CmbLockInvnoPur"
        Me.CmbLockInvnoPur.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbLockInvnoPur.Size = New System.Drawing.Size(197, 22)
        Me.CmbLockInvnoPur.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.CmbLockInvnoPur, "Select a Value.")
        Me.ChkPurShowPartyMessage.AutoSize = True
        Me.ChkPurShowPartyMessage.BackColor = System.Drawing.Color.Transparent
        Me.ChkPurShowPartyMessage.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkPurShowPartyMessage.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkPurShowPartyMessage.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPurShowPartyMessage.Location = New System.Drawing.Point(11, 115)
        Me.ChkPurShowPartyMessage.Name = "ChkPurShowPartyMessage"
        Me.ChkPurShowPartyMessage.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkPurShowPartyMessage.Size = New System.Drawing.Size(324, 20)
        Me.ChkPurShowPartyMessage.TabIndex = 2
        Me.ChkPurShowPartyMessage.Text = "Show Party Message From Message And Remarks"
        Me.ToolTip1.SetToolTip(Me.ChkPurShowPartyMessage, "Check or UnCheck.")
        Me.ChkPurShowPartyMessage.UseVisualStyleBackColor = False
        Me.ChkShowAdj.AutoSize = True
        Me.ChkShowAdj.BackColor = System.Drawing.Color.Transparent
        Me.ChkShowAdj.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkShowAdj.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkShowAdj.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkShowAdj.Location = New System.Drawing.Point(11, 161)
        Me.ChkShowAdj.Name = "ChkShowAdj"
        Me.ChkShowAdj.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkShowAdj.Size = New System.Drawing.Size(200, 20)
        Me.ChkShowAdj.TabIndex = 4
        Me.ChkShowAdj.Text = "Show Auto Adjustment Button"
        Me.ToolTip1.SetToolTip(Me.ChkShowAdj, "Check or UnCheck.")
        Me.ChkShowAdj.UseVisualStyleBackColor = False
        Me.TxtShowAdj.AcceptsReturn = True
        Me.TxtShowAdj.BackColor = System.Drawing.SystemColors.Window
        Me.TxtShowAdj.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtShowAdj.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtShowAdj.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtShowAdj.Location = New System.Drawing.Point(208, 161)
        Me.TxtShowAdj.MaxLength = 2
        Me.TxtShowAdj.Name = "TxtShowAdj"
        Me.TxtShowAdj.ReadOnly = True
        Me.TxtShowAdj.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtShowAdj.Size = New System.Drawing.Size(74, 20)
        Me.TxtShowAdj.TabIndex = 5
        Me.TxtShowAdj.TabStop = False
        Me.TxtShowAdj.Text = "1"
        Me.TxtShowAdj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtShowAdj, "Enter Value.")
        Me.TxtShowAdj.Visible = False
        Me.CmbPurRateStyle.BackColor = System.Drawing.SystemColors.Window
        Me.CmbPurRateStyle.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbPurRateStyle.DropDownWidth = 150
        Me.CmbPurRateStyle.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbPurRateStyle.Items.AddRange(New Object() {"Show Actual Rate", "Show Purchase With Excise Rate"})
        Me.CmbPurRateStyle.Location = New System.Drawing.Point(355, 209)
        Me.CmbPurRateStyle.Name = "CmbPurRateStyle"
        Me.CmbPurRateStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbPurRateStyle.Size = New System.Drawing.Size(264, 22)
        Me.CmbPurRateStyle.TabIndex = 12
        Me.CmbPurRateStyle.Text = " "
        Me.ToolTip1.SetToolTip(Me.CmbPurRateStyle, "Select a Value.")
        Me.CmbStopOnPurExcise.BackColor = System.Drawing.SystemColors.Window
        Me.CmbStopOnPurExcise.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbStopOnPurExcise.DropDownWidth = 150
        Me.CmbStopOnPurExcise.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbStopOnPurExcise.Items.AddRange(New Object() {"Excise Not Show In Sale/Purchase", "Excise Show In Purchase", "Excise Show In Sale"})
        Me.CmbStopOnPurExcise.Location = New System.Drawing.Point(1044, 149)
        Me.CmbStopOnPurExcise.Name = "CmbStopOnPurExcise"
        Me.CmbStopOnPurExcise.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbStopOnPurExcise.Size = New System.Drawing.Size(93, 22)
        Me.CmbStopOnPurExcise.TabIndex = 330
        Me.CmbStopOnPurExcise.Text = " "
        Me.ToolTip1.SetToolTip(Me.CmbStopOnPurExcise, "Select a Value.")
        Me.CmbStopOnPurExcise.Visible = False
        Me.ChkPurDisFormat.AutoSize = True
        Me.ChkPurDisFormat.BackColor = System.Drawing.Color.Transparent
        Me.ChkPurDisFormat.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkPurDisFormat.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkPurDisFormat.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPurDisFormat.Location = New System.Drawing.Point(356, 237)
        Me.ChkPurDisFormat.Name = "ChkPurDisFormat"
        Me.ChkPurDisFormat.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkPurDisFormat.Size = New System.Drawing.Size(182, 20)
        Me.ChkPurDisFormat.TabIndex = 13
        Me.ChkPurDisFormat.Text = "Purchase Discount Format"
        Me.ToolTip1.SetToolTip(Me.ChkPurDisFormat, "Check or UnCheck.")
        Me.ChkPurDisFormat.UseVisualStyleBackColor = False
        Me.TxtPurDisFormat.AcceptsReturn = True
        Me.TxtPurDisFormat.BackColor = System.Drawing.SystemColors.Window
        Me.TxtPurDisFormat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPurDisFormat.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPurDisFormat.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPurDisFormat.Location = New System.Drawing.Point(533, 237)
        Me.TxtPurDisFormat.MaxLength = 2
        Me.TxtPurDisFormat.Name = "TxtPurDisFormat"
        Me.TxtPurDisFormat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPurDisFormat.Size = New System.Drawing.Size(93, 20)
        Me.TxtPurDisFormat.TabIndex = 14
        Me.TxtPurDisFormat.Text = " "
        Me.TxtPurDisFormat.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtPurDisFormat, "Enter Value.")
        Me.ChkPurRateDiff.AutoSize = True
        Me.ChkPurRateDiff.BackColor = System.Drawing.Color.Transparent
        Me.ChkPurRateDiff.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkPurRateDiff.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkPurRateDiff.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPurRateDiff.Location = New System.Drawing.Point(356, 261)
        Me.ChkPurRateDiff.Name = "ChkPurRateDiff"
        Me.ChkPurRateDiff.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkPurRateDiff.Size = New System.Drawing.Size(251, 20)
        Me.ChkPurRateDiff.TabIndex = 15
        Me.ChkPurRateDiff.Text = "PRate Difference From Previous PRate"
        Me.ToolTip1.SetToolTip(Me.ChkPurRateDiff, "Check or UnCheck.")
        Me.ChkPurRateDiff.UseVisualStyleBackColor = False
        Me.ChkDisStock.AutoSize = True
        Me.ChkDisStock.BackColor = System.Drawing.Color.Transparent
        Me.ChkDisStock.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkDisStock.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkDisStock.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkDisStock.Location = New System.Drawing.Point(996, 33)
        Me.ChkDisStock.Name = "ChkDisStock"
        Me.ChkDisStock.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkDisStock.Size = New System.Drawing.Size(153, 20)
        Me.ChkDisStock.TabIndex = 335
        Me.ChkDisStock.Text = "DisStock In Purchase"
        Me.ToolTip1.SetToolTip(Me.ChkDisStock, "Check or UnCheck.")
        Me.ChkDisStock.UseVisualStyleBackColor = False
        Me.ChkDisStock.Visible = False
        Me.txtDirectLabourCharge.AcceptsReturn = True
        Me.txtDirectLabourCharge.BackColor = System.Drawing.SystemColors.Window
        Me.txtDirectLabourCharge.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDirectLabourCharge.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDirectLabourCharge.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDirectLabourCharge.Location = New System.Drawing.Point(5, 101)
        Me.txtDirectLabourCharge.MaxLength = 2
        Me.txtDirectLabourCharge.Name = "txtDirectLabourCharge"
        Me.txtDirectLabourCharge.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDirectLabourCharge.Size = New System.Drawing.Size(171, 20)
        Me.txtDirectLabourCharge.TabIndex = 2
        Me.txtDirectLabourCharge.Text = " "
        Me.txtDirectLabourCharge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtDirectLabourCharge, "Enter Value.")
        Me.txtInDirectLabourCharge.AcceptsReturn = True
        Me.txtInDirectLabourCharge.BackColor = System.Drawing.SystemColors.Window
        Me.txtInDirectLabourCharge.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtInDirectLabourCharge.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtInDirectLabourCharge.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInDirectLabourCharge.Location = New System.Drawing.Point(177, 101)
        Me.txtInDirectLabourCharge.MaxLength = 2
        Me.txtInDirectLabourCharge.Name = "txtInDirectLabourCharge"
        Me.txtInDirectLabourCharge.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtInDirectLabourCharge.Size = New System.Drawing.Size(175, 20)
        Me.txtInDirectLabourCharge.TabIndex = 3
        Me.txtInDirectLabourCharge.Text = " "
        Me.txtInDirectLabourCharge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtInDirectLabourCharge, "Enter Value.")
        Me.ChkTinShowPartyMessage.AutoSize = True
        Me.ChkTinShowPartyMessage.BackColor = System.Drawing.Color.Transparent
        Me.ChkTinShowPartyMessage.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkTinShowPartyMessage.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkTinShowPartyMessage.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkTinShowPartyMessage.Location = New System.Drawing.Point(12, 73)
        Me.ChkTinShowPartyMessage.Name = "ChkTinShowPartyMessage"
        Me.ChkTinShowPartyMessage.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkTinShowPartyMessage.Size = New System.Drawing.Size(324, 20)
        Me.ChkTinShowPartyMessage.TabIndex = 1
        Me.ChkTinShowPartyMessage.Text = "Show Party Message From Message And Remarks"
        Me.ToolTip1.SetToolTip(Me.ChkTinShowPartyMessage, "Check or UnCheck.")
        Me.ChkTinShowPartyMessage.UseVisualStyleBackColor = False
        Me.CmbDefaultCashCreditTin.BackColor = System.Drawing.SystemColors.Window
        Me.CmbDefaultCashCreditTin.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbDefaultCashCreditTin.DropDownWidth = 150
        Me.CmbDefaultCashCreditTin.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbDefaultCashCreditTin.Items.AddRange(New Object() {"Activate Cash", "Activate Credit"})
        Me.CmbDefaultCashCreditTin.Location = New System.Drawing.Point(180, 96)
        Me.CmbDefaultCashCreditTin.Name = "CmbDefaultCashCreditTin"
        Me.CmbDefaultCashCreditTin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbDefaultCashCreditTin.Size = New System.Drawing.Size(117, 22)
        Me.CmbDefaultCashCreditTin.TabIndex = 2
        Me.CmbDefaultCashCreditTin.Text = " "
        Me.ToolTip1.SetToolTip(Me.CmbDefaultCashCreditTin, "Select a Value.")
        Me.ChkTinDisFormat.AutoSize = True
        Me.ChkTinDisFormat.BackColor = System.Drawing.Color.Transparent
        Me.ChkTinDisFormat.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkTinDisFormat.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkTinDisFormat.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkTinDisFormat.Location = New System.Drawing.Point(361, 128)
        Me.ChkTinDisFormat.Name = "ChkTinDisFormat"
        Me.ChkTinDisFormat.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkTinDisFormat.Size = New System.Drawing.Size(183, 20)
        Me.ChkTinDisFormat.TabIndex = 9
        Me.ChkTinDisFormat.Text = "TransferIn Discount Format"
        Me.ToolTip1.SetToolTip(Me.ChkTinDisFormat, "Check or UnCheck.")
        Me.ChkTinDisFormat.UseVisualStyleBackColor = False
        Me.TxtTinDisFormat.AcceptsReturn = True
        Me.TxtTinDisFormat.BackColor = System.Drawing.SystemColors.Window
        Me.TxtTinDisFormat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTinDisFormat.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtTinDisFormat.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTinDisFormat.Location = New System.Drawing.Point(545, 129)
        Me.TxtTinDisFormat.MaxLength = 2
        Me.TxtTinDisFormat.Name = "TxtTinDisFormat"
        Me.TxtTinDisFormat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtTinDisFormat.Size = New System.Drawing.Size(93, 20)
        Me.TxtTinDisFormat.TabIndex = 10
        Me.TxtTinDisFormat.Text = " "
        Me.TxtTinDisFormat.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtTinDisFormat, "Enter Text or Value.")
        Me.ChkExportToExcelWithCompanyInfo.AutoSize = True
        Me.ChkExportToExcelWithCompanyInfo.BackColor = System.Drawing.Color.LawnGreen
        Me.ChkExportToExcelWithCompanyInfo.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkExportToExcelWithCompanyInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkExportToExcelWithCompanyInfo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkExportToExcelWithCompanyInfo.Location = New System.Drawing.Point(9, 221)
        Me.ChkExportToExcelWithCompanyInfo.Name = "ChkExportToExcelWithCompanyInfo"
        Me.ChkExportToExcelWithCompanyInfo.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkExportToExcelWithCompanyInfo.Size = New System.Drawing.Size(276, 20)
        Me.ChkExportToExcelWithCompanyInfo.TabIndex = 7
        Me.ChkExportToExcelWithCompanyInfo.Text = "Export To Excel With Company Information"
        Me.ToolTip1.SetToolTip(Me.ChkExportToExcelWithCompanyInfo, "Check or UnCheck.")
        Me.ChkExportToExcelWithCompanyInfo.UseVisualStyleBackColor = False
        Me.CmbVatReportState.BackColor = System.Drawing.SystemColors.Window
        Me.CmbVatReportState.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbVatReportState.DropDownWidth = 150
        Me.CmbVatReportState.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbVatReportState.Items.AddRange(New Object() {"Bihar", "Jharkhand", "Uttar Pradesh", "West Bengal", "Delhi", "Uttarakhand"})
        Me.CmbVatReportState.Location = New System.Drawing.Point(-120, 191)
        Me.CmbVatReportState.Name = "CmbVatReportState"
        Me.CmbVatReportState.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbVatReportState.Size = New System.Drawing.Size(115, 22)
        Me.CmbVatReportState.TabIndex = 323
        Me.CmbVatReportState.Text = " "
        Me.ToolTip1.SetToolTip(Me.CmbVatReportState, "Select a Value.")
        Me.CmbVatReportState.Visible = False
        Me.CmbDlNoChecking.BackColor = System.Drawing.SystemColors.Window
        Me.CmbDlNoChecking.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbDlNoChecking.DropDownWidth = 150
        Me.CmbDlNoChecking.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbDlNoChecking.Items.AddRange(New Object() {"No Restriction", "Allow After Message", "Restrict With DL Number"})
        Me.CmbDlNoChecking.Location = New System.Drawing.Point(352, 114)
        Me.CmbDlNoChecking.Name = "CmbDlNoChecking"
        Me.CmbDlNoChecking.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbDlNoChecking.Size = New System.Drawing.Size(192, 22)
        Me.CmbDlNoChecking.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.CmbDlNoChecking, "Select a Value.")
        Me.ChkCreditShowPartyMessage.AutoSize = True
        Me.ChkCreditShowPartyMessage.BackColor = System.Drawing.Color.Transparent
        Me.ChkCreditShowPartyMessage.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCreditShowPartyMessage.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkCreditShowPartyMessage.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCreditShowPartyMessage.Location = New System.Drawing.Point(6, 99)
        Me.ChkCreditShowPartyMessage.Name = "ChkCreditShowPartyMessage"
        Me.ChkCreditShowPartyMessage.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkCreditShowPartyMessage.Size = New System.Drawing.Size(324, 36)
        Me.ChkCreditShowPartyMessage.TabIndex = 3
        Me.ChkCreditShowPartyMessage.Text = "Show Party Message From Message And Remarks" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                      " &
    "             For Credit Entry"
        Me.ToolTip1.SetToolTip(Me.ChkCreditShowPartyMessage, "Check or UnCheck.")
        Me.ChkCreditShowPartyMessage.UseVisualStyleBackColor = False
        Me.ChkDebitShowPartyMessage.AutoSize = True
        Me.ChkDebitShowPartyMessage.BackColor = System.Drawing.Color.Transparent
        Me.ChkDebitShowPartyMessage.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkDebitShowPartyMessage.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkDebitShowPartyMessage.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkDebitShowPartyMessage.Location = New System.Drawing.Point(6, 137)
        Me.ChkDebitShowPartyMessage.Name = "ChkDebitShowPartyMessage"
        Me.ChkDebitShowPartyMessage.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkDebitShowPartyMessage.Size = New System.Drawing.Size(324, 36)
        Me.ChkDebitShowPartyMessage.TabIndex = 4
        Me.ChkDebitShowPartyMessage.Text = "Show Party Message From Message And Remarks" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "                                      " &
    "              For Debit Entry" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.ToolTip1.SetToolTip(Me.ChkDebitShowPartyMessage, "Check or UnCheck.")
        Me.ChkDebitShowPartyMessage.UseVisualStyleBackColor = False
        Me.ChkAutoOldCollection.AutoSize = True
        Me.ChkAutoOldCollection.BackColor = System.Drawing.Color.Transparent
        Me.ChkAutoOldCollection.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkAutoOldCollection.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkAutoOldCollection.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkAutoOldCollection.Location = New System.Drawing.Point(6, 173)
        Me.ChkAutoOldCollection.Name = "ChkAutoOldCollection"
        Me.ChkAutoOldCollection.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkAutoOldCollection.Size = New System.Drawing.Size(327, 36)
        Me.ChkAutoOldCollection.TabIndex = 5

    End Sub

End Class
