Partial Class Sk_FrmParaNew
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart7()
        Me.ChkAutoOldCollection.Text = "Adjustement Amount Zero With Auto Old Collection " & vbCrLf & "                       Option In Bill Wise Collection Entry"
        Me.ToolTip1.SetToolTip(Me.ChkAutoOldCollection, "Check or UnCheck.")
        Me.ChkAutoOldCollection.UseVisualStyleBackColor = False
        Me.ChkAutoVerifyStock.AutoSize = True
        Me.ChkAutoVerifyStock.BackColor = System.Drawing.Color.Transparent
        Me.ChkAutoVerifyStock.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkAutoVerifyStock.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkAutoVerifyStock.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkAutoVerifyStock.Location = New System.Drawing.Point(-140, 191)
        Me.ChkAutoVerifyStock.Name = "ChkAutoVerifyStock"
        Me.ChkAutoVerifyStock.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkAutoVerifyStock.Size = New System.Drawing.Size(128, 20)
        Me.ChkAutoVerifyStock.TabIndex = 314
        Me.ChkAutoVerifyStock.Text = "Auto Verify Stock"
        Me.ToolTip1.SetToolTip(Me.ChkAutoVerifyStock, "Check or UnCheck.")
        Me.ChkAutoVerifyStock.UseVisualStyleBackColor = False
        Me.ChkAutoVerifyStock.Visible = False
        Me.ChkShowSupplierOption.AutoSize = True
        Me.ChkShowSupplierOption.BackColor = System.Drawing.Color.Transparent
        Me.ChkShowSupplierOption.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkShowSupplierOption.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkShowSupplierOption.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkShowSupplierOption.Location = New System.Drawing.Point(-147, 209)
        Me.ChkShowSupplierOption.Name = "ChkShowSupplierOption"
        Me.ChkShowSupplierOption.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkShowSupplierOption.Size = New System.Drawing.Size(152, 20)
        Me.ChkShowSupplierOption.TabIndex = 315
        Me.ChkShowSupplierOption.Text = "Show Supplier Option"
        Me.ToolTip1.SetToolTip(Me.ChkShowSupplierOption, "Check or UnCheck.")
        Me.ChkShowSupplierOption.UseVisualStyleBackColor = False
        Me.ChkShowSupplierOption.Visible = False
        Me.CmbUseSeriesInOpening.BackColor = System.Drawing.SystemColors.Window
        Me.CmbUseSeriesInOpening.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbUseSeriesInOpening.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbUseSeriesInOpening.Items.AddRange(New Object() {"Donot Show BillSeries", "Show Message", "Show All BillSeries"})
        Me.CmbUseSeriesInOpening.Location = New System.Drawing.Point(-140, 218)
        Me.CmbUseSeriesInOpening.Name = "CmbUseSeriesInOpening"
        Me.CmbUseSeriesInOpening.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbUseSeriesInOpening.Size = New System.Drawing.Size(137, 22)
        Me.CmbUseSeriesInOpening.TabIndex = 316
        Me.CmbUseSeriesInOpening.Text = " "
        Me.ToolTip1.SetToolTip(Me.CmbUseSeriesInOpening, "Select The Currency Box.")
        Me.CmbUseSeriesInOpening.Visible = False
        Me.ChkShowPartyDetail.AutoSize = True
        Me.ChkShowPartyDetail.BackColor = System.Drawing.Color.Transparent
        Me.ChkShowPartyDetail.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkShowPartyDetail.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkShowPartyDetail.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkShowPartyDetail.Location = New System.Drawing.Point(-229, 246)
        Me.ChkShowPartyDetail.Name = "ChkShowPartyDetail"
        Me.ChkShowPartyDetail.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkShowPartyDetail.Size = New System.Drawing.Size(224, 20)
        Me.ChkShowPartyDetail.TabIndex = 319
        Me.ChkShowPartyDetail.Text = "Show Party Detail In Party Master"
        Me.ToolTip1.SetToolTip(Me.ChkShowPartyDetail, "Check or UnCheck.")
        Me.ChkShowPartyDetail.UseVisualStyleBackColor = False
        Me.ChkShowPartyDetail.Visible = False
        Me.ChkCPanelChart.AutoSize = True
        Me.ChkCPanelChart.BackColor = System.Drawing.Color.Transparent
        Me.ChkCPanelChart.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCPanelChart.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkCPanelChart.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCPanelChart.Location = New System.Drawing.Point(-108, 267)
        Me.ChkCPanelChart.Name = "ChkCPanelChart"
        Me.ChkCPanelChart.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkCPanelChart.Size = New System.Drawing.Size(100, 20)
        Me.ChkCPanelChart.TabIndex = 320
        Me.ChkCPanelChart.Text = "CPanelChart"
        Me.ToolTip1.SetToolTip(Me.ChkCPanelChart, "Check or UnCheck.")
        Me.ChkCPanelChart.UseVisualStyleBackColor = False
        Me.ChkCPanelChart.Visible = False
        Me.ChkCsWiseRplInOut.AutoSize = True
        Me.ChkCsWiseRplInOut.BackColor = System.Drawing.Color.Transparent
        Me.ChkCsWiseRplInOut.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCsWiseRplInOut.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkCsWiseRplInOut.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCsWiseRplInOut.Location = New System.Drawing.Point(6, 230)
        Me.ChkCsWiseRplInOut.Name = "ChkCsWiseRplInOut"
        Me.ChkCsWiseRplInOut.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkCsWiseRplInOut.Size = New System.Drawing.Size(221, 20)
        Me.ChkCsWiseRplInOut.TabIndex = 7
        Me.ChkCsWiseRplInOut.Text = "Company Supplier Wise RplInOut"
        Me.ToolTip1.SetToolTip(Me.ChkCsWiseRplInOut, "Check or UnCheck.")
        Me.ChkCsWiseRplInOut.UseVisualStyleBackColor = False
        Me.ChkShowQuotationSeries.AutoSize = True
        Me.ChkShowQuotationSeries.BackColor = System.Drawing.Color.Transparent
        Me.ChkShowQuotationSeries.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkShowQuotationSeries.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkShowQuotationSeries.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkShowQuotationSeries.Location = New System.Drawing.Point(6, 277)
        Me.ChkShowQuotationSeries.Name = "ChkShowQuotationSeries"
        Me.ChkShowQuotationSeries.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkShowQuotationSeries.Size = New System.Drawing.Size(234, 20)
        Me.ChkShowQuotationSeries.TabIndex = 9
        Me.ChkShowQuotationSeries.Text = "Show Quotation Series In Quotation"
        Me.ToolTip1.SetToolTip(Me.ChkShowQuotationSeries, "Check or UnCheck.")
        Me.ChkShowQuotationSeries.UseVisualStyleBackColor = False
        Me.ChkSaleOrderFvName.AutoSize = True
        Me.ChkSaleOrderFvName.BackColor = System.Drawing.Color.Transparent
        Me.ChkSaleOrderFvName.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkSaleOrderFvName.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkSaleOrderFvName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSaleOrderFvName.Location = New System.Drawing.Point(6, 255)
        Me.ChkSaleOrderFvName.Name = "ChkSaleOrderFvName"
        Me.ChkSaleOrderFvName.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkSaleOrderFvName.Size = New System.Drawing.Size(284, 20)
        Me.ChkSaleOrderFvName.TabIndex = 8
        Me.ChkSaleOrderFvName.Text = "Show Factory/Vehicle Name With SaleOrder"
        Me.ToolTip1.SetToolTip(Me.ChkSaleOrderFvName, "Check or UnCheck.")
        Me.ChkSaleOrderFvName.UseVisualStyleBackColor = False
        Me.ChkQuotSomeOptionHide.AutoSize = True
        Me.ChkQuotSomeOptionHide.BackColor = System.Drawing.Color.Transparent
        Me.ChkQuotSomeOptionHide.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkQuotSomeOptionHide.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkQuotSomeOptionHide.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkQuotSomeOptionHide.Location = New System.Drawing.Point(6, 299)
        Me.ChkQuotSomeOptionHide.Name = "ChkQuotSomeOptionHide"
        Me.ChkQuotSomeOptionHide.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkQuotSomeOptionHide.Size = New System.Drawing.Size(330, 20)
        Me.ChkQuotSomeOptionHide.TabIndex = 10
        Me.ChkQuotSomeOptionHide.Text = "Hide Quotation Additional Field Like lr No,lr Date Etc" & vbCrLf
        Me.ToolTip1.SetToolTip(Me.ChkQuotSomeOptionHide, "Check or UnCheck.")
        Me.ChkQuotSomeOptionHide.UseVisualStyleBackColor = False
        Me.ChkStockUpdatePrevYear.AutoSize = True
        Me.ChkStockUpdatePrevYear.BackColor = System.Drawing.Color.Transparent
        Me.ChkStockUpdatePrevYear.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkStockUpdatePrevYear.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkStockUpdatePrevYear.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkStockUpdatePrevYear.Location = New System.Drawing.Point(6, 321)
        Me.ChkStockUpdatePrevYear.Name = "ChkStockUpdatePrevYear"
        Me.ChkStockUpdatePrevYear.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkStockUpdatePrevYear.Size = New System.Drawing.Size(310, 36)
        Me.ChkStockUpdatePrevYear.TabIndex = 11
        Me.ChkStockUpdatePrevYear.Text = "Update Stock Rates Prevous Year During Repair " & vbCrLf & "                           " & _
            "                             Database"
        Me.ToolTip1.SetToolTip(Me.ChkStockUpdatePrevYear, "Check or UnCheck.")
        Me.ChkStockUpdatePrevYear.UseVisualStyleBackColor = False
        Me.ChkBillWiseColAmtZero.AutoSize = True
        Me.ChkBillWiseColAmtZero.BackColor = System.Drawing.Color.Transparent
        Me.ChkBillWiseColAmtZero.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkBillWiseColAmtZero.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkBillWiseColAmtZero.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkBillWiseColAmtZero.Location = New System.Drawing.Point(-252, 391)
        Me.ChkBillWiseColAmtZero.Name = "ChkBillWiseColAmtZero"
        Me.ChkBillWiseColAmtZero.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkBillWiseColAmtZero.Size = New System.Drawing.Size(247, 20)
        Me.ChkBillWiseColAmtZero.TabIndex = 326
        Me.ChkBillWiseColAmtZero.Text = "ColAmt Zero With Bill Wise Collection"
        Me.ToolTip1.SetToolTip(Me.ChkBillWiseColAmtZero, "Check or UnCheck.")
        Me.ChkBillWiseColAmtZero.UseVisualStyleBackColor = False
        Me.ChkBillWiseColAmtZero.Visible = False
        Me.ChkClearDuesInBillCol.AutoSize = True
        Me.ChkClearDuesInBillCol.BackColor = System.Drawing.Color.Transparent
        Me.ChkClearDuesInBillCol.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkClearDuesInBillCol.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkClearDuesInBillCol.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkClearDuesInBillCol.Location = New System.Drawing.Point(6, 208)
        Me.ChkClearDuesInBillCol.Name = "ChkClearDuesInBillCol"
        Me.ChkClearDuesInBillCol.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkClearDuesInBillCol.Size = New System.Drawing.Size(341, 20)
        Me.ChkClearDuesInBillCol.TabIndex = 6
        Me.ChkClearDuesInBillCol.Text = "Clear Dues In Bill Column In Bill Wise Collection Entry"
        Me.ToolTip1.SetToolTip(Me.ChkClearDuesInBillCol, "Check or UnCheck.")
        Me.ChkClearDuesInBillCol.UseVisualStyleBackColor = False
        Me.ChkCompanyOrderFormStyle.AutoSize = True
        Me.ChkCompanyOrderFormStyle.BackColor = System.Drawing.Color.Transparent
        Me.ChkCompanyOrderFormStyle.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCompanyOrderFormStyle.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkCompanyOrderFormStyle.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCompanyOrderFormStyle.Location = New System.Drawing.Point(5, 356)
        Me.ChkCompanyOrderFormStyle.Name = "ChkCompanyOrderFormStyle"
        Me.ChkCompanyOrderFormStyle.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkCompanyOrderFormStyle.Size = New System.Drawing.Size(186, 20)
        Me.ChkCompanyOrderFormStyle.TabIndex = 12
        Me.ChkCompanyOrderFormStyle.Text = "Purchase Order Form Style"
        Me.ToolTip1.SetToolTip(Me.ChkCompanyOrderFormStyle, "Check or UnCheck.")
        Me.ChkCompanyOrderFormStyle.UseVisualStyleBackColor = False
        Me.ChkTaxplanStyle.AutoSize = True
        Me.ChkTaxplanStyle.BackColor = System.Drawing.Color.Transparent
        Me.ChkTaxplanStyle.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkTaxplanStyle.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkTaxplanStyle.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkTaxplanStyle.Location = New System.Drawing.Point(5, 378)
        Me.ChkTaxplanStyle.Name = "ChkTaxplanStyle"
        Me.ChkTaxplanStyle.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkTaxplanStyle.Size = New System.Drawing.Size(231, 20)
        Me.ChkTaxplanStyle.TabIndex = 13
        Me.ChkTaxplanStyle.Text = "Quantity Wise Tax In Taxplan Entry"
        Me.ToolTip1.SetToolTip(Me.ChkTaxplanStyle, "Check or UnCheck.")
        Me.ChkTaxplanStyle.UseVisualStyleBackColor = False
        Me.ChkMenualEntSaleOrdNo.AutoSize = True
        Me.ChkMenualEntSaleOrdNo.BackColor = System.Drawing.Color.Transparent
        Me.ChkMenualEntSaleOrdNo.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkMenualEntSaleOrdNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkMenualEntSaleOrdNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkMenualEntSaleOrdNo.Location = New System.Drawing.Point(5, 399)
        Me.ChkMenualEntSaleOrdNo.Name = "ChkMenualEntSaleOrdNo"
        Me.ChkMenualEntSaleOrdNo.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkMenualEntSaleOrdNo.Size = New System.Drawing.Size(240, 20)
        Me.ChkMenualEntSaleOrdNo.TabIndex = 14
        Me.ChkMenualEntSaleOrdNo.Text = "Show Menual Entry No In Sale Order"
        Me.ToolTip1.SetToolTip(Me.ChkMenualEntSaleOrdNo, "Check or UnCheck.")
        Me.ChkMenualEntSaleOrdNo.UseVisualStyleBackColor = False
        Me.ChkSendMailStyle.AutoSize = True
        Me.ChkSendMailStyle.BackColor = System.Drawing.Color.Transparent
        Me.ChkSendMailStyle.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkSendMailStyle.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkSendMailStyle.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSendMailStyle.Location = New System.Drawing.Point(-119, 93)
        Me.ChkSendMailStyle.Name = "ChkSendMailStyle"
        Me.ChkSendMailStyle.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkSendMailStyle.Size = New System.Drawing.Size(119, 20)
        Me.ChkSendMailStyle.TabIndex = 332
        Me.ChkSendMailStyle.Text = "Send Mail Style"
        Me.ToolTip1.SetToolTip(Me.ChkSendMailStyle, "Check or UnCheck.")
        Me.ChkSendMailStyle.UseVisualStyleBackColor = False
        Me.ChkSendMailStyle.Visible = False
        Me.CmbManualOrderStyle.BackColor = System.Drawing.SystemColors.Window
        Me.CmbManualOrderStyle.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbManualOrderStyle.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbManualOrderStyle.Items.AddRange(New Object() {"No Restriction", "Alert Message And Allow", "Alert Message But Not Allow"})
        Me.CmbManualOrderStyle.Location = New System.Drawing.Point(346, 31)
        Me.CmbManualOrderStyle.Name = "CmbManualOrderStyle"
        Me.CmbManualOrderStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbManualOrderStyle.Size = New System.Drawing.Size(279, 22)
        Me.CmbManualOrderStyle.TabIndex = 15
        Me.CmbManualOrderStyle.Text = " "
        Me.ToolTip1.SetToolTip(Me.CmbManualOrderStyle, "Select The Manual Order Style.")
        Me.ChkOrdInPartyType.AutoSize = True
        Me.ChkOrdInPartyType.BackColor = System.Drawing.Color.Transparent
        Me.ChkOrdInPartyType.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkOrdInPartyType.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkOrdInPartyType.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkOrdInPartyType.Location = New System.Drawing.Point(346, 53)
        Me.ChkOrdInPartyType.Name = "ChkOrdInPartyType"
        Me.ChkOrdInPartyType.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkOrdInPartyType.Size = New System.Drawing.Size(139, 20)
        Me.ChkOrdInPartyType.TabIndex = 16
        Me.ChkOrdInPartyType.Text = "Order In Party Type"
        Me.ToolTip1.SetToolTip(Me.ChkOrdInPartyType, "Check or UnCheck.")
        Me.ChkOrdInPartyType.UseVisualStyleBackColor = False
        Me.CmbProductPnoStyle.BackColor = System.Drawing.SystemColors.Window
        Me.CmbProductPnoStyle.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbProductPnoStyle.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbProductPnoStyle.Items.AddRange(New Object() {"No Bar Activation", "Entry Of Bar Code Is Compulsory", "Barcode Will Auto Generated", "Customised Auto Bar Code Generation"})
        Me.CmbProductPnoStyle.Location = New System.Drawing.Point(352, 136)
        Me.CmbProductPnoStyle.Name = "CmbProductPnoStyle"
        Me.CmbProductPnoStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbProductPnoStyle.Size = New System.Drawing.Size(281, 22)
        Me.CmbProductPnoStyle.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.CmbProductPnoStyle, "Select The Product Pno  Style.")
        Me.TxtProductPnoStyle.AcceptsReturn = True
        Me.TxtProductPnoStyle.BackColor = System.Drawing.SystemColors.Window
        Me.TxtProductPnoStyle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtProductPnoStyle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtProductPnoStyle.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtProductPnoStyle.Location = New System.Drawing.Point(504, 158)
        Me.TxtProductPnoStyle.MaxLength = 20
        Me.TxtProductPnoStyle.Name = "TxtProductPnoStyle"
        Me.TxtProductPnoStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtProductPnoStyle.Size = New System.Drawing.Size(127, 20)
        Me.TxtProductPnoStyle.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.TxtProductPnoStyle, "Enter Text.")
        Me.ChkProductWtCaption.AutoSize = True
        Me.ChkProductWtCaption.BackColor = System.Drawing.Color.Transparent
        Me.ChkProductWtCaption.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkProductWtCaption.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkProductWtCaption.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkProductWtCaption.Location = New System.Drawing.Point(353, 268)
        Me.ChkProductWtCaption.Name = "ChkProductWtCaption"
        Me.ChkProductWtCaption.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkProductWtCaption.Size = New System.Drawing.Size(213, 20)
        Me.ChkProductWtCaption.TabIndex = 24
        Me.ChkProductWtCaption.Text = "Product Weight Caption Change"
        Me.ToolTip1.SetToolTip(Me.ChkProductWtCaption, "Check or UnCheck.")
        Me.ChkProductWtCaption.UseVisualStyleBackColor = False
        Me.TxtProductWtCaption.AcceptsReturn = True
        Me.TxtProductWtCaption.BackColor = System.Drawing.SystemColors.Window
        Me.TxtProductWtCaption.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtProductWtCaption.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtProductWtCaption.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtProductWtCaption.Location = New System.Drawing.Point(560, 268)
        Me.TxtProductWtCaption.MaxLength = 20
        Me.TxtProductWtCaption.Name = "TxtProductWtCaption"
        Me.TxtProductWtCaption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtProductWtCaption.Size = New System.Drawing.Size(129, 20)
        Me.TxtProductWtCaption.TabIndex = 25
        Me.ToolTip1.SetToolTip(Me.TxtProductWtCaption, "Enter Text.")
        Me.ChkProductWtFormat.AutoSize = True
        Me.ChkProductWtFormat.BackColor = System.Drawing.Color.Transparent
        Me.ChkProductWtFormat.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkProductWtFormat.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkProductWtFormat.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkProductWtFormat.Location = New System.Drawing.Point(353, 288)
        Me.ChkProductWtFormat.Name = "ChkProductWtFormat"
        Me.ChkProductWtFormat.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkProductWtFormat.Size = New System.Drawing.Size(162, 20)
        Me.ChkProductWtFormat.TabIndex = 26
        Me.ChkProductWtFormat.Text = "Product Weight Format"
        Me.ToolTip1.SetToolTip(Me.ChkProductWtFormat, "Check or UnCheck.")
        Me.ChkProductWtFormat.UseVisualStyleBackColor = False
        Me.ChkProductCsFormat.AutoSize = True
        Me.ChkProductCsFormat.BackColor = System.Drawing.Color.Transparent
        Me.ChkProductCsFormat.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkProductCsFormat.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkProductCsFormat.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkProductCsFormat.Location = New System.Drawing.Point(354, 310)
        Me.ChkProductCsFormat.Name = "ChkProductCsFormat"
        Me.ChkProductCsFormat.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkProductCsFormat.Size = New System.Drawing.Size(234, 20)
        Me.ChkProductCsFormat.TabIndex = 27
        Me.ChkProductCsFormat.Text = "Product Cs Point Format In Product"
        Me.ToolTip1.SetToolTip(Me.ChkProductCsFormat, "Check or UnCheck.")
        Me.ChkProductCsFormat.UseVisualStyleBackColor = False
        Me.ChkUpdateExistBatch.AutoSize = True
        Me.ChkUpdateExistBatch.BackColor = System.Drawing.Color.Transparent
        Me.ChkUpdateExistBatch.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkUpdateExistBatch.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkUpdateExistBatch.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkUpdateExistBatch.Location = New System.Drawing.Point(354, 332)
        Me.ChkUpdateExistBatch.Name = "ChkUpdateExistBatch"
        Me.ChkUpdateExistBatch.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkUpdateExistBatch.Size = New System.Drawing.Size(203, 20)
        Me.ChkUpdateExistBatch.TabIndex = 28
        Me.ChkUpdateExistBatch.Text = "Update Exist Batch In Product"
        Me.ToolTip1.SetToolTip(Me.ChkUpdateExistBatch, "Check or UnCheck.")
        Me.ChkUpdateExistBatch.UseVisualStyleBackColor = False
        Me.ChkUseBalanceQty.AutoSize = True
        Me.ChkUseBalanceQty.BackColor = System.Drawing.Color.Transparent
        Me.ChkUseBalanceQty.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkUseBalanceQty.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkUseBalanceQty.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkUseBalanceQty.Location = New System.Drawing.Point(354, 353)
        Me.ChkUseBalanceQty.Name = "ChkUseBalanceQty"
        Me.ChkUseBalanceQty.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkUseBalanceQty.Size = New System.Drawing.Size(230, 20)
        Me.ChkUseBalanceQty.TabIndex = 29
        Me.ChkUseBalanceQty.Text = "Use Balance Qty In Replace In-Out"
        Me.ToolTip1.SetToolTip(Me.ChkUseBalanceQty, "Check or UnCheck.")
        Me.ChkUseBalanceQty.UseVisualStyleBackColor = False
        Me.ChkDeleteAllStockEntry.AutoSize = True
        Me.ChkDeleteAllStockEntry.BackColor = System.Drawing.Color.Transparent
        Me.ChkDeleteAllStockEntry.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkDeleteAllStockEntry.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkDeleteAllStockEntry.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkDeleteAllStockEntry.Location = New System.Drawing.Point(354, 374)
        Me.ChkDeleteAllStockEntry.Name = "ChkDeleteAllStockEntry"
        Me.ChkDeleteAllStockEntry.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkDeleteAllStockEntry.Size = New System.Drawing.Size(239, 20)
        Me.ChkDeleteAllStockEntry.TabIndex = 30
        Me.ChkDeleteAllStockEntry.Text = "Delete All Stock Entry UnTransacted"
        Me.ToolTip1.SetToolTip(Me.ChkDeleteAllStockEntry, "Check or UnCheck.")
        Me.ChkDeleteAllStockEntry.UseVisualStyleBackColor = False
        Me.ChkShowStockFldForECom.AutoSize = True
        Me.ChkShowStockFldForECom.BackColor = System.Drawing.Color.Transparent
        Me.ChkShowStockFldForECom.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkShowStockFldForECom.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkShowStockFldForECom.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkShowStockFldForECom.Location = New System.Drawing.Point(354, 395)
        Me.ChkShowStockFldForECom.Name = "ChkShowStockFldForECom"
        Me.ChkShowStockFldForECom.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkShowStockFldForECom.Size = New System.Drawing.Size(239, 20)
        Me.ChkShowStockFldForECom.TabIndex = 31
        Me.ChkShowStockFldForECom.Text = "Show Stock Fields For E Commerce"
        Me.ToolTip1.SetToolTip(Me.ChkShowStockFldForECom, "Check or UnCheck.")
        Me.ChkShowStockFldForECom.UseVisualStyleBackColor = False
        Me.TxtShowStockFldForECom.AcceptsReturn = True
        Me.TxtShowStockFldForECom.BackColor = System.Drawing.SystemColors.Window
        Me.TxtShowStockFldForECom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtShowStockFldForECom.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtShowStockFldForECom.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtShowStockFldForECom.Location = New System.Drawing.Point(587, 395)
        Me.TxtShowStockFldForECom.MaxLength = 20
        Me.TxtShowStockFldForECom.Name = "TxtShowStockFldForECom"
        Me.TxtShowStockFldForECom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtShowStockFldForECom.Size = New System.Drawing.Size(102, 20)
        Me.TxtShowStockFldForECom.TabIndex = 32
        Me.ToolTip1.SetToolTip(Me.TxtShowStockFldForECom, "Enter Text.")
        Me.ChkLessQtyOnBkgExp.AutoSize = True
        Me.ChkLessQtyOnBkgExp.BackColor = System.Drawing.Color.Transparent
        Me.ChkLessQtyOnBkgExp.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkLessQtyOnBkgExp.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkLessQtyOnBkgExp.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkLessQtyOnBkgExp.Location = New System.Drawing.Point(691, 79)
        Me.ChkLessQtyOnBkgExp.Name = "ChkLessQtyOnBkgExp"
        Me.ChkLessQtyOnBkgExp.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkLessQtyOnBkgExp.Size = New System.Drawing.Size(301, 20)
        Me.ChkLessQtyOnBkgExp.TabIndex = 37
        Me.ChkLessQtyOnBkgExp.Text = "Less Qty On Breakage Expiry With Debit Entry"
        Me.ToolTip1.SetToolTip(Me.ChkLessQtyOnBkgExp, "Check or UnCheck.")
        Me.ChkLessQtyOnBkgExp.UseVisualStyleBackColor = False
        Me.ChkLooseProduct.AutoSize = True
        Me.ChkLooseProduct.BackColor = System.Drawing.Color.Transparent
        Me.ChkLooseProduct.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkLooseProduct.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkLooseProduct.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkLooseProduct.Location = New System.Drawing.Point(353, 415)
        Me.ChkLooseProduct.Name = "ChkLooseProduct"
        Me.ChkLooseProduct.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkLooseProduct.Size = New System.Drawing.Size(111, 20)
        Me.ChkLooseProduct.TabIndex = 33
        Me.ChkLooseProduct.Text = "Loose Product"
        Me.ToolTip1.SetToolTip(Me.ChkLooseProduct, "Check or UnCheck.")
        Me.ChkLooseProduct.UseVisualStyleBackColor = False
        Me.ChkSaleOrderBatch.AutoSize = True
        Me.ChkSaleOrderBatch.BackColor = System.Drawing.Color.Transparent
        Me.ChkSaleOrderBatch.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkSaleOrderBatch.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkSaleOrderBatch.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSaleOrderBatch.Location = New System.Drawing.Point(691, 11)
        Me.ChkSaleOrderBatch.Name = "ChkSaleOrderBatch"
        Me.ChkSaleOrderBatch.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkSaleOrderBatch.Size = New System.Drawing.Size(161, 20)
        Me.ChkSaleOrderBatch.TabIndex = 34
        Me.ChkSaleOrderBatch.Text = "Batch Wise Sale Order"
        Me.ToolTip1.SetToolTip(Me.ChkSaleOrderBatch, "Check or UnCheck.")
        Me.ChkSaleOrderBatch.UseVisualStyleBackColor = False
        Me.ChkShowProductDetail.AutoSize = True
        Me.ChkShowProductDetail.BackColor = System.Drawing.Color.Transparent
        Me.ChkShowProductDetail.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkShowProductDetail.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkShowProductDetail.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkShowProductDetail.Location = New System.Drawing.Point(691, 58)
        Me.ChkShowProductDetail.Name = "ChkShowProductDetail"
        Me.ChkShowProductDetail.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkShowProductDetail.Size = New System.Drawing.Size(252, 20)
        Me.ChkShowProductDetail.TabIndex = 36
        Me.ChkShowProductDetail.Text = "Show Product Detail In Product Master"
        Me.ToolTip1.SetToolTip(Me.ChkShowProductDetail, "Check or UnCheck.")
        Me.ChkShowProductDetail.UseVisualStyleBackColor = False
        Me.ChkCompanyOrderBatch.AutoSize = True
        Me.ChkCompanyOrderBatch.BackColor = System.Drawing.Color.Transparent
        Me.ChkCompanyOrderBatch.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCompanyOrderBatch.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkCompanyOrderBatch.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCompanyOrderBatch.Location = New System.Drawing.Point(691, 35)
        Me.ChkCompanyOrderBatch.Name = "ChkCompanyOrderBatch"
        Me.ChkCompanyOrderBatch.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkCompanyOrderBatch.Size = New System.Drawing.Size(190, 20)
        Me.ChkCompanyOrderBatch.TabIndex = 35
        Me.ChkCompanyOrderBatch.Text = "Purchase Order Batch Wise"
        Me.ToolTip1.SetToolTip(Me.ChkCompanyOrderBatch, "Check or UnCheck.")
        Me.ChkCompanyOrderBatch.UseVisualStyleBackColor = False
        Me.ChkNoStopCurTinToutTaxProd.AutoSize = True
        Me.ChkNoStopCurTinToutTaxProd.BackColor = System.Drawing.Color.Transparent
        Me.ChkNoStopCurTinToutTaxProd.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkNoStopCurTinToutTaxProd.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNoStopCurTinToutTaxProd.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkNoStopCurTinToutTaxProd.Location = New System.Drawing.Point(691, 101)
        Me.ChkNoStopCurTinToutTaxProd.Name = "ChkNoStopCurTinToutTaxProd"
        Me.ChkNoStopCurTinToutTaxProd.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkNoStopCurTinToutTaxProd.Size = New System.Drawing.Size(296, 20)
        Me.ChkNoStopCurTinToutTaxProd.TabIndex = 38
        Me.ChkNoStopCurTinToutTaxProd.Text = "No Stop CurSor Tin/Tout Tax Object In Prodcut"
        Me.ToolTip1.SetToolTip(Me.ChkNoStopCurTinToutTaxProd, "Check or UnCheck.")
        Me.ChkNoStopCurTinToutTaxProd.UseVisualStyleBackColor = False
        Me.ChkOpeningSchemeCheck.AutoSize = True
        Me.ChkOpeningSchemeCheck.BackColor = System.Drawing.Color.Transparent
        Me.ChkOpeningSchemeCheck.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkOpeningSchemeCheck.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkOpeningSchemeCheck.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkOpeningSchemeCheck.Location = New System.Drawing.Point(691, 124)
        Me.ChkOpeningSchemeCheck.Name = "ChkOpeningSchemeCheck"
        Me.ChkOpeningSchemeCheck.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkOpeningSchemeCheck.Size = New System.Drawing.Size(304, 20)
        Me.ChkOpeningSchemeCheck.TabIndex = 39
        Me.ChkOpeningSchemeCheck.Text = "Opening Scheme Check In Product/Stock Entry"
        Me.ToolTip1.SetToolTip(Me.ChkOpeningSchemeCheck, "Check or UnCheck.")
        Me.ChkOpeningSchemeCheck.UseVisualStyleBackColor = False
        Me.CmbCheckCreditQty.BackColor = System.Drawing.SystemColors.Window
        Me.CmbCheckCreditQty.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbCheckCreditQty.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCheckCreditQty.Items.AddRange(New Object() {"No Restriction", "Restriction On Sales Return QTY As Per Sale", "Alert On Sales Return QTY As Per Sale"})
        Me.CmbCheckCreditQty.Location = New System.Drawing.Point(694, 166)
        Me.CmbCheckCreditQty.Name = "CmbCheckCreditQty"
        Me.CmbCheckCreditQty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbCheckCreditQty.Size = New System.Drawing.Size(273, 22)
        Me.CmbCheckCreditQty.TabIndex = 40
        Me.CmbCheckCreditQty.Text = " "
        Me.ToolTip1.SetToolTip(Me.CmbCheckCreditQty, "Select The Check Credit Qty With Credit Entry.")
        Me.ChkQuotationWithOutBatch.AutoSize = True
        Me.ChkQuotationWithOutBatch.BackColor = System.Drawing.Color.Transparent
        Me.ChkQuotationWithOutBatch.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkQuotationWithOutBatch.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkQuotationWithOutBatch.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkQuotationWithOutBatch.Location = New System.Drawing.Point(691, 190)
        Me.ChkQuotationWithOutBatch.Name = "ChkQuotationWithOutBatch"
        Me.ChkQuotationWithOutBatch.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkQuotationWithOutBatch.Size = New System.Drawing.Size(173, 20)
        Me.ChkQuotationWithOutBatch.TabIndex = 41
        Me.ChkQuotationWithOutBatch.Text = "Quotation WithOut Batch"
        Me.ToolTip1.SetToolTip(Me.ChkQuotationWithOutBatch, "Check or UnCheck.")
        Me.ChkQuotationWithOutBatch.UseVisualStyleBackColor = False
        Me.ChkBatchAndQtyLock.AutoSize = True
        Me.ChkBatchAndQtyLock.BackColor = System.Drawing.Color.Transparent
        Me.ChkBatchAndQtyLock.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkBatchAndQtyLock.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkBatchAndQtyLock.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkBatchAndQtyLock.Location = New System.Drawing.Point(692, 231)
        Me.ChkBatchAndQtyLock.Name = "ChkBatchAndQtyLock"
        Me.ChkBatchAndQtyLock.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkBatchAndQtyLock.Size = New System.Drawing.Size(252, 36)
        Me.ChkBatchAndQtyLock.TabIndex = 43
        Me.ChkBatchAndQtyLock.Text = "Batch And Qty Lock In Case Of Modify" & vbCrLf & "                                  Pr" & _
            "oduct Master"
        Me.ToolTip1.SetToolTip(Me.ChkBatchAndQtyLock, "Check or UnCheck.")
        Me.ChkBatchAndQtyLock.UseVisualStyleBackColor = False
        Me.CmbAllowDupBreakeProd.BackColor = System.Drawing.SystemColors.Window
        Me.CmbAllowDupBreakeProd.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbAllowDupBreakeProd.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbAllowDupBreakeProd.Items.AddRange(New Object() {"No Restriction", "Allow After Message", "Restrict With No Duplicate Product"})
        Me.CmbAllowDupBreakeProd.Location = New System.Drawing.Point(694, 289)
        Me.CmbAllowDupBreakeProd.Name = "CmbAllowDupBreakeProd"
        Me.CmbAllowDupBreakeProd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbAllowDupBreakeProd.Size = New System.Drawing.Size(273, 22)
        Me.CmbAllowDupBreakeProd.TabIndex = 44
        Me.CmbAllowDupBreakeProd.Text = " "
        Me.ToolTip1.SetToolTip(Me.CmbAllowDupBreakeProd, "Select The Check Credit Qty With Credit Entry.")
        Me.ChkOrdToSaleFreeSep.AutoSize = True
        Me.ChkOrdToSaleFreeSep.BackColor = System.Drawing.Color.Transparent
        Me.ChkOrdToSaleFreeSep.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkOrdToSaleFreeSep.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkOrdToSaleFreeSep.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkOrdToSaleFreeSep.Location = New System.Drawing.Point(1007, 316)
        Me.ChkOrdToSaleFreeSep.Name = "ChkOrdToSaleFreeSep"
        Me.ChkOrdToSaleFreeSep.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkOrdToSaleFreeSep.Size = New System.Drawing.Size(245, 20)
        Me.ChkOrdToSaleFreeSep.TabIndex = 365
        Me.ChkOrdToSaleFreeSep.Text = "Order To Sale Free Separate Quantity"
        Me.ToolTip1.SetToolTip(Me.ChkOrdToSaleFreeSep, "Check or UnCheck.")
        Me.ChkOrdToSaleFreeSep.UseVisualStyleBackColor = False
        Me.ChkOrdToSaleFreeSep.Visible = False
        Me.ChkSaveReciptWithOutAdj.AutoSize = True
        Me.ChkSaveReciptWithOutAdj.BackColor = System.Drawing.Color.Transparent
        Me.ChkSaveReciptWithOutAdj.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkSaveReciptWithOutAdj.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkSaveReciptWithOutAdj.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSaveReciptWithOutAdj.Location = New System.Drawing.Point(1006, 24)
        Me.ChkSaveReciptWithOutAdj.Name = "ChkSaveReciptWithOutAdj"
        Me.ChkSaveReciptWithOutAdj.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkSaveReciptWithOutAdj.Size = New System.Drawing.Size(194, 20)
        Me.ChkSaveReciptWithOutAdj.TabIndex = 362
        Me.ChkSaveReciptWithOutAdj.Text = "Not Save Recipt WithOut Adj"
        Me.ToolTip1.SetToolTip(Me.ChkSaveReciptWithOutAdj, "Check or UnCheck.")
        Me.ChkSaveReciptWithOutAdj.UseVisualStyleBackColor = False
        Me.ChkSaveReciptWithOutAdj.Visible = False
        Me.ChkRestrictMoneyWithOutAdj.AutoSize = True
        Me.ChkRestrictMoneyWithOutAdj.BackColor = System.Drawing.Color.Transparent
        Me.ChkRestrictMoneyWithOutAdj.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkRestrictMoneyWithOutAdj.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkRestrictMoneyWithOutAdj.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkRestrictMoneyWithOutAdj.Location = New System.Drawing.Point(363, 31)
        Me.ChkRestrictMoneyWithOutAdj.Name = "ChkRestrictMoneyWithOutAdj"
        Me.ChkRestrictMoneyWithOutAdj.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkRestrictMoneyWithOutAdj.Size = New System.Drawing.Size(228, 20)
        Me.ChkRestrictMoneyWithOutAdj.TabIndex = 2
        Me.ChkRestrictMoneyWithOutAdj.Text = "Restrict Entry WithOut Adjustment"
        Me.ToolTip1.SetToolTip(Me.ChkRestrictMoneyWithOutAdj, "Check or UnCheck.")
        Me.ChkRestrictMoneyWithOutAdj.UseVisualStyleBackColor = False
        Me.ChkUseTimeMrt.AutoSize = True
        Me.ChkUseTimeMrt.BackColor = System.Drawing.Color.Transparent
        Me.ChkUseTimeMrt.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkUseTimeMrt.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkUseTimeMrt.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkUseTimeMrt.Location = New System.Drawing.Point(363, 51)
        Me.ChkUseTimeMrt.Name = "ChkUseTimeMrt"
        Me.ChkUseTimeMrt.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkUseTimeMrt.Size = New System.Drawing.Size(187, 20)
        Me.ChkUseTimeMrt.TabIndex = 3
        Me.ChkUseTimeMrt.Text = "Use Time In Money Reciept"
        Me.ToolTip1.SetToolTip(Me.ChkUseTimeMrt, "Check or UnCheck.")
        Me.ChkUseTimeMrt.UseVisualStyleBackColor = False
        Me.TxtFrequentMenuMax.AcceptsReturn = True
        Me.TxtFrequentMenuMax.BackColor = System.Drawing.SystemColors.Window
        Me.TxtFrequentMenuMax.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtFrequentMenuMax.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtFrequentMenuMax.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFrequentMenuMax.Location = New System.Drawing.Point(251, 241)
        Me.TxtFrequentMenuMax.MaxLength = 10
        Me.TxtFrequentMenuMax.Name = "TxtFrequentMenuMax"
        Me.TxtFrequentMenuMax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtFrequentMenuMax.Size = New System.Drawing.Size(30, 20)
        Me.TxtFrequentMenuMax.TabIndex = 9
        Me.TxtFrequentMenuMax.Text = " 10"
        Me.ToolTip1.SetToolTip(Me.TxtFrequentMenuMax, "Enter Text.")
        Me.TxtDefaultPrintSet.AcceptsReturn = True
        Me.TxtDefaultPrintSet.BackColor = System.Drawing.SystemColors.Window
        Me.TxtDefaultPrintSet.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtDefaultPrintSet.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDefaultPrintSet.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDefaultPrintSet.Location = New System.Drawing.Point(192, 251)
        Me.TxtDefaultPrintSet.MaxLength = 20
        Me.TxtDefaultPrintSet.Name = "TxtDefaultPrintSet"
        Me.TxtDefaultPrintSet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtDefaultPrintSet.Size = New System.Drawing.Size(96, 20)
        Me.TxtDefaultPrintSet.TabIndex = 8
        Me.TxtDefaultPrintSet.Text = " "
        Me.ToolTip1.SetToolTip(Me.TxtDefaultPrintSet, "Enter Text.")
        Me.CmbMultiDiscount.BackColor = System.Drawing.Color.White
        Me.CmbMultiDiscount.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbMultiDiscount.DropDownWidth = 200
        Me.CmbMultiDiscount.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbMultiDiscount.Items.AddRange(New Object() {"No Activation", "Use 2 Discount", "Use 3 Discount", "Use 4 Discount"})
        Me.CmbMultiDiscount.Location = New System.Drawing.Point(134, 295)
        Me.CmbMultiDiscount.Name = "CmbMultiDiscount"
        Me.CmbMultiDiscount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbMultiDiscount.Size = New System.Drawing.Size(146, 22)
        Me.CmbMultiDiscount.TabIndex = 11
        Me.CmbMultiDiscount.Text = " "
        Me.ToolTip1.SetToolTip(Me.CmbMultiDiscount, "Select a Value.")
        Me.ChkUsePartydetail.AutoSize = True
        Me.ChkUsePartydetail.BackColor = System.Drawing.Color.LawnGreen
        Me.ChkUsePartydetail.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkUsePartydetail.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkUsePartydetail.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkUsePartydetail.Location = New System.Drawing.Point(335, 152)
        Me.ChkUsePartydetail.Name = "ChkUsePartydetail"
        Me.ChkUsePartydetail.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkUsePartydetail.Size = New System.Drawing.Size(291, 36)
        Me.ChkUsePartydetail.TabIndex = 20
        Me.ChkUsePartydetail.Text = "Use Activate Party Tax And Other Information " & vbCrLf & "                   From Party " & _
            "Detail Not For Party"
        Me.ToolTip1.SetToolTip(Me.ChkUsePartydetail, "Check or UnCheck.")
        Me.ChkUsePartydetail.UseVisualStyleBackColor = False
        Me.ChkAutoSelectionVR.AutoSize = True
        Me.ChkAutoSelectionVR.BackColor = System.Drawing.Color.LawnGreen
        Me.ChkAutoSelectionVR.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkAutoSelectionVR.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkAutoSelectionVR.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkAutoSelectionVR.Location = New System.Drawing.Point(363, 96)
        Me.ChkAutoSelectionVR.Name = "ChkAutoSelectionVR"
        Me.ChkAutoSelectionVR.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkAutoSelectionVR.Size = New System.Drawing.Size(327, 20)
        Me.ChkAutoSelectionVR.TabIndex = 5
        Me.ChkAutoSelectionVR.Text = "Auto Selection Credit Account Side Type In Voucher"
        Me.ToolTip1.SetToolTip(Me.ChkAutoSelectionVR, "Check or UnCheck.")
        Me.ChkAutoSelectionVR.UseVisualStyleBackColor = False
        Me.ChkAutoAdjustment.AutoSize = True
        Me.ChkAutoAdjustment.BackColor = System.Drawing.Color.LawnGreen
        Me.ChkAutoAdjustment.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkAutoAdjustment.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkAutoAdjustment.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkAutoAdjustment.Location = New System.Drawing.Point(363, 119)
        Me.ChkAutoAdjustment.Name = "ChkAutoAdjustment"
        Me.ChkAutoAdjustment.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkAutoAdjustment.Size = New System.Drawing.Size(274, 20)
        Me.ChkAutoAdjustment.TabIndex = 6
        Me.ChkAutoAdjustment.Text = "Auto Adjustment Of Bills In Money Receipt"
        Me.ToolTip1.SetToolTip(Me.ChkAutoAdjustment, "Check or UnCheck.")
        Me.ChkAutoAdjustment.UseVisualStyleBackColor = False
        Me.ChkAutoSelectionMR.AutoSize = True
        Me.ChkAutoSelectionMR.BackColor = System.Drawing.Color.LawnGreen
        Me.ChkAutoSelectionMR.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkAutoSelectionMR.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkAutoSelectionMR.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkAutoSelectionMR.Location = New System.Drawing.Point(363, 73)
        Me.ChkAutoSelectionMR.Name = "ChkAutoSelectionMR"
        Me.ChkAutoSelectionMR.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkAutoSelectionMR.Size = New System.Drawing.Size(363, 20)
        Me.ChkAutoSelectionMR.TabIndex = 4
        Me.ChkAutoSelectionMR.Text = "Auto Selection Debit Account Side Type In Money Receipt"
        Me.ToolTip1.SetToolTip(Me.ChkAutoSelectionMR, "Check or UnCheck.")
        Me.ChkAutoSelectionMR.UseVisualStyleBackColor = False
        Me.ChkGodNegative.AutoSize = True
        Me.ChkGodNegative.BackColor = System.Drawing.Color.LawnGreen
        Me.ChkGodNegative.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkGodNegative.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkGodNegative.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkGodNegative.Location = New System.Drawing.Point(665, 323)
        Me.ChkGodNegative.Name = "ChkGodNegative"
        Me.ChkGodNegative.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkGodNegative.Size = New System.Drawing.Size(214, 20)
        Me.ChkGodNegative.TabIndex = 39
        Me.ChkGodNegative.Text = "Allow Negative Stock in Godown"
        Me.ToolTip1.SetToolTip(Me.ChkGodNegative, "Check or UnCheck.")
        Me.ChkGodNegative.UseVisualStyleBackColor = False
        Me.ChkCheckAppChar.AutoSize = True
        Me.ChkCheckAppChar.BackColor = System.Drawing.Color.Transparent
        Me.ChkCheckAppChar.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCheckAppChar.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkCheckAppChar.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCheckAppChar.Location = New System.Drawing.Point(6, 56)
        Me.ChkCheckAppChar.Name = "ChkCheckAppChar"
    End Sub

#End Region
End Class
