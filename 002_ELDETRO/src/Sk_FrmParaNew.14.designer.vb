Partial Class Sk_FrmParaNew
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart8()
        Me.ChkCheckAppChar.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkCheckAppChar.Size = New System.Drawing.Size(343, 20)
        Me.ChkCheckAppChar.TabIndex = 1
        Me.ChkCheckAppChar.Text = "Check Batch Character In Sale Challan For Conversion"
        Me.ToolTip1.SetToolTip(Me.ChkCheckAppChar, "Check or UnCheck.")
        Me.ChkCheckAppChar.UseVisualStyleBackColor = False
        Me.ChkUsePoldari.AutoSize = True
        Me.ChkUsePoldari.BackColor = System.Drawing.Color.Transparent
        Me.ChkUsePoldari.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkUsePoldari.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkUsePoldari.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkUsePoldari.Location = New System.Drawing.Point(696, 316)
        Me.ChkUsePoldari.Name = "ChkUsePoldari"
        Me.ChkUsePoldari.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkUsePoldari.Size = New System.Drawing.Size(221, 20)
        Me.ChkUsePoldari.TabIndex = 45
        Me.ChkUsePoldari.Text = "Use Product Wise Poldari In Sale"
        Me.ToolTip1.SetToolTip(Me.ChkUsePoldari, "Check or UnCheck.")
        Me.ChkUsePoldari.UseVisualStyleBackColor = False
        Me.ChkMrpChangeOnScheme.AutoSize = True
        Me.ChkMrpChangeOnScheme.BackColor = System.Drawing.Color.Transparent
        Me.ChkMrpChangeOnScheme.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkMrpChangeOnScheme.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkMrpChangeOnScheme.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkMrpChangeOnScheme.Location = New System.Drawing.Point(321, 106)
        Me.ChkMrpChangeOnScheme.Name = "ChkMrpChangeOnScheme"
        Me.ChkMrpChangeOnScheme.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkMrpChangeOnScheme.Size = New System.Drawing.Size(227, 20)
        Me.ChkMrpChangeOnScheme.TabIndex = 17
        Me.ChkMrpChangeOnScheme.Text = "Change Mrp According To Scheme"
        Me.ToolTip1.SetToolTip(Me.ChkMrpChangeOnScheme, "Check or UnCheck.")
        Me.ChkMrpChangeOnScheme.UseVisualStyleBackColor = False
        Me.TxtPvtMarkAuto.AcceptsReturn = True
        Me.TxtPvtMarkAuto.BackColor = System.Drawing.SystemColors.Window
        Me.TxtPvtMarkAuto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPvtMarkAuto.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPvtMarkAuto.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPvtMarkAuto.Location = New System.Drawing.Point(468, 71)
        Me.TxtPvtMarkAuto.MaxLength = 2
        Me.TxtPvtMarkAuto.Name = "TxtPvtMarkAuto"
        Me.TxtPvtMarkAuto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPvtMarkAuto.Size = New System.Drawing.Size(86, 20)
        Me.TxtPvtMarkAuto.TabIndex = 17
        Me.TxtPvtMarkAuto.Text = " "
        Me.ToolTip1.SetToolTip(Me.TxtPvtMarkAuto, "Enter Text.")
        Me.ChkAppAutoConversion.AutoSize = True
        Me.ChkAppAutoConversion.BackColor = System.Drawing.Color.Transparent
        Me.ChkAppAutoConversion.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkAppAutoConversion.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkAppAutoConversion.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkAppAutoConversion.Location = New System.Drawing.Point(6, 138)
        Me.ChkAppAutoConversion.Name = "ChkAppAutoConversion"
        Me.ChkAppAutoConversion.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkAppAutoConversion.Size = New System.Drawing.Size(230, 20)
        Me.ChkAppAutoConversion.TabIndex = 5
        Me.ChkAppAutoConversion.Text = "Allow Auto Conversion To Sale/Tout"
        Me.ToolTip1.SetToolTip(Me.ChkAppAutoConversion, "Check or UnCheck.")
        Me.ChkAppAutoConversion.UseVisualStyleBackColor = False
        Me.CmbTDistStock.BackColor = System.Drawing.SystemColors.Window
        Me.CmbTDistStock.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbTDistStock.DropDownWidth = 200
        Me.CmbTDistStock.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbTDistStock.Items.AddRange(New Object() {"Show All Batch With All Stock Fields", "Show All Batch", "Show Only Stock Batch", "Show All Batch With EntDate Asc", "Show Only Stock Batch With EntDate Asc", "Show All Batch With EntDate Desc", "Show Only Stock Batch With EntDate Desc", "Show All Batch With ExpDate Asc", "Show Only Stock Batch With ExpDate Asc", "Show All Batch Wise Asc Order", "Show Only Stock Batch Wise Asc Order", "Show All Without Expiry Batch", "Show Positive Stock Without Expiry"})
        Me.CmbTDistStock.Location = New System.Drawing.Point(809, 32)
        Me.CmbTDistStock.Name = "CmbTDistStock"
        Me.CmbTDistStock.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbTDistStock.Size = New System.Drawing.Size(182, 22)
        Me.CmbTDistStock.TabIndex = 25
        Me.ToolTip1.SetToolTip(Me.CmbTDistStock, "Select a Value.")
        Me.CmbDefaultCashCreditPur.BackColor = System.Drawing.SystemColors.Window
        Me.CmbDefaultCashCreditPur.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbDefaultCashCreditPur.DropDownWidth = 150
        Me.CmbDefaultCashCreditPur.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbDefaultCashCreditPur.Items.AddRange(New Object() {"Activate Cash", "Activate Credit"})
        Me.CmbDefaultCashCreditPur.Location = New System.Drawing.Point(179, 135)
        Me.CmbDefaultCashCreditPur.Name = "CmbDefaultCashCreditPur"
        Me.CmbDefaultCashCreditPur.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbDefaultCashCreditPur.Size = New System.Drawing.Size(114, 22)
        Me.CmbDefaultCashCreditPur.TabIndex = 3
        Me.CmbDefaultCashCreditPur.Text = " "
        Me.ToolTip1.SetToolTip(Me.CmbDefaultCashCreditPur, "Select a Value.")
        Me.CmbRoundedValuePur.BackColor = System.Drawing.SystemColors.Window
        Me.CmbRoundedValuePur.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbRoundedValuePur.DropDownWidth = 150
        Me.CmbRoundedValuePur.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbRoundedValuePur.Items.AddRange(New Object() {"No Rounded", "Standard Rounded", "Upper Value Rounded"})
        Me.CmbRoundedValuePur.Location = New System.Drawing.Point(507, 162)
        Me.CmbRoundedValuePur.Name = "CmbRoundedValuePur"
        Me.CmbRoundedValuePur.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbRoundedValuePur.Size = New System.Drawing.Size(138, 22)
        Me.CmbRoundedValuePur.TabIndex = 11
        Me.CmbRoundedValuePur.Text = " "
        Me.ToolTip1.SetToolTip(Me.CmbRoundedValuePur, "Select a Value.")
        Me.ChkChallanAutoConversion.AutoSize = True
        Me.ChkChallanAutoConversion.BackColor = System.Drawing.Color.Transparent
        Me.ChkChallanAutoConversion.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkChallanAutoConversion.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkChallanAutoConversion.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkChallanAutoConversion.Location = New System.Drawing.Point(10, 34)
        Me.ChkChallanAutoConversion.Name = "ChkChallanAutoConversion"
        Me.ChkChallanAutoConversion.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkChallanAutoConversion.Size = New System.Drawing.Size(291, 20)
        Me.ChkChallanAutoConversion.TabIndex = 0
        Me.ChkChallanAutoConversion.Text = "Allow Auto Conversion To Purchase/TransferIn"
        Me.ToolTip1.SetToolTip(Me.ChkChallanAutoConversion, "Check or UnCheck.")
        Me.ChkChallanAutoConversion.UseVisualStyleBackColor = False
        Me.CmbProductOrder.BackColor = System.Drawing.SystemColors.Window
        Me.CmbProductOrder.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbProductOrder.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbProductOrder.Items.AddRange(New Object() {"Entered By User", "Sorting On Product Name", "Group By Product Print In Dos", "Godown Wise Product Print In Dos", "Rack Wise Product Print In Dos", "Company Wise Product Print In Dos", "Tax Wise Product Print In Dos", "Group Wise Product Print In Dos"})
        Me.CmbProductOrder.Location = New System.Drawing.Point(6, 305)
        Me.CmbProductOrder.Name = "CmbProductOrder"
        Me.CmbProductOrder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbProductOrder.Size = New System.Drawing.Size(282, 22)
        Me.CmbProductOrder.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.CmbProductOrder, "Select a Value.")
        Me.txtBatchPname.AcceptsReturn = True
        Me.txtBatchPname.BackColor = System.Drawing.SystemColors.Window
        Me.txtBatchPname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBatchPname.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBatchPname.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBatchPname.Location = New System.Drawing.Point(487, 44)
        Me.txtBatchPname.MaxLength = 20
        Me.txtBatchPname.Name = "txtBatchPname"
        Me.txtBatchPname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBatchPname.Size = New System.Drawing.Size(133, 20)
        Me.txtBatchPname.TabIndex = 17
        Me.txtBatchPname.Text = " "
        Me.ToolTip1.SetToolTip(Me.txtBatchPname, "Enter Text.")
        Me.TxtDefaultBatchSize.AcceptsReturn = True
        Me.TxtDefaultBatchSize.BackColor = System.Drawing.SystemColors.Window
        Me.TxtDefaultBatchSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtDefaultBatchSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDefaultBatchSize.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDefaultBatchSize.Location = New System.Drawing.Point(235, 332)
        Me.TxtDefaultBatchSize.MaxLength = 10
        Me.TxtDefaultBatchSize.Name = "TxtDefaultBatchSize"
        Me.TxtDefaultBatchSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtDefaultBatchSize.Size = New System.Drawing.Size(53, 20)
        Me.TxtDefaultBatchSize.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.TxtDefaultBatchSize, "Enter Text or Value.")
        Me.ChkShowAdjBillSalesWise.AutoSize = True
        Me.ChkShowAdjBillSalesWise.BackColor = System.Drawing.Color.Transparent
        Me.ChkShowAdjBillSalesWise.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkShowAdjBillSalesWise.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkShowAdjBillSalesWise.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkShowAdjBillSalesWise.Location = New System.Drawing.Point(363, 140)
        Me.ChkShowAdjBillSalesWise.Name = "ChkShowAdjBillSalesWise"
        Me.ChkShowAdjBillSalesWise.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkShowAdjBillSalesWise.Size = New System.Drawing.Size(243, 20)
        Me.ChkShowAdjBillSalesWise.TabIndex = 7
        Me.ChkShowAdjBillSalesWise.Text = "Show Adustment Bill SalesMan Wise"
        Me.ToolTip1.SetToolTip(Me.ChkShowAdjBillSalesWise, "Check or UnCheck.")
        Me.ChkShowAdjBillSalesWise.UseVisualStyleBackColor = False
        Me.ChkShowPrevAdjJournal.AutoSize = True
        Me.ChkShowPrevAdjJournal.BackColor = System.Drawing.Color.Transparent
        Me.ChkShowPrevAdjJournal.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkShowPrevAdjJournal.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkShowPrevAdjJournal.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkShowPrevAdjJournal.Location = New System.Drawing.Point(363, 161)
        Me.ChkShowPrevAdjJournal.Name = "ChkShowPrevAdjJournal"
        Me.ChkShowPrevAdjJournal.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkShowPrevAdjJournal.Size = New System.Drawing.Size(208, 20)
        Me.ChkShowPrevAdjJournal.TabIndex = 8
        Me.ChkShowPrevAdjJournal.Text = "Show Previous Adjment Journal"
        Me.ToolTip1.SetToolTip(Me.ChkShowPrevAdjJournal, "Check or UnCheck.")
        Me.ChkShowPrevAdjJournal.UseVisualStyleBackColor = False
        Me.ChkShowMfgDatePur.AutoSize = True
        Me.ChkShowMfgDatePur.BackColor = System.Drawing.Color.Transparent
        Me.ChkShowMfgDatePur.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkShowMfgDatePur.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkShowMfgDatePur.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkShowMfgDatePur.Location = New System.Drawing.Point(355, 282)
        Me.ChkShowMfgDatePur.Name = "ChkShowMfgDatePur"
        Me.ChkShowMfgDatePur.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkShowMfgDatePur.Size = New System.Drawing.Size(115, 20)
        Me.ChkShowMfgDatePur.TabIndex = 16
        Me.ChkShowMfgDatePur.Text = "Show Mfg Date"
        Me.ToolTip1.SetToolTip(Me.ChkShowMfgDatePur, "Check or UnCheck.")
        Me.ChkShowMfgDatePur.UseVisualStyleBackColor = False
        Me.ChkMfg.AutoSize = True
        Me.ChkMfg.BackColor = System.Drawing.Color.Transparent
        Me.ChkMfg.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkMfg.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkMfg.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkMfg.Location = New System.Drawing.Point(354, 304)
        Me.ChkMfg.Name = "ChkMfg"
        Me.ChkMfg.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkMfg.Size = New System.Drawing.Size(285, 20)
        Me.ChkMfg.TabIndex = 17
        Me.ChkMfg.Text = "Mfg Name Hide/Show In Purchase/TransferIn"
        Me.ToolTip1.SetToolTip(Me.ChkMfg, "Check or UnCheck.")
        Me.ChkMfg.UseVisualStyleBackColor = False
        Me.CmbCurrentbal.BackColor = System.Drawing.SystemColors.Window
        Me.CmbCurrentbal.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbCurrentbal.DropDownWidth = 300
        Me.CmbCurrentbal.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCurrentbal.Items.AddRange(New Object() {"Do Not Show Current Balance", "Show Current Balance", "Show Current Balance If User Press Ctrl+W"})
        Me.CmbCurrentbal.Location = New System.Drawing.Point(4, 287)
        Me.CmbCurrentbal.Name = "CmbCurrentbal"
        Me.CmbCurrentbal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbCurrentbal.Size = New System.Drawing.Size(238, 22)
        Me.CmbCurrentbal.TabIndex = 7
        Me.CmbCurrentbal.Text = " "
        Me.ToolTip1.SetToolTip(Me.CmbCurrentbal, "Select a Value.")
        Me.CmbSalesPerson.BackColor = System.Drawing.SystemColors.Window
        Me.CmbSalesPerson.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbSalesPerson.DropDownWidth = 150
        Me.CmbSalesPerson.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbSalesPerson.Items.AddRange(New Object() {"Do Not Show SalesPerson", "Show Invoice Wise SalesPerson", "Show Item Wise SalesPerson"})
        Me.CmbSalesPerson.Location = New System.Drawing.Point(630, 248)
        Me.CmbSalesPerson.Name = "CmbSalesPerson"
        Me.CmbSalesPerson.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbSalesPerson.Size = New System.Drawing.Size(273, 22)
        Me.CmbSalesPerson.TabIndex = 27
        Me.CmbSalesPerson.Text = " "
        Me.ToolTip1.SetToolTip(Me.CmbSalesPerson, "Select a Value.")
        Me.CmbPmsAppSRateChange.BackColor = System.Drawing.Color.White
        Me.CmbPmsAppSRateChange.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbPmsAppSRateChange.DropDownWidth = 200
        Me.CmbPmsAppSRateChange.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbPmsAppSRateChange.Items.AddRange(New Object() {"Default", "For Rate Increase", "Rate Decrease"})
        Me.CmbPmsAppSRateChange.Location = New System.Drawing.Point(668, 386)
        Me.CmbPmsAppSRateChange.Name = "CmbDorlelioAppSRateChange"
        Me.CmbPmsAppSRateChange.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbPmsAppSRateChange.Size = New System.Drawing.Size(282, 22)
        Me.CmbPmsAppSRateChange.TabIndex = 40
        Me.CmbPmsAppSRateChange.Text = " "
        Me.ToolTip1.SetToolTip(Me.CmbPmsAppSRateChange, "Select a Value.")
        Me.ChkUseExpDateInDMY.AutoSize = True
        Me.ChkUseExpDateInDMY.BackColor = System.Drawing.Color.Transparent
        Me.ChkUseExpDateInDMY.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkUseExpDateInDMY.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkUseExpDateInDMY.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkUseExpDateInDMY.Location = New System.Drawing.Point(672, 409)
        Me.ChkUseExpDateInDMY.Name = "ChkUseExpDateInDMY"
        Me.ChkUseExpDateInDMY.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkUseExpDateInDMY.Size = New System.Drawing.Size(299, 20)
        Me.ChkUseExpDateInDMY.TabIndex = 41
        Me.ChkUseExpDateInDMY.Text = "For Use Expiry Date in (dd/MM/yyyy) Formate."
        Me.ToolTip1.SetToolTip(Me.ChkUseExpDateInDMY, "Check or UnCheck.")
        Me.ChkUseExpDateInDMY.UseVisualStyleBackColor = False
        Me.Cmbdistlockpur.BackColor = System.Drawing.SystemColors.Window
        Me.Cmbdistlockpur.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmbdistlockpur.DropDownWidth = 150
        Me.Cmbdistlockpur.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cmbdistlockpur.Items.AddRange(New Object() {"No Activation", "Use 2 Discount", "Use 3 Discount", "Use 4 Discount"})
        Me.Cmbdistlockpur.Location = New System.Drawing.Point(361, 344)
        Me.Cmbdistlockpur.Name = "Cmbdistlockpur"
        Me.Cmbdistlockpur.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmbdistlockpur.Size = New System.Drawing.Size(264, 22)
        Me.Cmbdistlockpur.TabIndex = 374
        Me.Cmbdistlockpur.Text = " "
        Me.ToolTip1.SetToolTip(Me.Cmbdistlockpur, "Select a Value.")
        Me.CmbMultiDiscConvCode.BackColor = System.Drawing.SystemColors.Window
        Me.CmbMultiDiscConvCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbMultiDiscConvCode.DropDownWidth = 150
        Me.CmbMultiDiscConvCode.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbMultiDiscConvCode.Items.AddRange(New Object() {"Calculate Discount Rupees/Quantity", "Calculate Discount Rupees", "Calculate Discount After Tax/Qty", "Calculate Discount After Tax."})
        Me.CmbMultiDiscConvCode.Location = New System.Drawing.Point(362, 390)
        Me.CmbMultiDiscConvCode.Name = "CmbMultiDiscConvCode"
        Me.CmbMultiDiscConvCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbMultiDiscConvCode.Size = New System.Drawing.Size(264, 22)
        Me.CmbMultiDiscConvCode.TabIndex = 376
        Me.CmbMultiDiscConvCode.Text = " "
        Me.ToolTip1.SetToolTip(Me.CmbMultiDiscConvCode, "Select a Value.")
        Me.Chkgstcreditlessregparty.AutoSize = True
        Me.Chkgstcreditlessregparty.BackColor = System.Drawing.Color.Transparent
        Me.Chkgstcreditlessregparty.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Chkgstcreditlessregparty.Checked = True
        Me.Chkgstcreditlessregparty.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Chkgstcreditlessregparty.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chkgstcreditlessregparty.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chkgstcreditlessregparty.Location = New System.Drawing.Point(9, 169)
        Me.Chkgstcreditlessregparty.Name = "Chkgstcreditlessregparty"
        Me.Chkgstcreditlessregparty.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Chkgstcreditlessregparty.Size = New System.Drawing.Size(252, 20)
        Me.Chkgstcreditlessregparty.TabIndex = 326
        Me.Chkgstcreditlessregparty.Text = "Gst Less Credit Not For Register Party"
        Me.ToolTip1.SetToolTip(Me.Chkgstcreditlessregparty, "Check or UnCheck.")
        Me.Chkgstcreditlessregparty.UseVisualStyleBackColor = False
        Me.Chkgstcreditlessunregparty.AutoSize = True
        Me.Chkgstcreditlessunregparty.BackColor = System.Drawing.Color.Transparent
        Me.Chkgstcreditlessunregparty.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Chkgstcreditlessunregparty.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chkgstcreditlessunregparty.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chkgstcreditlessunregparty.Location = New System.Drawing.Point(9, 188)
        Me.Chkgstcreditlessunregparty.Name = "Chkgstcreditlessunregparty"
        Me.Chkgstcreditlessunregparty.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Chkgstcreditlessunregparty.Size = New System.Drawing.Size(268, 20)
        Me.Chkgstcreditlessunregparty.TabIndex = 327
        Me.Chkgstcreditlessunregparty.Text = "Gst Less Credit Not For UnRegister Party"
        Me.ToolTip1.SetToolTip(Me.Chkgstcreditlessunregparty, "Check or UnCheck.")
        Me.Chkgstcreditlessunregparty.UseVisualStyleBackColor = False
        Me.CmbShowChargeWiseTax.BackColor = System.Drawing.SystemColors.Window
        Me.CmbShowChargeWiseTax.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbShowChargeWiseTax.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbShowChargeWiseTax.Items.AddRange(New Object() {"SaleRate Wise Tax", "Net Rate wise Tex", "SaleRate-Disc Wise Tex"})
        Me.CmbShowChargeWiseTax.Location = New System.Drawing.Point(716, 402)
        Me.CmbShowChargeWiseTax.Name = "CmbShowChargeWiseTax"
        Me.CmbShowChargeWiseTax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbShowChargeWiseTax.Size = New System.Drawing.Size(273, 22)
        Me.CmbShowChargeWiseTax.TabIndex = 371
        Me.CmbShowChargeWiseTax.Text = " "
        Me.ToolTip1.SetToolTip(Me.CmbShowChargeWiseTax, "Select The Check Credit Qty With Credit Entry.")
        Me.ChkDisplayAlertForHsnSac.AutoSize = True
        Me.ChkDisplayAlertForHsnSac.BackColor = System.Drawing.Color.Transparent
        Me.ChkDisplayAlertForHsnSac.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkDisplayAlertForHsnSac.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkDisplayAlertForHsnSac.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkDisplayAlertForHsnSac.Location = New System.Drawing.Point(249, 423)
        Me.ChkDisplayAlertForHsnSac.Name = "ChkDisplayAlertForHsnSac"
        Me.ChkDisplayAlertForHsnSac.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkDisplayAlertForHsnSac.Size = New System.Drawing.Size(162, 20)
        Me.ChkDisplayAlertForHsnSac.TabIndex = 369
        Me.ChkDisplayAlertForHsnSac.Text = "DisplayAlertForHsnSac"
        Me.ToolTip1.SetToolTip(Me.ChkDisplayAlertForHsnSac, "Check or UnCheck.")
        Me.ChkDisplayAlertForHsnSac.UseVisualStyleBackColor = False
        Me.CHKHEADQTRREQUIRED.AutoSize = True
        Me.CHKHEADQTRREQUIRED.BackColor = System.Drawing.Color.Transparent
        Me.CHKHEADQTRREQUIRED.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CHKHEADQTRREQUIRED.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHKHEADQTRREQUIRED.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHKHEADQTRREQUIRED.Location = New System.Drawing.Point(4, 419)
        Me.CHKHEADQTRREQUIRED.Name = "CHKHEADQTRREQUIRED"
        Me.CHKHEADQTRREQUIRED.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CHKHEADQTRREQUIRED.Size = New System.Drawing.Size(225, 20)
        Me.CHKHEADQTRREQUIRED.TabIndex = 373
        Me.CHKHEADQTRREQUIRED.Text = "Head Quarter Required With Party"
        Me.ToolTip1.SetToolTip(Me.CHKHEADQTRREQUIRED, "Check or UnCheck.")
        Me.CHKHEADQTRREQUIRED.UseVisualStyleBackColor = False
        Me.CmbCashBillingDisable.BackColor = System.Drawing.SystemColors.Window
        Me.CmbCashBillingDisable.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbCashBillingDisable.DropDownWidth = 150
        Me.CmbCashBillingDisable.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCashBillingDisable.Items.AddRange(New Object() {"Not Applicable", "In Sale", "In Tout", "In Sale & Tout"})
        Me.CmbCashBillingDisable.Location = New System.Drawing.Point(450, 257)
        Me.CmbCashBillingDisable.Name = "CmbCashBillingDisable"
        Me.CmbCashBillingDisable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbCashBillingDisable.Size = New System.Drawing.Size(158, 22)
        Me.CmbCashBillingDisable.TabIndex = 344
        Me.ToolTip1.SetToolTip(Me.CmbCashBillingDisable, "Select a Value.")
        Me.Frame16.BackColor = System.Drawing.SystemColors.Control
        Me.Frame16.Controls.Add(Me.Label5)
        Me.Frame16.Controls.Add(Me.Shape1)
        Me.Frame16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame16.Location = New System.Drawing.Point(5, 465)
        Me.Frame16.Name = "Frame16"
        Me.Frame16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame16.Size = New System.Drawing.Size(1003, 99)
        Me.Frame16.TabIndex = 291
        Me.Frame16.Text = "Frame16"
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(2, 2)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(991, 95)
        Me.Label5.TabIndex = 1
        Me.Shape1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Shape1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Shape1.Location = New System.Drawing.Point(0, 0)
        Me.Shape1.Name = "Shape1"
        Me.Shape1.Size = New System.Drawing.Size(997, 99)
        Me.Shape1.TabIndex = 293
        Me.Check1.BackColor = System.Drawing.SystemColors.Control
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check1.Location = New System.Drawing.Point(504, 498)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(17, 16)
        Me.Check1.TabIndex = 271
        Me.Check1.UseVisualStyleBackColor = False
        Me.Check1.Visible = False
        Me.Frame12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame12.Controls.Add(Me.cmdAcptPara)
        Me.Frame12.Controls.Add(Me.cmdRejPara)
        Me.Frame12.Controls.Add(Me.Button1)
        Me.Frame12.Location = New System.Drawing.Point(386, 558)
        Me.Frame12.Name = "Frame12"
        Me.Frame12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame12.Size = New System.Drawing.Size(293, 37)
        Me.Frame12.TabIndex = 1
        Me.Frame12.TabStop = False
        Me.Frame1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame1.Controls.Add(Me.SSTab1)
        Me.Frame1.Location = New System.Drawing.Point(3, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(1005, 479)
        Me.Frame1.TabIndex = 42
        Me.Frame1.TabStop = False
        Me.SSTab1.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage13)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage8)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage2)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage3)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage9)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage4)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage5)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage6)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage7)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage10)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage11)
        Me.SSTab1.ItemSize = New System.Drawing.Size(42, 18)
        Me.SSTab1.Location = New System.Drawing.Point(0, 2)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.Padding = New System.Drawing.Point(5, 3)
        Me.SSTab1.SelectedIndex = 1
        Me.SSTab1.Size = New System.Drawing.Size(1005, 469)
        Me.SSTab1.TabIndex = 0
        Me._SSTab1_TabPage0.Controls.Add(Me.Frame2)
        Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
        Me._SSTab1_TabPage0.Size = New System.Drawing.Size(997, 443)
        Me._SSTab1_TabPage0.TabIndex = 0
        Me._SSTab1_TabPage0.Text = "General"
        Me.Frame2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame2.Controls.Add(Me.ChkUseExpDateInDMY)
        Me.Frame2.Controls.Add(Me.Label119)
        Me.Frame2.Controls.Add(Me.CmbPmsAppSRateChange)
        Me.Frame2.Controls.Add(Me.Label118)
        Me.Frame2.Controls.Add(Me.txtBatchPname)
        Me.Frame2.Controls.Add(Me._Label30_2)
        Me.Frame2.Controls.Add(Me.ChkGodNegative)
        Me.Frame2.Controls.Add(Me.ChkUsePartydetail)
        Me.Frame2.Controls.Add(Me.CmbMultiDiscount)
        Me.Frame2.Controls.Add(Me.TxtFrequentMenuMax)
        Me.Frame2.Controls.Add(Me.Label102)
        Me.Frame2.Controls.Add(Me.CmbDecimalUpTo)
        Me.Frame2.Controls.Add(Me.ChkShowProdQty)
        Me.Frame2.Controls.Add(Me.ChkAdJustLock)
        Me.Frame2.Controls.Add(Me.ChkDisplayInfoBar)
        Me.Frame2.Controls.Add(Me.ChkUseSms)
        Me.Frame2.Controls.Add(Me.ChkFinalStockDelete)
        Me.Frame2.Controls.Add(Me.CmbCheckSaleFreeQty)
        Me.Frame2.Controls.Add(Me.Label44)
        Me.Frame2.Controls.Add(Me.CmbQtyDetailOnF2)
        Me.Frame2.Controls.Add(Me.Label41)
        Me.Frame2.Controls.Add(Me.ChkUpdatepackconversion)
        Me.Frame2.Controls.Add(Me.CmbCheckBatchPurDate)
        Me.Frame2.Controls.Add(Me.Label31)
        Me.Frame2.Controls.Add(Me.ChkShowProdSearchOpt)
        Me.Frame2.Controls.Add(Me.ChkShowCompanyWiseProduct)
        Me.Frame2.Controls.Add(Me.Label26)
        Me.Frame2.Controls.Add(Me.TxtProductColumnSize)
        Me.Frame2.Controls.Add(Me.ChkScheme)
        Me.Frame2.Controls.Add(Me.TxtCheckMaxInvOfParty)
        Me.Frame2.Controls.Add(Me.CmbCheckMaxInvOfParty)
        Me.Frame2.Controls.Add(Me.Label21)
        Me.Frame2.Controls.Add(Me.TxtPartyNameLength)
        Me.Frame2.Controls.Add(Me.ChkPartyNameLength)
        Me.Frame2.Controls.Add(Me.lblProduct)
        Me.Frame2.Controls.Add(Me.lblParty)
        Me.Frame2.Controls.Add(Me.lblMultiDiscount)
        Me.Frame2.Controls.Add(Me.ChkFrequentMenuMax)
        Me.Frame2.Controls.Add(Me.ChkShowSaleOtherInfo)
        Me.Frame2.Controls.Add(Me.ChkSaleFromShop)
        Me.Frame2.Controls.Add(Me.ChkUseIeMail)
        Me.Frame2.Controls.Add(Me.ChkUseMail)
        Me.Frame2.Controls.Add(Me.ChkUseMultiWindow)
        Me.Frame2.Controls.Add(Me.LblStock)
        Me.Frame2.Controls.Add(Me.TxtAutosyncTime)
        Me.Frame2.Controls.Add(Me.LblAutoSyncTime)
        Me.Frame2.Controls.Add(Me.ChkAllowECom)
        Me.Frame2.Controls.Add(Me.ChkAllowOrderApp)
        Me.Frame2.Controls.Add(Me.lblAtAllScreen)
        Me.Frame2.Controls.Add(Me.ChkAllowedAddMinApp)
        Me.Frame2.Controls.Add(Me._txtCommon_0)
        Me.Frame2.Controls.Add(Me.TxBatchtoPrint)
        Me.Frame2.Controls.Add(Me._Label29_0)
        Me.Frame2.Controls.Add(Me.chknegativebilling)
        Me.Frame2.Controls.Add(Me._cmbProdOrder_5)
        Me.Frame2.Controls.Add(Me._cmbProdOrder_2)
        Me.Frame2.Controls.Add(Me._ChkPartyPrintName_3)
        Me.Frame2.Controls.Add(Me._ChkPartyPrintName_1)
        Me.Frame2.Controls.Add(Me._cmbProdOrder_1)
        Me.Frame2.Controls.Add(Me.TxtProdSelection)
        Me.Frame2.Controls.Add(Me.TxtUsePartydetail)
        Me.Frame2.Controls.Add(Me.ChkInvoiceFormatSelection)
        Me.Frame2.Controls.Add(Me.ChkGodown)
        Me.Frame2.Controls.Add(Me.ChkNonmovingProduct)
        Me.Frame2.Controls.Add(Me.txtOSDays)
        Me.Frame2.Controls.Add(Me.txtDec)
        Me.Frame2.Controls.Add(Me.txtDrStVal)
        Me.Frame2.Controls.Add(Me.txtOpStVal)
        Me.Frame2.Controls.Add(Me.txtCrStVal)
        Me.Frame2.Controls.Add(Me.txtClStVal)
        Me.Frame2.Controls.Add(Me._cmbProdOrder_0)
        Me.Frame2.Controls.Add(Me.Chkmasterlock)
        Me.Frame2.Controls.Add(Me.Chkcomboascdec)
        Me.Frame2.Controls.Add(Me.Chkdefaultmboxcancel)
        Me.Frame2.Controls.Add(Me._Label28_4)
        Me.Frame2.Controls.Add(Me._Label28_2)
        Me.Frame2.Controls.Add(Me._Label28_1)
        Me.Frame2.Controls.Add(Me.Label34)
        Me.Frame2.Controls.Add(Me.Label32)
        Me.Frame2.Controls.Add(Me.Label12)
        Me.Frame2.Controls.Add(Me.Label11)
        Me.Frame2.Controls.Add(Me.Label13)
        Me.Frame2.Controls.Add(Me.Label14)
        Me.Frame2.Controls.Add(Me.Label15)
        Me.Frame2.Controls.Add(Me.Label16)
        Me.Frame2.Controls.Add(Me._Label28_0)
        Me.Frame2.Controls.Add(Me.ChkShowRealTimeStock)
        Me.Frame2.Controls.Add(Me.Label103)
        Me.Frame2.Location = New System.Drawing.Point(3, -2)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(988, 438)
        Me.Frame2.TabIndex = 0
        Me.Frame2.TabStop = False
        Me.Label119.BackColor = System.Drawing.Color.Transparent
        Me.Label119.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label119.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label119.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label119.Location = New System.Drawing.Point(667, 365)
        Me.Label119.Name = "Label119"
        Me.Label119.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label119.Size = New System.Drawing.Size(284, 21)
        Me.Label119.TabIndex = 331
        Me.Label119.Text = "Dorlelio App Rate Change"
        Me.Label119.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label118.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label118.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label118.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label118.Location = New System.Drawing.Point(663, 346)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(292, 19)
        Me.Label118.TabIndex = 329
        Me.Label118.Text = "Dorlelio App"
        Me.Label118.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._Label30_2.AutoSize = True
        Me._Label30_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label30_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label30_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label30_2.Location = New System.Drawing.Point(335, 36)
        Me._Label30_2.Name = "_Label30_2"
        Me._Label30_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label30_2.Size = New System.Drawing.Size(153, 32)
        Me._Label30_2.TabIndex = 328
        Me._Label30_2.Text = "Caption In Batch Number" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Column"
        Me.Label102.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label102.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label102.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label102.Location = New System.Drawing.Point(657, 261)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(292, 19)
        Me.Label102.TabIndex = 321
        Me.Label102.Text = "Godown"
        Me.Label102.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label44.BackColor = System.Drawing.Color.Transparent
        Me.Label44.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label44.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label44.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(664, 196)
        Me.Label44.Name = "Label44"
        Me.Label44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label44.Size = New System.Drawing.Size(284, 21)
        Me.Label44.TabIndex = 320
        Me.Label44.Text = "Check Free Quantity In Sale"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label41.BackColor = System.Drawing.Color.LawnGreen
        Me.Label41.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label41.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label41.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(663, 151)
        Me.Label41.Name = "Label41"
        Me.Label41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label41.Size = New System.Drawing.Size(286, 19)
        Me.Label41.TabIndex = 318
        Me.Label41.Text = "Display Detail On Quantity When Press F2"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(338, 376)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label31.Size = New System.Drawing.Size(285, 21)
        Me.Label31.TabIndex = 314
        Me.Label31.Text = "Check Purchase Date Of Batch During Sale"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(994, 362)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(135, 16)
        Me.Label26.TabIndex = 38
        Me.Label26.Text = "Product Column Size "
        Me.Label26.Visible = False
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(330, 232)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(315, 20)
        Me.Label21.TabIndex = 302
        Me.Label21.Text = "Allow Maximum Number Of Invoice Of Party In A Day"
        Me.lblProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblProduct.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblProduct.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProduct.Location = New System.Drawing.Point(335, 277)
        Me.lblProduct.Name = "lblProduct"
        Me.lblProduct.Size = New System.Drawing.Size(285, 19)
        Me.lblProduct.TabIndex = 299
        Me.lblProduct.Text = "Product"
        Me.lblProduct.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblParty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblParty.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblParty.Location = New System.Drawing.Point(333, 130)
        Me.lblParty.Name = "lblParty"
        Me.lblParty.Size = New System.Drawing.Size(285, 19)
        Me.lblParty.TabIndex = 298
        Me.lblParty.Text = "Party"
        Me.lblParty.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMultiDiscount.AutoSize = True
        Me.lblMultiDiscount.BackColor = System.Drawing.Color.LawnGreen
        Me.lblMultiDiscount.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMultiDiscount.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMultiDiscount.Location = New System.Drawing.Point(7, 300)
        Me.lblMultiDiscount.Name = "lblMultiDiscount"
        Me.lblMultiDiscount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMultiDiscount.Size = New System.Drawing.Size(118, 16)
        Me.lblMultiDiscount.TabIndex = 296
        Me.lblMultiDiscount.Text = "Use Multi Discount"
        Me.LblStock.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LblStock.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblStock.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblStock.Location = New System.Drawing.Point(661, 8)
        Me.LblStock.Name = "LblStock"
        Me.LblStock.Size = New System.Drawing.Size(285, 19)
        Me.LblStock.TabIndex = 287
        Me.LblStock.Text = "Stock"
        Me.LblStock.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LblAutoSyncTime.AutoSize = True
        Me.LblAutoSyncTime.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LblAutoSyncTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblAutoSyncTime.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAutoSyncTime.Location = New System.Drawing.Point(11, 93)
        Me.LblAutoSyncTime.Name = "LblAutoSyncTime"
        Me.LblAutoSyncTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblAutoSyncTime.Size = New System.Drawing.Size(210, 32)
        Me.LblAutoSyncTime.TabIndex = 285
        Me.LblAutoSyncTime.Text = "To Syncronize Local Program" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Information To Server For Activation"
        Me.lblAtAllScreen.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblAtAllScreen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAtAllScreen.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAtAllScreen.Location = New System.Drawing.Point(4, 8)
        Me.lblAtAllScreen.Name = "lblAtAllScreen"
        Me.lblAtAllScreen.Size = New System.Drawing.Size(285, 19)
        Me.lblAtAllScreen.TabIndex = 282
        Me.lblAtAllScreen.Text = "At All Screen"
        Me.lblAtAllScreen.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._txtCommon_0.AcceptsReturn = True
        Me._txtCommon_0.BackColor = System.Drawing.Color.White
        Me._txtCommon_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._txtCommon_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtCommon_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtCommon_0.Location = New System.Drawing.Point(-144, 313)
        Me._txtCommon_0.MaxLength = 100
        Me._txtCommon_0.Name = "_txtCommon_0"
        Me._txtCommon_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtCommon_0.Size = New System.Drawing.Size(145, 20)
        Me._txtCommon_0.TabIndex = 14
        Me._txtCommon_0.Text = "Multi  Discount:  OFF"
        Me._txtCommon_0.Visible = False
        Me._Label29_0.AutoSize = True
        Me._Label29_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label29_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label29_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label29_0.Location = New System.Drawing.Point(335, 72)
        Me._Label29_0.Name = "_Label29_0"
        Me._Label29_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label29_0.Size = New System.Drawing.Size(152, 32)
        Me._Label29_0.TabIndex = 278
        Me._Label29_0.Text = "Caption In Batch To Print" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Column"
        Me._Label28_4.AutoSize = True
        Me._Label28_4.BackColor = System.Drawing.Color.Transparent
        Me._Label28_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label28_4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label28_4.Location = New System.Drawing.Point(7, 476)
        Me._Label28_4.Name = "_Label28_4"
        Me._Label28_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label28_4.Size = New System.Drawing.Size(137, 16)
        Me._Label28_4.TabIndex = 268
        Me._Label28_4.Text = "Lock The Adjusted Bill"
        Me._Label28_4.Visible = False
        Me._Label28_2.AutoSize = True
        Me._Label28_2.BackColor = System.Drawing.Color.Transparent
        Me._Label28_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label28_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label28_2.Location = New System.Drawing.Point(336, 453)
        Me._Label28_2.Name = "_Label28_2"
        Me._Label28_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label28_2.Size = New System.Drawing.Size(114, 16)
        Me._Label28_2.TabIndex = 266
        Me._Label28_2.Text = "Show Product Qty"
        Me._Label28_2.Visible = False
        Me._Label28_1.AutoSize = True
        Me._Label28_1.BackColor = System.Drawing.Color.Transparent
        Me._Label28_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label28_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label28_1.Location = New System.Drawing.Point(7, 449)
        Me._Label28_1.Name = "_Label28_1"
        Me._Label28_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label28_1.Size = New System.Drawing.Size(99, 16)
        Me._Label28_1.TabIndex = 265
        Me._Label28_1.Text = "Display Info Bar"
        Me._Label28_1.Visible = False
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label34.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(994, 272)
        Me.Label34.Name = "Label34"
        Me.Label34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label34.Size = New System.Drawing.Size(97, 16)
        Me.Label34.TabIndex = 241
        Me.Label34.Text = "Prod. Selection"
        Me.Label34.Visible = False
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label32.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(982, 144)
        Me.Label32.Name = "Label32"
        Me.Label32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label32.Size = New System.Drawing.Size(103, 16)
        Me.Label32.TabIndex = 239
        Me.Label32.Text = "Use Party Detail"
        Me.Label32.Visible = False
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(740, 449)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(145, 16)
        Me.Label12.TabIndex = 208
        Me.Label12.Text = "Party Outstanding days"
        Me.Label12.Visible = False
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.LawnGreen
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(7, 264)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(121, 32)
        Me.Label11.TabIndex = 207
        Me.Label11.Text = "Number Of Decimal" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "In Rates"
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(661, 30)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(193, 32)
        Me.Label13.TabIndex = 202
        Me.Label13.Text = "Opening Value Of Stock In Start" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Of Financial Year "
        Me.Label14.AutoSize = True

    End Sub
#End Region
End Class
