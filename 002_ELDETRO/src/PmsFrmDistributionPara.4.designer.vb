Partial Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        ToolTip1.SetToolTip(TextMarginAmtSize, "Please Enter Size Of Margin Amt.")
        '
        'ChkboxInterestDisBill
        '
        ChkboxInterestDisBill.AutoSize = True
        ChkboxInterestDisBill.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        ChkboxInterestDisBill.Cursor = System.Windows.Forms.Cursors.Default
        ChkboxInterestDisBill.Location = New System.Drawing.Point(3, 312)
        ChkboxInterestDisBill.Name = "ChkboxInterestDisBill"
        ChkboxInterestDisBill.RightToLeft = System.Windows.Forms.RightToLeft.No
        ChkboxInterestDisBill.Size = New System.Drawing.Size(114, 20)
        ChkboxInterestDisBill.TabIndex = 44
        ChkboxInterestDisBill.Text = "Interest Dis Bill"
        ChkboxInterestDisBill.UseVisualStyleBackColor = False
        '
        'TextInterestDisBillPrintName
        '
        TextInterestDisBillPrintName.AcceptsReturn = True
        TextInterestDisBillPrintName.BackColor = System.Drawing.SystemColors.Window
        TextInterestDisBillPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextInterestDisBillPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        TextInterestDisBillPrintName.Location = New System.Drawing.Point(122, 312)
        TextInterestDisBillPrintName.MaxLength = 20
        TextInterestDisBillPrintName.Name = "TextInterestDisBillPrintName"
        TextInterestDisBillPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextInterestDisBillPrintName.Size = New System.Drawing.Size(85, 22)
        TextInterestDisBillPrintName.TabIndex = 45
        ToolTip1.SetToolTip(TextInterestDisBillPrintName, "Please Enter Interest Discount Bill.")
        '
        'TextMarginAmtStyle
        '
        TextMarginAmtStyle.BackColor = System.Drawing.Color.White
        TextMarginAmtStyle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextMarginAmtStyle.Cursor = System.Windows.Forms.Cursors.IBeam
        TextMarginAmtStyle.Location = New System.Drawing.Point(315, 208)
        TextMarginAmtStyle.MaxLength = 0
        TextMarginAmtStyle.Name = "TextMarginAmtStyle"
        TextMarginAmtStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextMarginAmtStyle.Size = New System.Drawing.Size(41, 22)
        TextMarginAmtStyle.TabIndex = 30
        TextMarginAmtStyle.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextMarginAmtStyle, "Please Enter Style Of margin Amt.")
        '
        'TextMRPTotalPrintName
        '
        TextMRPTotalPrintName.AcceptsReturn = True
        TextMRPTotalPrintName.BackColor = System.Drawing.SystemColors.Window
        TextMRPTotalPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextMRPTotalPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        TextMRPTotalPrintName.Location = New System.Drawing.Point(122, 78)
        TextMRPTotalPrintName.MaxLength = 20
        TextMRPTotalPrintName.Name = "TextMRPTotalPrintName"
        TextMRPTotalPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextMRPTotalPrintName.Size = New System.Drawing.Size(85, 22)
        TextMRPTotalPrintName.TabIndex = 6
        ToolTip1.SetToolTip(TextMRPTotalPrintName, "Please Enter Print Name Of Mrp Total.")
        '
        'TextTRateAmountPrintName
        '
        TextTRateAmountPrintName.AcceptsReturn = True
        TextTRateAmountPrintName.BackColor = System.Drawing.SystemColors.Window
        TextTRateAmountPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextTRateAmountPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        TextTRateAmountPrintName.Location = New System.Drawing.Point(122, 130)
        TextTRateAmountPrintName.MaxLength = 20
        TextTRateAmountPrintName.Name = "TextTRateAmountPrintName"
        TextTRateAmountPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextTRateAmountPrintName.Size = New System.Drawing.Size(85, 22)
        TextTRateAmountPrintName.TabIndex = 15
        ToolTip1.SetToolTip(TextTRateAmountPrintName, "Please Enter Print Name Of T.Rate Amt.")
        '
        'ChkboxMarginAmt
        '
        ChkboxMarginAmt.AutoSize = True
        ChkboxMarginAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        ChkboxMarginAmt.Cursor = System.Windows.Forms.Cursors.Default
        ChkboxMarginAmt.Location = New System.Drawing.Point(3, 208)
        ChkboxMarginAmt.Name = "ChkboxMarginAmt"
        ChkboxMarginAmt.RightToLeft = System.Windows.Forms.RightToLeft.No
        ChkboxMarginAmt.Size = New System.Drawing.Size(94, 20)
        ChkboxMarginAmt.TabIndex = 26
        ChkboxMarginAmt.Text = "Margin Amt"
        ChkboxMarginAmt.UseVisualStyleBackColor = False
        '
        'TextWeightPos
        '
        TextWeightPos.AcceptsReturn = True
        TextWeightPos.BackColor = System.Drawing.Color.White
        TextWeightPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextWeightPos.Cursor = System.Windows.Forms.Cursors.IBeam
        TextWeightPos.Location = New System.Drawing.Point(215, 260)
        TextWeightPos.MaxLength = 0
        TextWeightPos.Name = "TextWeightPos"
        TextWeightPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextWeightPos.Size = New System.Drawing.Size(41, 22)
        TextWeightPos.TabIndex = 37
        TextWeightPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextWeightPos, "Please Enter Position Of Weight.")
        '
        'TextTaxAmountPrintName
        '
        TextTaxAmountPrintName.AcceptsReturn = True
        TextTaxAmountPrintName.BackColor = System.Drawing.SystemColors.Window
        TextTaxAmountPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextTaxAmountPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        TextTaxAmountPrintName.Location = New System.Drawing.Point(122, 156)
        TextTaxAmountPrintName.MaxLength = 20
        TextTaxAmountPrintName.Name = "TextTaxAmountPrintName"
        TextTaxAmountPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextTaxAmountPrintName.Size = New System.Drawing.Size(85, 22)
        TextTaxAmountPrintName.TabIndex = 19
        ToolTip1.SetToolTip(TextTaxAmountPrintName, "Please Enter Print Name Of Tax Amount.")
        '
        'TextNetSaleAmtPos
        '
        TextNetSaleAmtPos.AcceptsReturn = True
        TextNetSaleAmtPos.BackColor = System.Drawing.SystemColors.Window
        TextNetSaleAmtPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextNetSaleAmtPos.Cursor = System.Windows.Forms.Cursors.IBeam
        TextNetSaleAmtPos.Location = New System.Drawing.Point(215, 104)
        TextNetSaleAmtPos.MaxLength = 3
        TextNetSaleAmtPos.Name = "TextNetSaleAmtPos"
        TextNetSaleAmtPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextNetSaleAmtPos.Size = New System.Drawing.Size(41, 22)
        TextNetSaleAmtPos.TabIndex = 12
        TextNetSaleAmtPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextNetSaleAmtPos, "Please Enter Position Of Net Sale Amt.")
        '
        'TextWeightSize
        '
        TextWeightSize.AcceptsReturn = True
        TextWeightSize.BackColor = System.Drawing.Color.White
        TextWeightSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextWeightSize.Cursor = System.Windows.Forms.Cursors.IBeam
        TextWeightSize.Location = New System.Drawing.Point(265, 260)
        TextWeightSize.MaxLength = 0
        TextWeightSize.Name = "TextWeightSize"
        TextWeightSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextWeightSize.Size = New System.Drawing.Size(41, 22)
        TextWeightSize.TabIndex = 38
        TextWeightSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextWeightSize, "Please Enter Size Of Weight.")
        '
        'TextNetSaleAmtPrintName
        '
        TextNetSaleAmtPrintName.AcceptsReturn = True
        TextNetSaleAmtPrintName.BackColor = System.Drawing.SystemColors.Window
        TextNetSaleAmtPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextNetSaleAmtPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        TextNetSaleAmtPrintName.Location = New System.Drawing.Point(122, 104)
        TextNetSaleAmtPrintName.MaxLength = 20
        TextNetSaleAmtPrintName.Name = "TextNetSaleAmtPrintName"
        TextNetSaleAmtPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextNetSaleAmtPrintName.Size = New System.Drawing.Size(85, 22)
        TextNetSaleAmtPrintName.TabIndex = 11
        ToolTip1.SetToolTip(TextNetSaleAmtPrintName, "Please Enter Print Name Of Net Sale Amt.")
        '
        'TextWeightStyle
        '
        TextWeightStyle.AcceptsReturn = True
        TextWeightStyle.BackColor = System.Drawing.Color.White
        TextWeightStyle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextWeightStyle.Cursor = System.Windows.Forms.Cursors.IBeam
        TextWeightStyle.Location = New System.Drawing.Point(315, 260)
        TextWeightStyle.MaxLength = 0
        TextWeightStyle.Name = "TextWeightStyle"
        TextWeightStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextWeightStyle.Size = New System.Drawing.Size(41, 22)
        TextWeightStyle.TabIndex = 39
        TextWeightStyle.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextWeightStyle, "Please Enter Style Of Weight.")
        '
        'ChkboxMRPTotal
        '
        ChkboxMRPTotal.AutoSize = True
        ChkboxMRPTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        ChkboxMRPTotal.Cursor = System.Windows.Forms.Cursors.Default
        ChkboxMRPTotal.Location = New System.Drawing.Point(3, 78)
        ChkboxMRPTotal.Name = "ChkboxMRPTotal"
        ChkboxMRPTotal.RightToLeft = System.Windows.Forms.RightToLeft.No
        ChkboxMRPTotal.Size = New System.Drawing.Size(91, 20)
        ChkboxMRPTotal.TabIndex = 5
        ChkboxMRPTotal.Text = "MRP Total"
        ChkboxMRPTotal.UseVisualStyleBackColor = False
        '
        'ChkboxWeight
        '
        ChkboxWeight.AutoSize = True
        ChkboxWeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        ChkboxWeight.Cursor = System.Windows.Forms.Cursors.Default
        ChkboxWeight.Location = New System.Drawing.Point(3, 260)
        ChkboxWeight.Name = "ChkboxWeight"
        ChkboxWeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        ChkboxWeight.Size = New System.Drawing.Size(69, 20)
        ChkboxWeight.TabIndex = 35
        ChkboxWeight.Text = "Weight"
        ChkboxWeight.UseVisualStyleBackColor = False
        '
        'ChkboxTRateAmount
        '
        ChkboxTRateAmount.AutoSize = True
        ChkboxTRateAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        ChkboxTRateAmount.Cursor = System.Windows.Forms.Cursors.Default
        ChkboxTRateAmount.Location = New System.Drawing.Point(3, 130)
        ChkboxTRateAmount.Name = "ChkboxTRateAmount"
        ChkboxTRateAmount.RightToLeft = System.Windows.Forms.RightToLeft.No
        ChkboxTRateAmount.Size = New System.Drawing.Size(116, 20)
        ChkboxTRateAmount.TabIndex = 14
        ChkboxTRateAmount.Text = "T.Rate Amount"
        ChkboxTRateAmount.UseVisualStyleBackColor = False
        '
        'ChkboxTaxAmount
        '
        ChkboxTaxAmount.AutoSize = True
        ChkboxTaxAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        ChkboxTaxAmount.Cursor = System.Windows.Forms.Cursors.Default
        ChkboxTaxAmount.Location = New System.Drawing.Point(3, 156)
        ChkboxTaxAmount.Name = "ChkboxTaxAmount"
        ChkboxTaxAmount.RightToLeft = System.Windows.Forms.RightToLeft.No
        ChkboxTaxAmount.Size = New System.Drawing.Size(98, 20)
        ChkboxTaxAmount.TabIndex = 18
        ChkboxTaxAmount.Text = "Tax Amount"
        ChkboxTaxAmount.UseVisualStyleBackColor = False
        '
        'ChkboxFreeAmt
        '
        ChkboxFreeAmt.AutoSize = True
        ChkboxFreeAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        ChkboxFreeAmt.Cursor = System.Windows.Forms.Cursors.Default
        ChkboxFreeAmt.Location = New System.Drawing.Point(3, 182)
        ChkboxFreeAmt.Name = "ChkboxFreeAmt"
        ChkboxFreeAmt.RightToLeft = System.Windows.Forms.RightToLeft.No
        ChkboxFreeAmt.Size = New System.Drawing.Size(81, 20)
        ChkboxFreeAmt.TabIndex = 21
        ChkboxFreeAmt.Text = "Free Amt"
        ChkboxFreeAmt.UseVisualStyleBackColor = False
        '
        'ChkboxNetSaleAmt
        '
        ChkboxNetSaleAmt.AutoSize = True
        ChkboxNetSaleAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        ChkboxNetSaleAmt.Cursor = System.Windows.Forms.Cursors.Default
        ChkboxNetSaleAmt.Location = New System.Drawing.Point(3, 104)
        ChkboxNetSaleAmt.Name = "ChkboxNetSaleAmt"
        ChkboxNetSaleAmt.RightToLeft = System.Windows.Forms.RightToLeft.No
        ChkboxNetSaleAmt.Size = New System.Drawing.Size(105, 20)
        ChkboxNetSaleAmt.TabIndex = 10
        ChkboxNetSaleAmt.Text = "Net Sale Amt"
        ChkboxNetSaleAmt.UseVisualStyleBackColor = False
        '
        'TextFreeAmtSize
        '
        TextFreeAmtSize.AcceptsReturn = True
        TextFreeAmtSize.BackColor = System.Drawing.SystemColors.Window
        TextFreeAmtSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextFreeAmtSize.Cursor = System.Windows.Forms.Cursors.IBeam
        TextFreeAmtSize.Location = New System.Drawing.Point(265, 182)
        TextFreeAmtSize.MaxLength = 3
        TextFreeAmtSize.Name = "TextFreeAmtSize"
        TextFreeAmtSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextFreeAmtSize.Size = New System.Drawing.Size(41, 22)
        TextFreeAmtSize.TabIndex = 24
        TextFreeAmtSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextFreeAmtSize, "Please Enter Size Of Free Amt.")
        '
        'Label61
        '
        Label61.AutoSize = True
        Label61.Location = New System.Drawing.Point(2, 5)
        Label61.Name = "Label61"
        Label61.Size = New System.Drawing.Size(73, 16)
        Label61.TabIndex = 0
        Label61.Text = "PartiCulars"
        '
        'Label62
        '
        Label62.AutoSize = True
        Label62.Location = New System.Drawing.Point(318, 5)
        Label62.Name = "Label62"
        Label62.Size = New System.Drawing.Size(38, 16)
        Label62.TabIndex = 5
        Label62.Text = "Style"
        '
        'TextFreeAmtStyle
        '
        TextFreeAmtStyle.AcceptsReturn = True
        TextFreeAmtStyle.BackColor = System.Drawing.Color.White
        TextFreeAmtStyle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextFreeAmtStyle.Cursor = System.Windows.Forms.Cursors.IBeam
        TextFreeAmtStyle.Location = New System.Drawing.Point(315, 182)
        TextFreeAmtStyle.MaxLength = 3
        TextFreeAmtStyle.Name = "TextFreeAmtStyle"
        TextFreeAmtStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextFreeAmtStyle.Size = New System.Drawing.Size(41, 22)
        TextFreeAmtStyle.TabIndex = 25
        TextFreeAmtStyle.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextFreeAmtStyle, "Please Enter Style Of Free Amt.")
        '
        'TextFreeAmtPos
        '
        TextFreeAmtPos.AcceptsReturn = True
        TextFreeAmtPos.BackColor = System.Drawing.SystemColors.Window
        TextFreeAmtPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextFreeAmtPos.Cursor = System.Windows.Forms.Cursors.IBeam
        TextFreeAmtPos.Location = New System.Drawing.Point(215, 182)
        TextFreeAmtPos.MaxLength = 3
        TextFreeAmtPos.Name = "TextFreeAmtPos"
        TextFreeAmtPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextFreeAmtPos.Size = New System.Drawing.Size(41, 22)
        TextFreeAmtPos.TabIndex = 23
        TextFreeAmtPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextFreeAmtPos, "Please Enter Position Of Free Amt.")
        '
        'Label63
        '
        Label63.AutoSize = True
        Label63.Location = New System.Drawing.Point(124, 2)
        Label63.Name = "Label63"
        Label63.Size = New System.Drawing.Size(74, 16)
        Label63.TabIndex = 1
        Label63.Text = "Print Name"
        '
        'TextFreeAmtPrintName
        '
        TextFreeAmtPrintName.AcceptsReturn = True
        TextFreeAmtPrintName.BackColor = System.Drawing.SystemColors.Window
        TextFreeAmtPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextFreeAmtPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        TextFreeAmtPrintName.Location = New System.Drawing.Point(122, 182)
        TextFreeAmtPrintName.MaxLength = 20
        TextFreeAmtPrintName.Name = "TextFreeAmtPrintName"
        TextFreeAmtPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextFreeAmtPrintName.Size = New System.Drawing.Size(85, 22)
        TextFreeAmtPrintName.TabIndex = 22
        ToolTip1.SetToolTip(TextFreeAmtPrintName, "Please Enter Print Name Of Free Amt.")
        '
        'Label66
        '
        Label66.AutoSize = True
        Label66.Location = New System.Drawing.Point(267, 5)
        Label66.Name = "Label66"
        Label66.Size = New System.Drawing.Size(34, 16)
        Label66.TabIndex = 3
        Label66.Text = "Size"
        '
        'TabPage1
        '
        TabPage1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        TabPage1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TabPage1.Controls.Add(Panel2)
        TabPage1.Controls.Add(Panel1)
        TabPage1.Location = New System.Drawing.Point(4, 25)
        TabPage1.Name = "TabPage1"
        TabPage1.Size = New System.Drawing.Size(777, 371)
        TabPage1.TabIndex = 8
        TabPage1.Text = "Middle Section(Tax/Discount)"
        '
        'Panel2
        '
        Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Panel2.Controls.Add(BtnP4)
        Panel2.Controls.Add(BtnN5)
        Panel2.Controls.Add(Label7)
        Panel2.Controls.Add(ChkDiscountRate)
        Panel2.Controls.Add(TxtDiscountRatePos)
        Panel2.Controls.Add(TxtDiscountRatePrintName)
        Panel2.Controls.Add(ChkboxTradeDiscount)
        Panel2.Controls.Add(ChkboxTradeDisAmt)
        Panel2.Controls.Add(TextTradeDiscountPrintName)
        Panel2.Controls.Add(TextTradeDiscountPos)
        Panel2.Controls.Add(TextTradeDisAmtPos)
        Panel2.Controls.Add(TextTradeDisAmtPrintName)
        Panel2.Controls.Add(TextTradeDisAmtSize)
        Panel2.Controls.Add(TxtDiscount4AmtPrintName)
        Panel2.Controls.Add(TxtDiscount4AmtPos)
        Panel2.Controls.Add(ChkDiscount4Amt)
        Panel2.Controls.Add(TxtDiscount4PerPrintName)
        Panel2.Controls.Add(TxtDiscount4PerPos)
        Panel2.Controls.Add(ChkDiscount4Per)
        Panel2.Controls.Add(ChkDiscount3Amt)
        Panel2.Controls.Add(TxtDiscount3AmtPrintName)
        Panel2.Controls.Add(TxtDiscount3AmtPos)
        Panel2.Controls.Add(ChkboxDiscountAmt)
        Panel2.Controls.Add(TextDiscountAmtPos)
        Panel2.Controls.Add(TextDiscountRSSize)
        Panel2.Controls.Add(ChkboxDiscountRS)
        Panel2.Controls.Add(TextDiscountRSPos)
        Panel2.Controls.Add(TextDiscountRSPrintName)
        Panel2.Controls.Add(TextDisForNetSize)
        Panel2.Controls.Add(TextDiscountRsqtySize)
        Panel2.Controls.Add(TextDiscountAmtPrintName)
        Panel2.Controls.Add(ChkboxDiscountRsqty)
        Panel2.Controls.Add(ChkboxDisForNet)
        Panel2.Controls.Add(TextDisForNetPrintName)
        Panel2.Controls.Add(TextDiscountRsqtyPos)
        Panel2.Controls.Add(TextDisForNetPos)
        Panel2.Controls.Add(TextDiscountRsqtyPrintName)
        Panel2.Controls.Add(Label3)
        Panel2.Controls.Add(Label5)
        Panel2.Controls.Add(Label8)
        Panel2.Controls.Add(ChkDiscount3Per)
        Panel2.Controls.Add(TxtDiscount3PerPrintName)
        Panel2.Controls.Add(TxtDiscount3PerPos)
        Panel2.ForeColor = System.Drawing.Color.Black
        Panel2.Location = New System.Drawing.Point(376, -1)
        Panel2.Name = "Panel2"
        Panel2.Size = New System.Drawing.Size(398, 372)
        Panel2.TabIndex = 1
        '
        'BtnP4
        '
        BtnP4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        BtnP4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        BtnP4.Location = New System.Drawing.Point(320, 342)
        BtnP4.Name = "BtnP4"
        BtnP4.Size = New System.Drawing.Size(36, 25)
        BtnP4.TabIndex = 689
        BtnP4.TabStop = False
        BtnP4.Text = "<<"
        ToolTip1.SetToolTip(BtnP4, "Please Click Here For Previous Tab.")
        BtnP4.UseVisualStyleBackColor = False
        '
        'BtnN5
        '
        BtnN5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        BtnN5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        BtnN5.Location = New System.Drawing.Point(358, 342)
        BtnN5.Name = "BtnN5"
        BtnN5.Size = New System.Drawing.Size(36, 25)
        BtnN5.TabIndex = 690
        BtnN5.TabStop = False
        BtnN5.Text = ">>"
        ToolTip1.SetToolTip(BtnN5, "Please Click Here For Next Tab.")
        BtnN5.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Label7.AutoSize = True
        Label7.Location = New System.Drawing.Point(306, 2)
        Label7.Name = "Label7"
        Label7.Size = New System.Drawing.Size(34, 16)
        Label7.TabIndex = 684
        Label7.Text = "Size"
        '
        'ChkDiscountRate
        '
        ChkDiscountRate.AutoSize = True
        ChkDiscountRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        ChkDiscountRate.Cursor = System.Windows.Forms.Cursors.Default
        ChkDiscountRate.Location = New System.Drawing.Point(7, 26)
        ChkDiscountRate.Name = "ChkDiscountRate"
        ChkDiscountRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        ChkDiscountRate.Size = New System.Drawing.Size(89, 20)
        ChkDiscountRate.TabIndex = 0
        ChkDiscountRate.Text = "Discount 1"
        ChkDiscountRate.UseVisualStyleBackColor = False
        '
        'TxtDiscountRatePos
        '
        TxtDiscountRatePos.AcceptsReturn = True
        TxtDiscountRatePos.BackColor = System.Drawing.SystemColors.Window
        TxtDiscountRatePos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtDiscountRatePos.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtDiscountRatePos.Location = New System.Drawing.Point(238, 24)
        TxtDiscountRatePos.MaxLength = 3
        TxtDiscountRatePos.Name = "TxtDiscountRatePos"
        TxtDiscountRatePos.RightToLeft = System.Windows.Forms.RightToLeft.No
        TxtDiscountRatePos.Size = New System.Drawing.Size(41, 22)
        TxtDiscountRatePos.TabIndex = 2
        TxtDiscountRatePos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TxtDiscountRatePos, "Please Enter Position Of Discount 1.")
        '
        'TxtDiscountRatePrintName
        '
        TxtDiscountRatePrintName.AcceptsReturn = True
        TxtDiscountRatePrintName.BackColor = System.Drawing.SystemColors.Window
        TxtDiscountRatePrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtDiscountRatePrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtDiscountRatePrintName.Location = New System.Drawing.Point(139, 24)
        TxtDiscountRatePrintName.MaxLength = 20
        TxtDiscountRatePrintName.Name = "TxtDiscountRatePrintName"
        TxtDiscountRatePrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        TxtDiscountRatePrintName.Size = New System.Drawing.Size(85, 22)
        TxtDiscountRatePrintName.TabIndex = 1
        ToolTip1.SetToolTip(TxtDiscountRatePrintName, "Please Enter Print Name Of Discount 1.")
        '
        'ChkboxTradeDiscount
        '
        ChkboxTradeDiscount.AutoSize = True
        ChkboxTradeDiscount.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        ChkboxTradeDiscount.Cursor = System.Windows.Forms.Cursors.Default
        ChkboxTradeDiscount.Location = New System.Drawing.Point(7, 82)
        ChkboxTradeDiscount.Name = "ChkboxTradeDiscount"
        ChkboxTradeDiscount.RightToLeft = System.Windows.Forms.RightToLeft.No
        ChkboxTradeDiscount.Size = New System.Drawing.Size(89, 20)
        ChkboxTradeDiscount.TabIndex = 6
        ChkboxTradeDiscount.Text = "Discount 2"
        ChkboxTradeDiscount.UseVisualStyleBackColor = False
        '
        'ChkboxTradeDisAmt
        '
        ChkboxTradeDisAmt.AutoSize = True
        ChkboxTradeDisAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        ChkboxTradeDisAmt.Cursor = System.Windows.Forms.Cursors.Default
        ChkboxTradeDisAmt.Location = New System.Drawing.Point(7, 110)
        ChkboxTradeDisAmt.Name = "ChkboxTradeDisAmt"
        ChkboxTradeDisAmt.RightToLeft = System.Windows.Forms.RightToLeft.No
        ChkboxTradeDisAmt.Size = New System.Drawing.Size(115, 20)
        ChkboxTradeDisAmt.TabIndex = 9
        ChkboxTradeDisAmt.Text = "Discount 2 Amt"
        ChkboxTradeDisAmt.UseVisualStyleBackColor = False
        '
        'TextTradeDiscountPrintName
        '
        TextTradeDiscountPrintName.AcceptsReturn = True
        TextTradeDiscountPrintName.BackColor = System.Drawing.SystemColors.Window
        TextTradeDiscountPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextTradeDiscountPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        TextTradeDiscountPrintName.Location = New System.Drawing.Point(139, 80)
        TextTradeDiscountPrintName.MaxLength = 20
        TextTradeDiscountPrintName.Name = "TextTradeDiscountPrintName"
        TextTradeDiscountPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextTradeDiscountPrintName.Size = New System.Drawing.Size(85, 22)
        TextTradeDiscountPrintName.TabIndex = 7
        ToolTip1.SetToolTip(TextTradeDiscountPrintName, "Please Enter Print Name Of Discount 2.")
        '
        'TextTradeDiscountPos
        '
        TextTradeDiscountPos.AcceptsReturn = True
        TextTradeDiscountPos.BackColor = System.Drawing.SystemColors.Window
        TextTradeDiscountPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextTradeDiscountPos.Cursor = System.Windows.Forms.Cursors.IBeam
        TextTradeDiscountPos.Location = New System.Drawing.Point(238, 80)
        TextTradeDiscountPos.MaxLength = 3
        TextTradeDiscountPos.Name = "TextTradeDiscountPos"
        TextTradeDiscountPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextTradeDiscountPos.Size = New System.Drawing.Size(41, 22)
        TextTradeDiscountPos.TabIndex = 8
        TextTradeDiscountPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextTradeDiscountPos, "Please Enter Position Of Discount 2.")
        '
        'TextTradeDisAmtPos
        '
        TextTradeDisAmtPos.AcceptsReturn = True
        TextTradeDisAmtPos.BackColor = System.Drawing.SystemColors.Window
        TextTradeDisAmtPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextTradeDisAmtPos.Cursor = System.Windows.Forms.Cursors.IBeam
        TextTradeDisAmtPos.Location = New System.Drawing.Point(238, 108)
        TextTradeDisAmtPos.MaxLength = 3
        TextTradeDisAmtPos.Name = "TextTradeDisAmtPos"
        TextTradeDisAmtPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextTradeDisAmtPos.Size = New System.Drawing.Size(41, 22)
        TextTradeDisAmtPos.TabIndex = 12
        TextTradeDisAmtPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextTradeDisAmtPos, "Please Enter Position Of Discount 2 Amt.")
        '
        'TextTradeDisAmtPrintName
        '
        TextTradeDisAmtPrintName.AcceptsReturn = True
        TextTradeDisAmtPrintName.BackColor = System.Drawing.SystemColors.Window
        TextTradeDisAmtPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextTradeDisAmtPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        TextTradeDisAmtPrintName.Location = New System.Drawing.Point(139, 108)
        TextTradeDisAmtPrintName.MaxLength = 20
        TextTradeDisAmtPrintName.Name = "TextTradeDisAmtPrintName"
        TextTradeDisAmtPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextTradeDisAmtPrintName.Size = New System.Drawing.Size(85, 22)
        TextTradeDisAmtPrintName.TabIndex = 10
        ToolTip1.SetToolTip(TextTradeDisAmtPrintName, "Please Enter Print Name Of Discount 2 Amt.")
        '
        'TextTradeDisAmtSize
        '
        TextTradeDisAmtSize.AcceptsReturn = True
        TextTradeDisAmtSize.BackColor = System.Drawing.SystemColors.Window
        TextTradeDisAmtSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextTradeDisAmtSize.Cursor = System.Windows.Forms.Cursors.IBeam
        TextTradeDisAmtSize.Location = New System.Drawing.Point(296, 108)
        TextTradeDisAmtSize.MaxLength = 3
        TextTradeDisAmtSize.Name = "TextTradeDisAmtSize"
        TextTradeDisAmtSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextTradeDisAmtSize.Size = New System.Drawing.Size(41, 22)
        TextTradeDisAmtSize.TabIndex = 13
        TextTradeDisAmtSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextTradeDisAmtSize, "Please Enter Size Of Discount 2 Amt.")
        '
        'TxtDiscount4AmtPrintName
        '
        TxtDiscount4AmtPrintName.AcceptsReturn = True
        TxtDiscount4AmtPrintName.BackColor = System.Drawing.SystemColors.Window
        TxtDiscount4AmtPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtDiscount4AmtPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtDiscount4AmtPrintName.Location = New System.Drawing.Point(139, 220)
        TxtDiscount4AmtPrintName.MaxLength = 20
        TxtDiscount4AmtPrintName.Name = "TxtDiscount4AmtPrintName"
        TxtDiscount4AmtPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        TxtDiscount4AmtPrintName.Size = New System.Drawing.Size(85, 22)
        TxtDiscount4AmtPrintName.TabIndex = 24
        ToolTip1.SetToolTip(TxtDiscount4AmtPrintName, "Please Enter Print Name Of Discount 4 Amt.")
        '
        'TxtDiscount4AmtPos
        '
        TxtDiscount4AmtPos.AcceptsReturn = True
        TxtDiscount4AmtPos.BackColor = System.Drawing.SystemColors.Window
        TxtDiscount4AmtPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtDiscount4AmtPos.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtDiscount4AmtPos.Location = New System.Drawing.Point(238, 220)
        TxtDiscount4AmtPos.MaxLength = 3
        TxtDiscount4AmtPos.Name = "TxtDiscount4AmtPos"
        TxtDiscount4AmtPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        TxtDiscount4AmtPos.Size = New System.Drawing.Size(41, 22)
        TxtDiscount4AmtPos.TabIndex = 25
        TxtDiscount4AmtPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TxtDiscount4AmtPos, "Please Enter Position Of Discount 4 Amt.")
        '
        'ChkDiscount4Amt
        '
        ChkDiscount4Amt.AutoSize = True
        ChkDiscount4Amt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        ChkDiscount4Amt.Cursor = System.Windows.Forms.Cursors.Default
        ChkDiscount4Amt.Location = New System.Drawing.Point(7, 222)
        ChkDiscount4Amt.Name = "ChkDiscount4Amt"
        ChkDiscount4Amt.RightToLeft = System.Windows.Forms.RightToLeft.No
        ChkDiscount4Amt.Size = New System.Drawing.Size(115, 20)
        ChkDiscount4Amt.TabIndex = 23
        ChkDiscount4Amt.Text = "Discount 4 Amt"
        ChkDiscount4Amt.UseVisualStyleBackColor = False
        '
        'TxtDiscount4PerPrintName
        '
        TxtDiscount4PerPrintName.AcceptsReturn = True
        TxtDiscount4PerPrintName.BackColor = System.Drawing.SystemColors.Window
        TxtDiscount4PerPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtDiscount4PerPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtDiscount4PerPrintName.Location = New System.Drawing.Point(139, 192)
        TxtDiscount4PerPrintName.MaxLength = 20
        TxtDiscount4PerPrintName.Name = "TxtDiscount4PerPrintName"
        TxtDiscount4PerPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        TxtDiscount4PerPrintName.Size = New System.Drawing.Size(85, 22)
        TxtDiscount4PerPrintName.TabIndex = 21
        ToolTip1.SetToolTip(TxtDiscount4PerPrintName, "Please Enter Print Name Of Discount 4 Per.")
        '
        'TxtDiscount4PerPos
        '
        TxtDiscount4PerPos.AcceptsReturn = True
        TxtDiscount4PerPos.BackColor = System.Drawing.SystemColors.Window
        TxtDiscount4PerPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtDiscount4PerPos.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtDiscount4PerPos.Location = New System.Drawing.Point(238, 192)
        TxtDiscount4PerPos.MaxLength = 3
        TxtDiscount4PerPos.Name = "TxtDiscount4PerPos"
        TxtDiscount4PerPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        TxtDiscount4PerPos.Size = New System.Drawing.Size(41, 22)
        TxtDiscount4PerPos.TabIndex = 22
        TxtDiscount4PerPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TxtDiscount4PerPos, "Please Enter Position Of Discount 4 Per.")
        '
        'ChkDiscount4Per
        '
        ChkDiscount4Per.AutoSize = True
        ChkDiscount4Per.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        ChkDiscount4Per.Cursor = System.Windows.Forms.Cursors.Default
        ChkDiscount4Per.Location = New System.Drawing.Point(7, 194)
        ChkDiscount4Per.Name = "ChkDiscount4Per"
        ChkDiscount4Per.RightToLeft = System.Windows.Forms.RightToLeft.No
        ChkDiscount4Per.Size = New System.Drawing.Size(113, 20)
        ChkDiscount4Per.TabIndex = 20
        ChkDiscount4Per.Text = "Discount 4 Per"
        ChkDiscount4Per.UseVisualStyleBackColor = False
        '
        'ChkDiscount3Amt
        '
        ChkDiscount3Amt.AutoSize = True
        ChkDiscount3Amt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        ChkDiscount3Amt.Cursor = System.Windows.Forms.Cursors.Default
        ChkDiscount3Amt.Location = New System.Drawing.Point(7, 166)
        ChkDiscount3Amt.Name = "ChkDiscount3Amt"
        ChkDiscount3Amt.RightToLeft = System.Windows.Forms.RightToLeft.No
        ChkDiscount3Amt.Size = New System.Drawing.Size(115, 20)
        ChkDiscount3Amt.TabIndex = 17
        ChkDiscount3Amt.Text = "Discount 3 Amt"
        ChkDiscount3Amt.UseVisualStyleBackColor = False
        '
        'TxtDiscount3AmtPrintName
        '
        TxtDiscount3AmtPrintName.AcceptsReturn = True
        TxtDiscount3AmtPrintName.BackColor = System.Drawing.SystemColors.Window
        TxtDiscount3AmtPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtDiscount3AmtPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtDiscount3AmtPrintName.Location = New System.Drawing.Point(139, 164)
        TxtDiscount3AmtPrintName.MaxLength = 20
        TxtDiscount3AmtPrintName.Name = "TxtDiscount3AmtPrintName"
        TxtDiscount3AmtPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        TxtDiscount3AmtPrintName.Size = New System.Drawing.Size(85, 22)
        TxtDiscount3AmtPrintName.TabIndex = 18
        ToolTip1.SetToolTip(TxtDiscount3AmtPrintName, "Please Enter Print Name Of Discount 3 Amt.")
        '
        'TxtDiscount3AmtPos
        '
        TxtDiscount3AmtPos.AcceptsReturn = True
        TxtDiscount3AmtPos.BackColor = System.Drawing.SystemColors.Window
        TxtDiscount3AmtPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtDiscount3AmtPos.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtDiscount3AmtPos.Location = New System.Drawing.Point(238, 164)
        TxtDiscount3AmtPos.MaxLength = 3
        TxtDiscount3AmtPos.Name = "TxtDiscount3AmtPos"
        TxtDiscount3AmtPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        TxtDiscount3AmtPos.Size = New System.Drawing.Size(41, 22)
        TxtDiscount3AmtPos.TabIndex = 19
        TxtDiscount3AmtPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TxtDiscount3AmtPos, "Please Enter Position Of Discount 3 Amt.")
        '
        'ChkboxDiscountAmt
        '
        ChkboxDiscountAmt.AutoSize = True
        ChkboxDiscountAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        ChkboxDiscountAmt.Cursor = System.Windows.Forms.Cursors.Default
        ChkboxDiscountAmt.Location = New System.Drawing.Point(7, 54)
        ChkboxDiscountAmt.Name = "ChkboxDiscountAmt"
        ChkboxDiscountAmt.RightToLeft = System.Windows.Forms.RightToLeft.No
        ChkboxDiscountAmt.Size = New System.Drawing.Size(115, 20)
        ChkboxDiscountAmt.TabIndex = 3
        ChkboxDiscountAmt.Text = "Discount 1 Amt"
        ChkboxDiscountAmt.UseVisualStyleBackColor = False
        '
        'TextDiscountAmtPos
        '
        TextDiscountAmtPos.AcceptsReturn = True
        TextDiscountAmtPos.BackColor = System.Drawing.SystemColors.Window
        TextDiscountAmtPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextDiscountAmtPos.Cursor = System.Windows.Forms.Cursors.IBeam
        TextDiscountAmtPos.Location = New System.Drawing.Point(238, 52)
        TextDiscountAmtPos.MaxLength = 3
        TextDiscountAmtPos.Name = "TextDiscountAmtPos"
        TextDiscountAmtPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextDiscountAmtPos.Size = New System.Drawing.Size(41, 22)
        TextDiscountAmtPos.TabIndex = 5
        TextDiscountAmtPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextDiscountAmtPos, "Please Enter Position Of Discount 1 Amt.")
        '
        'TextDiscountRSSize
        '
        TextDiscountRSSize.AcceptsReturn = True
        TextDiscountRSSize.BackColor = System.Drawing.SystemColors.Window
        TextDiscountRSSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextDiscountRSSize.Cursor = System.Windows.Forms.Cursors.IBeam
        TextDiscountRSSize.Location = New System.Drawing.Point(296, 248)
        TextDiscountRSSize.MaxLength = 3
        TextDiscountRSSize.Name = "TextDiscountRSSize"
        TextDiscountRSSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextDiscountRSSize.Size = New System.Drawing.Size(41, 22)
        TextDiscountRSSize.TabIndex = 29
        TextDiscountRSSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextDiscountRSSize, "Please Enter Size Of Discount RS.")
        '
        'ChkboxDiscountRS
        '
        ChkboxDiscountRS.AutoSize = True
        ChkboxDiscountRS.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        ChkboxDiscountRS.Cursor = System.Windows.Forms.Cursors.Default
        ChkboxDiscountRS.Location = New System.Drawing.Point(7, 250)
        ChkboxDiscountRS.Name = "ChkboxDiscountRS"
        ChkboxDiscountRS.RightToLeft = System.Windows.Forms.RightToLeft.No
        ChkboxDiscountRS.Size = New System.Drawing.Size(101, 20)
        ChkboxDiscountRS.TabIndex = 26
        ChkboxDiscountRS.Text = "Discount RS"
        ChkboxDiscountRS.UseVisualStyleBackColor = False
        '
        'TextDiscountRSPos
        '
        TextDiscountRSPos.AcceptsReturn = True
        TextDiscountRSPos.BackColor = System.Drawing.SystemColors.Window
        TextDiscountRSPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextDiscountRSPos.Cursor = System.Windows.Forms.Cursors.IBeam
        TextDiscountRSPos.Location = New System.Drawing.Point(238, 248)
        TextDiscountRSPos.MaxLength = 3
        TextDiscountRSPos.Name = "TextDiscountRSPos"
        TextDiscountRSPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextDiscountRSPos.Size = New System.Drawing.Size(41, 22)
        TextDiscountRSPos.TabIndex = 28
        TextDiscountRSPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextDiscountRSPos, "Please Enter Position Of Discount RS.")
        '
        'TextDiscountRSPrintName
        '
        TextDiscountRSPrintName.AcceptsReturn = True
        TextDiscountRSPrintName.BackColor = System.Drawing.SystemColors.Window
        TextDiscountRSPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextDiscountRSPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        TextDiscountRSPrintName.Location = New System.Drawing.Point(139, 248)
        TextDiscountRSPrintName.MaxLength = 20
        TextDiscountRSPrintName.Name = "TextDiscountRSPrintName"
        TextDiscountRSPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextDiscountRSPrintName.Size = New System.Drawing.Size(85, 22)
        TextDiscountRSPrintName.TabIndex = 27
        ToolTip1.SetToolTip(TextDiscountRSPrintName, "Please Enter Print Name Of Discount RS.")
        '
        'TextDisForNetSize
        '
        TextDisForNetSize.AcceptsReturn = True
        TextDisForNetSize.BackColor = System.Drawing.SystemColors.Window
        TextDisForNetSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextDisForNetSize.Cursor = System.Windows.Forms.Cursors.IBeam
        TextDisForNetSize.Location = New System.Drawing.Point(296, 304)
        TextDisForNetSize.MaxLength = 3
        TextDisForNetSize.Name = "TextDisForNetSize"
        TextDisForNetSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextDisForNetSize.Size = New System.Drawing.Size(41, 22)
        TextDisForNetSize.TabIndex = 37
        TextDisForNetSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextDisForNetSize, "Please Enter Size Of Dis For Net.")
        '
        'TextDiscountRsqtySize
        '
        TextDiscountRsqtySize.AcceptsReturn = True
        TextDiscountRsqtySize.BackColor = System.Drawing.SystemColors.Window
        TextDiscountRsqtySize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextDiscountRsqtySize.Cursor = System.Windows.Forms.Cursors.IBeam
        TextDiscountRsqtySize.Location = New System.Drawing.Point(296, 277)
        TextDiscountRsqtySize.MaxLength = 3
        TextDiscountRsqtySize.Name = "TextDiscountRsqtySize"
        TextDiscountRsqtySize.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextDiscountRsqtySize.Size = New System.Drawing.Size(41, 22)
        TextDiscountRsqtySize.TabIndex = 33
        TextDiscountRsqtySize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextDiscountRsqtySize, "Please Enter Size Of Discount RS Qty.")
        '
        'TextDiscountAmtPrintName
        '
        TextDiscountAmtPrintName.AcceptsReturn = True
        TextDiscountAmtPrintName.BackColor = System.Drawing.SystemColors.Window
        TextDiscountAmtPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextDiscountAmtPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        TextDiscountAmtPrintName.Location = New System.Drawing.Point(139, 52)
        TextDiscountAmtPrintName.MaxLength = 20
        TextDiscountAmtPrintName.Name = "TextDiscountAmtPrintName"
        TextDiscountAmtPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextDiscountAmtPrintName.Size = New System.Drawing.Size(85, 22)
        TextDiscountAmtPrintName.TabIndex = 4
        ToolTip1.SetToolTip(TextDiscountAmtPrintName, "Please Enter Print Name Of Discount 1 Amt.")
        '
        'ChkboxDiscountRsqty
        '
        ChkboxDiscountRsqty.AutoSize = True
        ChkboxDiscountRsqty.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        ChkboxDiscountRsqty.Cursor = System.Windows.Forms.Cursors.Default
        ChkboxDiscountRsqty.Location = New System.Drawing.Point(7, 278)
        ChkboxDiscountRsqty.Name = "ChkboxDiscountRsqty"
        ChkboxDiscountRsqty.RightToLeft = System.Windows.Forms.RightToLeft.No
        ChkboxDiscountRsqty.Size = New System.Drawing.Size(122, 20)
        ChkboxDiscountRsqty.TabIndex = 30
        ChkboxDiscountRsqty.Text = "Discount Rs Qty"
        ChkboxDiscountRsqty.UseVisualStyleBackColor = False
        '
        'ChkboxDisForNet
        '
        ChkboxDisForNet.AutoSize = True
        ChkboxDisForNet.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        ChkboxDisForNet.Cursor = System.Windows.Forms.Cursors.Default
        ChkboxDisForNet.Location = New System.Drawing.Point(7, 306)
        ChkboxDisForNet.Name = "ChkboxDisForNet"
        ChkboxDisForNet.RightToLeft = System.Windows.Forms.RightToLeft.No
        ChkboxDisForNet.Size = New System.Drawing.Size(94, 20)
        ChkboxDisForNet.TabIndex = 34
        ChkboxDisForNet.Text = "Dis For Net"
        ChkboxDisForNet.UseVisualStyleBackColor = False
        '
        'TextDisForNetPrintName
        '
        TextDisForNetPrintName.AcceptsReturn = True
        TextDisForNetPrintName.BackColor = System.Drawing.SystemColors.Window
        TextDisForNetPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextDisForNetPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        TextDisForNetPrintName.Location = New System.Drawing.Point(139, 304)
        TextDisForNetPrintName.MaxLength = 20
        TextDisForNetPrintName.Name = "TextDisForNetPrintName"
        TextDisForNetPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextDisForNetPrintName.Size = New System.Drawing.Size(85, 22)
        TextDisForNetPrintName.TabIndex = 35
        ToolTip1.SetToolTip(TextDisForNetPrintName, "Please Enter Print Name Of Dis For Net.")
        '
        'TextDiscountRsqtyPos
        '
        TextDiscountRsqtyPos.AcceptsReturn = True
        TextDiscountRsqtyPos.BackColor = System.Drawing.SystemColors.Window
        TextDiscountRsqtyPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextDiscountRsqtyPos.Cursor = System.Windows.Forms.Cursors.IBeam
        TextDiscountRsqtyPos.Location = New System.Drawing.Point(238, 276)
        TextDiscountRsqtyPos.MaxLength = 3
        TextDiscountRsqtyPos.Name = "TextDiscountRsqtyPos"
        TextDiscountRsqtyPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextDiscountRsqtyPos.Size = New System.Drawing.Size(41, 22)
        TextDiscountRsqtyPos.TabIndex = 32
        TextDiscountRsqtyPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextDiscountRsqtyPos, "Please Enter Position Of Discount RS Qty.")
        '
        'TextDisForNetPos
        '
        TextDisForNetPos.AcceptsReturn = True
        TextDisForNetPos.BackColor = System.Drawing.SystemColors.Window
        TextDisForNetPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextDisForNetPos.Cursor = System.Windows.Forms.Cursors.IBeam
        TextDisForNetPos.Location = New System.Drawing.Point(238, 304)
        TextDisForNetPos.MaxLength = 3
        TextDisForNetPos.Name = "TextDisForNetPos"
        TextDisForNetPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextDisForNetPos.Size = New System.Drawing.Size(41, 22)
        TextDisForNetPos.TabIndex = 36
        TextDisForNetPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextDisForNetPos, "Please Enter Position Of Dis For Net.")
        '
        'TextDiscountRsqtyPrintName
        '
        TextDiscountRsqtyPrintName.AcceptsReturn = True
        TextDiscountRsqtyPrintName.BackColor = System.Drawing.SystemColors.Window
        TextDiscountRsqtyPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextDiscountRsqtyPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        TextDiscountRsqtyPrintName.Location = New System.Drawing.Point(139, 276)
        TextDiscountRsqtyPrintName.MaxLength = 20
        TextDiscountRsqtyPrintName.Name = "TextDiscountRsqtyPrintName"
        TextDiscountRsqtyPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextDiscountRsqtyPrintName.Size = New System.Drawing.Size(85, 22)
        TextDiscountRsqtyPrintName.TabIndex = 31
        ToolTip1.SetToolTip(TextDiscountRsqtyPrintName, "Please Enter Print Name Of Discount RS Qty.")
        '
        'Label3
        '
        Label3.AutoSize = True
        Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Label3.Location = New System.Drawing.Point(7, 2)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(73, 16)
        Label3.TabIndex = 0
        Label3.Text = "PartiCulars"
        '
        'Label5
        '
        Label5.AutoSize = True
        Label5.Location = New System.Drawing.Point(138, 2)
        Label5.Name = "Label5"
        Label5.Size = New System.Drawing.Size(74, 16)
        Label5.TabIndex = 1
        Label5.Text = "Print Name"
        '
        'Label8
        '
        Label8.AutoSize = True
        Label8.Location = New System.Drawing.Point(238, 2)
        Label8.Name = "Label8"
        Label8.Size = New System.Drawing.Size(32, 16)
        Label8.TabIndex = 2
        Label8.Text = "Pos"
        '
        'ChkDiscount3Per
        '
        ChkDiscount3Per.AutoSize = True
        ChkDiscount3Per.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        ChkDiscount3Per.Cursor = System.Windows.Forms.Cursors.Default
        ChkDiscount3Per.Location = New System.Drawing.Point(7, 138)
        ChkDiscount3Per.Name = "ChkDiscount3Per"
        ChkDiscount3Per.RightToLeft = System.Windows.Forms.RightToLeft.No
        ChkDiscount3Per.Size = New System.Drawing.Size(113, 20)
        ChkDiscount3Per.TabIndex = 14
        ChkDiscount3Per.Text = "Discount 3 Per"
        ChkDiscount3Per.UseVisualStyleBackColor = False
        '
        'TxtDiscount3PerPrintName
        '
        TxtDiscount3PerPrintName.AcceptsReturn = True
        TxtDiscount3PerPrintName.BackColor = System.Drawing.SystemColors.Window
        TxtDiscount3PerPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtDiscount3PerPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtDiscount3PerPrintName.Location = New System.Drawing.Point(139, 136)
        TxtDiscount3PerPrintName.MaxLength = 20
        TxtDiscount3PerPrintName.Name = "TxtDiscount3PerPrintName"
        TxtDiscount3PerPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        TxtDiscount3PerPrintName.Size = New System.Drawing.Size(85, 22)
        TxtDiscount3PerPrintName.TabIndex = 15
        ToolTip1.SetToolTip(TxtDiscount3PerPrintName, "Please Enter Print Name Of Discount 3 Per.")
        '
        'TxtDiscount3PerPos
        '
        TxtDiscount3PerPos.AcceptsReturn = True
        TxtDiscount3PerPos.BackColor = System.Drawing.SystemColors.Window
        TxtDiscount3PerPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtDiscount3PerPos.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtDiscount3PerPos.Location = New System.Drawing.Point(238, 136)
        TxtDiscount3PerPos.MaxLength = 3
        TxtDiscount3PerPos.Name = "TxtDiscount3PerPos"
        TxtDiscount3PerPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        TxtDiscount3PerPos.Size = New System.Drawing.Size(41, 22)
        TxtDiscount3PerPos.TabIndex = 16
        TxtDiscount3PerPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TxtDiscount3PerPos, "Please Enter Position Of Discount 3 Per.")
        '
        'Panel1
        '
        Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Panel1.Controls.Add(ChkSpecificcessTaxPer)
        Panel1.Controls.Add(TxtSpecificcessTaxPerPrintName)
        Panel1.Controls.Add(TxtSpecificcessTaxPerPos)
        Panel1.Controls.Add(ChkCessTax)
        Panel1.Controls.Add(TxtCessTaxPrintName)
        Panel1.Controls.Add(TxtCessTaxPos)
        Panel1.Controls.Add(ChkCessTaxPer)
        Panel1.Controls.Add(TxtCessTaxPerPrintName)
        Panel1.Controls.Add(TxtCessTaxPerPos)
        Panel1.Controls.Add(ChkTaxableAmt)
        Panel1.Controls.Add(TxtTaxableAmtPrintName)
        Panel1.Controls.Add(TxtTaxableAmtPos)
        Panel1.Controls.Add(ChkIGSTTax)
        Panel1.Controls.Add(TxtIGSTTaxPrintName)
        Panel1.Controls.Add(TxtIGSTTaxPos)
        Panel1.Controls.Add(ChkIGSTTaxPer)
        Panel1.Controls.Add(TxtIGSTTaxPerPrintName)
        Panel1.Controls.Add(TxtIGSTTaxPerPos)
        Panel1.Controls.Add(TxtCGSTTaxPrintName)
        Panel1.Controls.Add(TxtCGSTTaxPos)
        Panel1.Controls.Add(ChkCGSTTax)
        Panel1.Controls.Add(TxtCGSTTaxPerPrintName)
        Panel1.Controls.Add(TxtCGSTTaxPerPos)
        Panel1.Controls.Add(ChkCGSTTaxPer)
        Panel1.Controls.Add(TxtSGSTTaxPrintName)
        Panel1.Controls.Add(TxtSGSTTaxPos)
        Panel1.Controls.Add(ChkSGSTTax)
        Panel1.Controls.Add(ChkSGSTTaxPer)
        Panel1.Controls.Add(TxtSGSTTaxPerPrintName)
        Panel1.Controls.Add(TxtSGSTTaxPerPos)
        Panel1.Controls.Add(Label2)
        Panel1.Controls.Add(Label4)
        Panel1.Controls.Add(Label6)
        Panel1.Controls.Add(ChkSpecificcessTax)
        Panel1.Controls.Add(TxtSpecificcessTaxPrintName)
        Panel1.Controls.Add(TxtSpecificcessTaxPos)
        Panel1.ForeColor = System.Drawing.Color.Black
        Panel1.Location = New System.Drawing.Point(2, -1)
        Panel1.Name = "Panel1"
        Panel1.Size = New System.Drawing.Size(376, 372)
        Panel1.TabIndex = 0
        '
        'ChkSpecificcessTaxPer
        '
        ChkSpecificcessTaxPer.AutoSize = True
        ChkSpecificcessTaxPer.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        ChkSpecificcessTaxPer.Cursor = System.Windows.Forms.Cursors.Default
        ChkSpecificcessTaxPer.Location = New System.Drawing.Point(5, 233)
        ChkSpecificcessTaxPer.Name = "ChkSpecificcessTaxPer"
        ChkSpecificcessTaxPer.RightToLeft = System.Windows.Forms.RightToLeft.No
        ChkSpecificcessTaxPer.Size = New System.Drawing.Size(159, 20)
        ChkSpecificcessTaxPer.TabIndex = 24
        ChkSpecificcessTaxPer.Text = "Specific Cess Tax Per"
        ChkSpecificcessTaxPer.UseVisualStyleBackColor = False
        '
        'TxtSpecificcessTaxPerPrintName
        '
        TxtSpecificcessTaxPerPrintName.AcceptsReturn = True
        TxtSpecificcessTaxPerPrintName.BackColor = System.Drawing.SystemColors.Window
        TxtSpecificcessTaxPerPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtSpecificcessTaxPerPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtSpecificcessTaxPerPrintName.Location = New System.Drawing.Point(166, 233)
        TxtSpecificcessTaxPerPrintName.MaxLength = 20
        TxtSpecificcessTaxPerPrintName.Name = "TxtSpecificcessTaxPerPrintName"
        TxtSpecificcessTaxPerPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        TxtSpecificcessTaxPerPrintName.Size = New System.Drawing.Size(85, 22)
        TxtSpecificcessTaxPerPrintName.TabIndex = 25
        ToolTip1.SetToolTip(TxtSpecificcessTaxPerPrintName, "Please Enter Print Name Of Specific Cess Tax Per.")
        '
        'TxtSpecificcessTaxPerPos
        '
        TxtSpecificcessTaxPerPos.AcceptsReturn = True
        TxtSpecificcessTaxPerPos.BackColor = System.Drawing.SystemColors.Window
        TxtSpecificcessTaxPerPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtSpecificcessTaxPerPos.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtSpecificcessTaxPerPos.Location = New System.Drawing.Point(280, 233)
        TxtSpecificcessTaxPerPos.MaxLength = 3
        TxtSpecificcessTaxPerPos.Name = "TxtSpecificcessTaxPerPos"
    End Sub

End Class
