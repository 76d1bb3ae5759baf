Partial Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Me.TabPage4.Controls.Add(Me.Label40)
        Me.TabPage4.Controls.Add(Me.Label38)
        Me.TabPage4.Controls.Add(Me.Label35)
        Me.TabPage4.Location = New System.Drawing.Point(4, 25)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(777, 371)
        Me.TabPage4.TabIndex = 0
        Me.TabPage4.Text = "Bill Control"
        '
        'BtnNext1
        '
        Me.BtnNext1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnNext1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnNext1.Location = New System.Drawing.Point(737, 342)
        Me.BtnNext1.Name = "BtnNext1"
        Me.BtnNext1.Size = New System.Drawing.Size(36, 25)
        Me.BtnNext1.TabIndex = 68
        Me.BtnNext1.TabStop = False
        Me.BtnNext1.Text = ">>"
        Me.ToolTip1.SetToolTip(Me.BtnNext1, "Please Click Here For Next Tab.")
        Me.BtnNext1.UseVisualStyleBackColor = False
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.LightGray
        Me.Label13.Location = New System.Drawing.Point(297, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(2, 371)
        Me.Label13.TabIndex = 65
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(300, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(477, 16)
        Me.Label14.TabIndex = 67
        Me.Label14.Text = "Bill Middle Control"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(0, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(296, 16)
        Me.Label10.TabIndex = 66
        Me.Label10.Text = "Bill Header Control"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextPageLength
        '
        Me.TextPageLength.AcceptsReturn = True
        Me.TextPageLength.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextPageLength.Location = New System.Drawing.Point(196, 86)
        Me.TextPageLength.Name = "TextPageLength"
        Me.TextPageLength.Size = New System.Drawing.Size(90, 22)
        Me.TextPageLength.TabIndex = 2
        Me.TextPageLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextNetRatePrintSize
        '
        Me.TextNetRatePrintSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextNetRatePrintSize.Location = New System.Drawing.Point(501, 162)
        Me.TextNetRatePrintSize.Name = "TextNetRatePrintSize"
        Me.TextNetRatePrintSize.Size = New System.Drawing.Size(90, 22)
        Me.TextNetRatePrintSize.TabIndex = 9
        Me.TextNetRatePrintSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextExpToPrintFormat
        '
        Me.TextExpToPrintFormat.AcceptsReturn = True
        Me.TextExpToPrintFormat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextExpToPrintFormat.Location = New System.Drawing.Point(501, 134)
        Me.TextExpToPrintFormat.Name = "TextExpToPrintFormat"
        Me.TextExpToPrintFormat.Size = New System.Drawing.Size(90, 22)
        Me.TextExpToPrintFormat.TabIndex = 8
        '
        'TextProdCompType
        '
        Me.TextProdCompType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextProdCompType.Location = New System.Drawing.Point(501, 49)
        Me.TextProdCompType.Name = "TextProdCompType"
        Me.TextProdCompType.Size = New System.Drawing.Size(90, 22)
        Me.TextProdCompType.TabIndex = 5
        Me.TextProdCompType.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextQtyFormat
        '
        Me.TextQtyFormat.AcceptsReturn = True
        Me.TextQtyFormat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextQtyFormat.Location = New System.Drawing.Point(501, 77)
        Me.TextQtyFormat.Name = "TextQtyFormat"
        Me.TextQtyFormat.Size = New System.Drawing.Size(90, 22)
        Me.TextQtyFormat.TabIndex = 6
        '
        'TextExpDateFormat
        '
        Me.TextExpDateFormat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextExpDateFormat.Location = New System.Drawing.Point(501, 106)
        Me.TextExpDateFormat.Name = "TextExpDateFormat"
        Me.TextExpDateFormat.Size = New System.Drawing.Size(90, 22)
        Me.TextExpDateFormat.TabIndex = 7
        '
        'TextPHeaderType
        '
        Me.TextPHeaderType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextPHeaderType.Location = New System.Drawing.Point(196, 56)
        Me.TextPHeaderType.Name = "TextPHeaderType"
        Me.TextPHeaderType.Size = New System.Drawing.Size(90, 22)
        Me.TextPHeaderType.TabIndex = 1
        Me.TextPHeaderType.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextProductOrder
        '
        Me.TextProductOrder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextProductOrder.Location = New System.Drawing.Point(501, 21)
        Me.TextProductOrder.Name = "TextProductOrder"
        Me.TextProductOrder.Size = New System.Drawing.Size(90, 22)
        Me.TextProductOrder.TabIndex = 4
        Me.TextProductOrder.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextInvoicePrintNo
        '
        Me.TextInvoicePrintNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextInvoicePrintNo.Location = New System.Drawing.Point(196, 26)
        Me.TextInvoicePrintNo.Name = "TextInvoicePrintNo"
        Me.TextInvoicePrintNo.ReadOnly = True
        Me.TextInvoicePrintNo.Size = New System.Drawing.Size(90, 22)
        Me.TextInvoicePrintNo.TabIndex = 0
        Me.TextInvoicePrintNo.Text = "4444"
        Me.TextInvoicePrintNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(9, 86)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(103, 16)
        Me.Label46.TabIndex = 61
        Me.Label46.Text = "Paper Print Size"
        '
        'ChkboxProductMultiLine
        '
        Me.ChkboxProductMultiLine.AutoSize = True
        Me.ChkboxProductMultiLine.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkboxProductMultiLine.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkboxProductMultiLine.Location = New System.Drawing.Point(595, 201)
        Me.ChkboxProductMultiLine.Name = "ChkboxProductMultiLine"
        Me.ChkboxProductMultiLine.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkboxProductMultiLine.Size = New System.Drawing.Size(170, 20)
        Me.ChkboxProductMultiLine.TabIndex = 14
        Me.ChkboxProductMultiLine.Text = "Print Product In MultiLine"
        Me.ChkboxProductMultiLine.UseVisualStyleBackColor = False
        '
        'ChkboxNetTotal
        '
        Me.ChkboxNetTotal.AutoSize = True
        Me.ChkboxNetTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkboxNetTotal.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkboxNetTotal.Location = New System.Drawing.Point(317, 288)
        Me.ChkboxNetTotal.Name = "ChkboxNetTotal"
        Me.ChkboxNetTotal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkboxNetTotal.Size = New System.Drawing.Size(159, 20)
        Me.ChkboxNetTotal.TabIndex = 13
        Me.ChkboxNetTotal.Text = "Print Net Total Amount"
        Me.ChkboxNetTotal.UseVisualStyleBackColor = False
        '
        'ChkboxNetRateWithoutRupeesDiscount
        '
        Me.ChkboxNetRateWithoutRupeesDiscount.AutoSize = True
        Me.ChkboxNetRateWithoutRupeesDiscount.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkboxNetRateWithoutRupeesDiscount.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkboxNetRateWithoutRupeesDiscount.Location = New System.Drawing.Point(317, 258)
        Me.ChkboxNetRateWithoutRupeesDiscount.Name = "ChkboxNetRateWithoutRupeesDiscount"
        Me.ChkboxNetRateWithoutRupeesDiscount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkboxNetRateWithoutRupeesDiscount.Size = New System.Drawing.Size(262, 20)
        Me.ChkboxNetRateWithoutRupeesDiscount.TabIndex = 12
        Me.ChkboxNetRateWithoutRupeesDiscount.Text = "Print Net Rate Without Rupees Discount"
        Me.ChkboxNetRateWithoutRupeesDiscount.UseVisualStyleBackColor = False
        '
        'ChkboxDiscountAddLessPrint
        '
        Me.ChkboxDiscountAddLessPrint.AutoSize = True
        Me.ChkboxDiscountAddLessPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkboxDiscountAddLessPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkboxDiscountAddLessPrint.Location = New System.Drawing.Point(317, 230)
        Me.ChkboxDiscountAddLessPrint.Name = "ChkboxDiscountAddLessPrint"
        Me.ChkboxDiscountAddLessPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkboxDiscountAddLessPrint.Size = New System.Drawing.Size(228, 20)
        Me.ChkboxDiscountAddLessPrint.TabIndex = 11
        Me.ChkboxDiscountAddLessPrint.Text = "Discount Add Less Print                    "
        Me.ChkboxDiscountAddLessPrint.UseVisualStyleBackColor = False
        '
        'ChkboxQtyWithPack
        '
        Me.ChkboxQtyWithPack.AutoSize = True
        Me.ChkboxQtyWithPack.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkboxQtyWithPack.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkboxQtyWithPack.Location = New System.Drawing.Point(317, 201)
        Me.ChkboxQtyWithPack.Name = "ChkboxQtyWithPack"
        Me.ChkboxQtyWithPack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkboxQtyWithPack.Size = New System.Drawing.Size(201, 20)
        Me.ChkboxQtyWithPack.TabIndex = 10
        Me.ChkboxQtyWithPack.Text = "Print Qty With Pack in Product"
        Me.ChkboxQtyWithPack.UseVisualStyleBackColor = False
        '
        'ChkboxMultiMRP
        '
        Me.ChkboxMultiMRP.AutoSize = True
        Me.ChkboxMultiMRP.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkboxMultiMRP.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkboxMultiMRP.Location = New System.Drawing.Point(595, 258)
        Me.ChkboxMultiMRP.Name = "ChkboxMultiMRP"
        Me.ChkboxMultiMRP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkboxMultiMRP.Size = New System.Drawing.Size(109, 20)
        Me.ChkboxMultiMRP.TabIndex = 16
        Me.ChkboxMultiMRP.Text = "Multi Mrp Print"
        Me.ChkboxMultiMRP.UseVisualStyleBackColor = False
        '
        'ChkboxAmountOnTax
        '
        Me.ChkboxAmountOnTax.AutoSize = True
        Me.ChkboxAmountOnTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkboxAmountOnTax.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkboxAmountOnTax.Location = New System.Drawing.Point(595, 230)
        Me.ChkboxAmountOnTax.Name = "ChkboxAmountOnTax"
        Me.ChkboxAmountOnTax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkboxAmountOnTax.Size = New System.Drawing.Size(173, 20)
        Me.ChkboxAmountOnTax.TabIndex = 15
        Me.ChkboxAmountOnTax.Text = "Print On  Amount For Tax"
        Me.ChkboxAmountOnTax.UseVisualStyleBackColor = False
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(314, 162)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(119, 16)
        Me.Label45.TabIndex = 25
        Me.Label45.Text = "Net Rate Print Size"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(314, 134)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(122, 16)
        Me.Label44.TabIndex = 23
        Me.Label44.Text = "ExpTo Print Format"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(314, 49)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(126, 16)
        Me.Label43.TabIndex = 21
        Me.Label43.Text = "Product's Print Field"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(314, 77)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(73, 16)
        Me.Label42.TabIndex = 19
        Me.Label42.Text = "Qty Format"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(314, 106)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(108, 16)
        Me.Label41.TabIndex = 17
        Me.Label41.Text = "Exp Date Format"
        '
        'CheckBoxProductHeader
        '
        Me.CheckBoxProductHeader.AutoSize = True
        Me.CheckBoxProductHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CheckBoxProductHeader.Location = New System.Drawing.Point(9, 118)
        Me.CheckBoxProductHeader.Name = "CheckBoxProductHeader"
        Me.CheckBoxProductHeader.Size = New System.Drawing.Size(181, 20)
        Me.CheckBoxProductHeader.TabIndex = 3
        Me.CheckBoxProductHeader.Text = "Product Header Print          "
        Me.CheckBoxProductHeader.UseVisualStyleBackColor = False
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(9, 56)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(167, 16)
        Me.Label40.TabIndex = 14
        Me.Label40.Text = "Product Header Print Type"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(314, 21)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(153, 16)
        Me.Label38.TabIndex = 10
        Me.Label38.Text = "Product Print Order Style"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(9, 26)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(88, 16)
        Me.Label35.TabIndex = 4
        Me.Label35.Text = "Bill Print Style"
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TabPage5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage5.Controls.Add(Me.Panel6)
        Me.TabPage5.Controls.Add(Me.Panel3)
        Me.TabPage5.Location = New System.Drawing.Point(4, 25)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(777, 371)
        Me.TabPage5.TabIndex = 1
        Me.TabPage5.Text = "Bill Header"
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.BtnP1)
        Me.Panel6.Controls.Add(Me.BtnN2)
        Me.Panel6.Controls.Add(Me.Label48)
        Me.Panel6.Controls.Add(Me.TextHeadline10)
        Me.Panel6.Location = New System.Drawing.Point(-3, 39)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(780, 329)
        Me.Panel6.TabIndex = 4
        '
        'BtnP1
        '
        Me.BtnP1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnP1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnP1.Location = New System.Drawing.Point(701, 300)
        Me.BtnP1.Name = "BtnP1"
        Me.BtnP1.Size = New System.Drawing.Size(36, 25)
        Me.BtnP1.TabIndex = 69
        Me.BtnP1.TabStop = False
        Me.BtnP1.Text = "<<"
        Me.ToolTip1.SetToolTip(Me.BtnP1, "Please Click Here For Previous Tab.")
        Me.BtnP1.UseVisualStyleBackColor = False
        '
        'BtnN2
        '
        Me.BtnN2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnN2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnN2.Location = New System.Drawing.Point(739, 300)
        Me.BtnN2.Name = "BtnN2"
        Me.BtnN2.Size = New System.Drawing.Size(36, 25)
        Me.BtnN2.TabIndex = 69
        Me.BtnN2.TabStop = False
        Me.BtnN2.Text = ">>"
        Me.ToolTip1.SetToolTip(Me.BtnN2, "Please Click Here For Next Tab.")
        Me.BtnN2.UseVisualStyleBackColor = False
        '
        'Label48
        '
        Me.Label48.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label48.Location = New System.Drawing.Point(-2, -3)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(777, 26)
        Me.Label48.TabIndex = 4
        Me.Label48.Text = "Compose Header Details"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextHeadline10
        '
        Me.TextHeadline10.Location = New System.Drawing.Point(5, 26)
        Me.TextHeadline10.Multiline = True
        Me.TextHeadline10.Name = "TextHeadline10"
        Me.TextHeadline10.Size = New System.Drawing.Size(770, 271)
        Me.TextHeadline10.TabIndex = 1
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.TextHeaderSize)
        Me.Panel3.Controls.Add(Me.Label47)
        Me.Panel3.Controls.Add(Me.ChkboxCustomHeader)
        Me.Panel3.Location = New System.Drawing.Point(-3, 1)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(781, 40)
        Me.Panel3.TabIndex = 0
        '
        'TextHeaderSize
        '
        Me.TextHeaderSize.Location = New System.Drawing.Point(435, 4)
        Me.TextHeaderSize.Name = "TextHeaderSize"
        Me.TextHeaderSize.Size = New System.Drawing.Size(100, 22)
        Me.TextHeaderSize.TabIndex = 1
        Me.TextHeaderSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(192, 4)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(235, 16)
        Me.Label47.TabIndex = 1
        Me.Label47.Text = "Header Size (No Of Lines For Header)"
        '
        'ChkboxCustomHeader
        '
        Me.ChkboxCustomHeader.AutoSize = True
        Me.ChkboxCustomHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkboxCustomHeader.Location = New System.Drawing.Point(4, 4)
        Me.ChkboxCustomHeader.Name = "ChkboxCustomHeader"
        Me.ChkboxCustomHeader.Size = New System.Drawing.Size(150, 20)
        Me.ChkboxCustomHeader.TabIndex = 0
        Me.ChkboxCustomHeader.Text = "Print Custom Header"
        Me.ChkboxCustomHeader.UseVisualStyleBackColor = False
        '
        'TabPage6
        '
        Me.TabPage6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage6.Controls.Add(Me.Panel8)
        Me.TabPage6.Controls.Add(Me.Panel7)
        Me.TabPage6.Location = New System.Drawing.Point(4, 25)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(777, 371)
        Me.TabPage6.TabIndex = 2
        Me.TabPage6.Text = "Middle Section(1)"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.BtnP2)
        Me.Panel8.Controls.Add(Me.BtnN3)
        Me.Panel8.Controls.Add(Me.TxtNetSaleRateStyle)
        Me.Panel8.Controls.Add(Me.TxtNetSaleRatePos)
        Me.Panel8.Controls.Add(Me.ChkNetSaleRate)
        Me.Panel8.Controls.Add(Me.TxtNetSaleRatePrintName)
        Me.Panel8.Controls.Add(Me.ChkCaseRate)
        Me.Panel8.Controls.Add(Me.TxtCaseRatePos)
        Me.Panel8.Controls.Add(Me.TxtCaseRatePrintName)
        Me.Panel8.Controls.Add(Me.TxtCaseRateStyle)
        Me.Panel8.Controls.Add(Me.TextTradeRateStyle)
        Me.Panel8.Controls.Add(Me.TextMrpStyle)
        Me.Panel8.Controls.Add(Me.TextMfgDatePos)
        Me.Panel8.Controls.Add(Me.TextTradeRateAlign)
        Me.Panel8.Controls.Add(Me.TextSaleRateStyle)
        Me.Panel8.Controls.Add(Me.TextQtyFreeLot)
        Me.Panel8.Controls.Add(Me.TextTradeRateSize)
        Me.Panel8.Controls.Add(Me.TextExpDatePos)
        Me.Panel8.Controls.Add(Me.TextInterestRateSize)
        Me.Panel8.Controls.Add(Me.Label118)
        Me.Panel8.Controls.Add(Me.TextSaleRateAlign)
        Me.Panel8.Controls.Add(Me.TextTradeRatePos)
        Me.Panel8.Controls.Add(Me.TextMfgDatePrintName)
        Me.Panel8.Controls.Add(Me.TextInterestRatePos)
        Me.Panel8.Controls.Add(Me.TextExpDatePrintName)
        Me.Panel8.Controls.Add(Me.TextSaleRateSize)
        Me.Panel8.Controls.Add(Me.ChkboxExpDate)
        Me.Panel8.Controls.Add(Me.TextTradeRatePrintName)
        Me.Panel8.Controls.Add(Me.ChkboxMfgDate)
        Me.Panel8.Controls.Add(Me.TextInterestRatePrintName)
        Me.Panel8.Controls.Add(Me.TextMrpPos)
        Me.Panel8.Controls.Add(Me.TextSaleRatePos)
        Me.Panel8.Controls.Add(Me.ChkboxInterestRate)
        Me.Panel8.Controls.Add(Me.ChkboxTradeRate)
        Me.Panel8.Controls.Add(Me.TextRackSize)
        Me.Panel8.Controls.Add(Me.TextMrpPrintName)
        Me.Panel8.Controls.Add(Me.TextSaleRatePrintName)
        Me.Panel8.Controls.Add(Me.ChkboxSaleRate)
        Me.Panel8.Controls.Add(Me.ChkboxMrp)
        Me.Panel8.Controls.Add(Me.TextTaxRateSize)
        Me.Panel8.Controls.Add(Me.ChkboxTaxRate)
        Me.Panel8.Controls.Add(Me.ChkboxRack)
        Me.Panel8.Controls.Add(Me.TextRackPos)
        Me.Panel8.Controls.Add(Me.TextTaxRatePos)
        Me.Panel8.Controls.Add(Me.TextTaxRatePrintName)
        Me.Panel8.Controls.Add(Me.TextTaxRateAlign)
        Me.Panel8.Controls.Add(Me.TextexptoprintPos)
        Me.Panel8.Controls.Add(Me.TextRackPrintName)
        Me.Panel8.Controls.Add(Me.TextexptoprintPrintName)
        Me.Panel8.Controls.Add(Me.Chkboxexptoprint)
        Me.Panel8.Controls.Add(Me.Label55)
        Me.Panel8.Controls.Add(Me.Label56)
        Me.Panel8.Controls.Add(Me.Label57)
        Me.Panel8.Controls.Add(Me.Label58)
        Me.Panel8.Controls.Add(Me.Label59)
        Me.Panel8.Controls.Add(Me.Label60)
        Me.Panel8.Controls.Add(Me.ChkboxTotQty)
        Me.Panel8.Controls.Add(Me.TextTotQtyPrintName)
        Me.Panel8.Controls.Add(Me.TextTotQtyPos)
        Me.Panel8.ForeColor = System.Drawing.Color.Black
        Me.Panel8.Location = New System.Drawing.Point(384, 2)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(391, 367)
        Me.Panel8.TabIndex = 1
        '
        'BtnP2
        '
        Me.BtnP2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnP2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnP2.Location = New System.Drawing.Point(313, 337)
        Me.BtnP2.Name = "BtnP2"
        Me.BtnP2.Size = New System.Drawing.Size(36, 25)
        Me.BtnP2.TabIndex = 214
        Me.BtnP2.TabStop = False
        Me.BtnP2.Text = "<<"
        Me.ToolTip1.SetToolTip(Me.BtnP2, "Please Click Here For Previous Tab.")
        Me.BtnP2.UseVisualStyleBackColor = False
        '
        'BtnN3
        '
        Me.BtnN3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnN3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnN3.Location = New System.Drawing.Point(351, 337)
        Me.BtnN3.Name = "BtnN3"
        Me.BtnN3.Size = New System.Drawing.Size(36, 25)
        Me.BtnN3.TabIndex = 214
        Me.BtnN3.TabStop = False
        Me.BtnN3.Text = ">>"
        Me.ToolTip1.SetToolTip(Me.BtnN3, "Please Click Here For Next Tab.")
        Me.BtnN3.UseVisualStyleBackColor = False
        '
        'TxtNetSaleRateStyle
        '
        Me.TxtNetSaleRateStyle.AcceptsReturn = True
        Me.TxtNetSaleRateStyle.BackColor = System.Drawing.Color.White
        Me.TxtNetSaleRateStyle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtNetSaleRateStyle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtNetSaleRateStyle.Location = New System.Drawing.Point(345, 310)
        Me.TxtNetSaleRateStyle.MaxLength = 3
        Me.TxtNetSaleRateStyle.Name = "TxtNetSaleRateStyle"
        Me.TxtNetSaleRateStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtNetSaleRateStyle.Size = New System.Drawing.Size(41, 22)
        Me.TxtNetSaleRateStyle.TabIndex = 49
        Me.TxtNetSaleRateStyle.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtNetSaleRateStyle, "Please Enter Style Of Net Sale Rate.")
        '
        'TxtNetSaleRatePos
        '
        Me.TxtNetSaleRatePos.AcceptsReturn = True
        Me.TxtNetSaleRatePos.BackColor = System.Drawing.SystemColors.Window
        Me.TxtNetSaleRatePos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtNetSaleRatePos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtNetSaleRatePos.Location = New System.Drawing.Point(210, 310)
        Me.TxtNetSaleRatePos.MaxLength = 3
        Me.TxtNetSaleRatePos.Name = "TxtNetSaleRatePos"
        Me.TxtNetSaleRatePos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtNetSaleRatePos.Size = New System.Drawing.Size(41, 22)
        Me.TxtNetSaleRatePos.TabIndex = 48
        Me.TxtNetSaleRatePos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtNetSaleRatePos, "Please Enter Position Of Net Sale Rate.")
        '
        'ChkNetSaleRate
        '
        Me.ChkNetSaleRate.AutoSize = True
        Me.ChkNetSaleRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkNetSaleRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNetSaleRate.Location = New System.Drawing.Point(6, 310)
        Me.ChkNetSaleRate.Name = "ChkNetSaleRate"
        Me.ChkNetSaleRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNetSaleRate.Size = New System.Drawing.Size(111, 20)
        Me.ChkNetSaleRate.TabIndex = 46
        Me.ChkNetSaleRate.Text = "Net Sale Rate"
        Me.ChkNetSaleRate.UseVisualStyleBackColor = False
        '
        'TxtNetSaleRatePrintName
        '
        Me.TxtNetSaleRatePrintName.AcceptsReturn = True
        Me.TxtNetSaleRatePrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TxtNetSaleRatePrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtNetSaleRatePrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtNetSaleRatePrintName.Location = New System.Drawing.Point(122, 310)
        Me.TxtNetSaleRatePrintName.MaxLength = 20
        Me.TxtNetSaleRatePrintName.Name = "TxtNetSaleRatePrintName"
        Me.TxtNetSaleRatePrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtNetSaleRatePrintName.Size = New System.Drawing.Size(85, 22)
        Me.TxtNetSaleRatePrintName.TabIndex = 47
        Me.ToolTip1.SetToolTip(Me.TxtNetSaleRatePrintName, "Please Enter Print Name Of Net Sale Rate.")
        '
        'ChkCaseRate
        '
        Me.ChkCaseRate.AutoSize = True
        Me.ChkCaseRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkCaseRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkCaseRate.Location = New System.Drawing.Point(6, 284)
        Me.ChkCaseRate.Name = "ChkCaseRate"
        Me.ChkCaseRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkCaseRate.Size = New System.Drawing.Size(91, 20)
        Me.ChkCaseRate.TabIndex = 42
        Me.ChkCaseRate.Text = "Case Rate"
        Me.ChkCaseRate.UseVisualStyleBackColor = False
        '
        'TxtCaseRatePos
        '
        Me.TxtCaseRatePos.AcceptsReturn = True
        Me.TxtCaseRatePos.BackColor = System.Drawing.SystemColors.Window
        Me.TxtCaseRatePos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCaseRatePos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCaseRatePos.Location = New System.Drawing.Point(210, 284)
        Me.TxtCaseRatePos.MaxLength = 3
        Me.TxtCaseRatePos.Name = "TxtCaseRatePos"
        Me.TxtCaseRatePos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCaseRatePos.Size = New System.Drawing.Size(41, 22)
        Me.TxtCaseRatePos.TabIndex = 44
        Me.TxtCaseRatePos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtCaseRatePos, "Please Enter Position Of Case Rate.")
        '
        'TxtCaseRatePrintName
        '
        Me.TxtCaseRatePrintName.AcceptsReturn = True
        Me.TxtCaseRatePrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TxtCaseRatePrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCaseRatePrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCaseRatePrintName.Location = New System.Drawing.Point(122, 284)
        Me.TxtCaseRatePrintName.MaxLength = 20
        Me.TxtCaseRatePrintName.Name = "TxtCaseRatePrintName"
        Me.TxtCaseRatePrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCaseRatePrintName.Size = New System.Drawing.Size(85, 22)
        Me.TxtCaseRatePrintName.TabIndex = 43
        Me.ToolTip1.SetToolTip(Me.TxtCaseRatePrintName, "Please Enter Print Name Of Case Rate.")
        '
        'TxtCaseRateStyle
        '
        Me.TxtCaseRateStyle.AcceptsReturn = True
        Me.TxtCaseRateStyle.BackColor = System.Drawing.Color.White
        Me.TxtCaseRateStyle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCaseRateStyle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCaseRateStyle.Location = New System.Drawing.Point(345, 284)
        Me.TxtCaseRateStyle.MaxLength = 1
        Me.TxtCaseRateStyle.Name = "TxtCaseRateStyle"
        Me.TxtCaseRateStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCaseRateStyle.Size = New System.Drawing.Size(41, 22)
        Me.TxtCaseRateStyle.TabIndex = 45
        Me.TxtCaseRateStyle.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtCaseRateStyle, "Please Enter Style Of Case Rate.")
        '
        'TextTradeRateStyle
        '
        Me.TextTradeRateStyle.AcceptsReturn = True
        Me.TextTradeRateStyle.BackColor = System.Drawing.Color.White
        Me.TextTradeRateStyle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextTradeRateStyle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextTradeRateStyle.Location = New System.Drawing.Point(345, 206)
        Me.TextTradeRateStyle.MaxLength = 3
        Me.TextTradeRateStyle.Name = "TextTradeRateStyle"
        Me.TextTradeRateStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextTradeRateStyle.Size = New System.Drawing.Size(41, 22)
        Me.TextTradeRateStyle.TabIndex = 31
        Me.TextTradeRateStyle.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextTradeRateStyle, "Please Enter Style Of Trade Rate.")
        '
        'TextMrpStyle
        '
        Me.TextMrpStyle.AcceptsReturn = True
        Me.TextMrpStyle.BackColor = System.Drawing.Color.White
        Me.TextMrpStyle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextMrpStyle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextMrpStyle.Location = New System.Drawing.Point(345, 154)
        Me.TextMrpStyle.MaxLength = 3
        Me.TextMrpStyle.Name = "TextMrpStyle"
        Me.TextMrpStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextMrpStyle.Size = New System.Drawing.Size(41, 22)
        Me.TextMrpStyle.TabIndex = 19
        Me.TextMrpStyle.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextMrpStyle, "Please Enter Style Of Mrp.")
        '
        'TextMfgDatePos
        '
        Me.TextMfgDatePos.AcceptsReturn = True
        Me.TextMfgDatePos.BackColor = System.Drawing.SystemColors.Window
        Me.TextMfgDatePos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextMfgDatePos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextMfgDatePos.Location = New System.Drawing.Point(210, 76)
        Me.TextMfgDatePos.MaxLength = 3
        Me.TextMfgDatePos.Name = "TextMfgDatePos"
        Me.TextMfgDatePos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextMfgDatePos.Size = New System.Drawing.Size(41, 22)
        Me.TextMfgDatePos.TabIndex = 9
        Me.TextMfgDatePos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextMfgDatePos, "Please Enter Position Of Mfg Date.")
        '
        'TextTradeRateAlign
        '
        Me.TextTradeRateAlign.AcceptsReturn = True
        Me.TextTradeRateAlign.BackColor = System.Drawing.Color.White
        Me.TextTradeRateAlign.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextTradeRateAlign.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextTradeRateAlign.Location = New System.Drawing.Point(301, 206)
        Me.TextTradeRateAlign.MaxLength = 1
        Me.TextTradeRateAlign.Name = "TextTradeRateAlign"
        Me.TextTradeRateAlign.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextTradeRateAlign.Size = New System.Drawing.Size(41, 22)
        Me.TextTradeRateAlign.TabIndex = 30
        Me.ToolTip1.SetToolTip(Me.TextTradeRateAlign, "Press Enter/Double To Select Alignment Of Trade Rate.")
        '
        'TextSaleRateStyle
        '
        Me.TextSaleRateStyle.AcceptsReturn = True
        Me.TextSaleRateStyle.BackColor = System.Drawing.Color.White
        Me.TextSaleRateStyle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextSaleRateStyle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextSaleRateStyle.Location = New System.Drawing.Point(345, 180)
        Me.TextSaleRateStyle.MaxLength = 3
        Me.TextSaleRateStyle.Name = "TextSaleRateStyle"
        Me.TextSaleRateStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextSaleRateStyle.Size = New System.Drawing.Size(41, 22)
        Me.TextSaleRateStyle.TabIndex = 25
        Me.TextSaleRateStyle.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextSaleRateStyle, "Please Enter Style Of Sale Rate.")
        '
        'TextQtyFreeLot
        '
        Me.TextQtyFreeLot.AcceptsReturn = True
        Me.TextQtyFreeLot.BackColor = System.Drawing.SystemColors.Window
        Me.TextQtyFreeLot.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextQtyFreeLot.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextQtyFreeLot.Location = New System.Drawing.Point(122, 336)
        Me.TextQtyFreeLot.MaxLength = 4
        Me.TextQtyFreeLot.Name = "TextQtyFreeLot"
        Me.TextQtyFreeLot.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextQtyFreeLot.Size = New System.Drawing.Size(85, 22)
        Me.TextQtyFreeLot.TabIndex = 50
        Me.TextQtyFreeLot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextQtyFreeLot, "Please Enter Qty Free Lot.")
        '
        'TextTradeRateSize
        '
        Me.TextTradeRateSize.AcceptsReturn = True
        Me.TextTradeRateSize.BackColor = System.Drawing.SystemColors.Window
        Me.TextTradeRateSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextTradeRateSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextTradeRateSize.Location = New System.Drawing.Point(256, 206)
        Me.TextTradeRateSize.MaxLength = 3
        Me.TextTradeRateSize.Name = "TextTradeRateSize"
        Me.TextTradeRateSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextTradeRateSize.Size = New System.Drawing.Size(41, 22)
        Me.TextTradeRateSize.TabIndex = 29
        Me.TextTradeRateSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextTradeRateSize, "Please Enter Size Of Trade Rate.")
        '
        'TextExpDatePos
        '
        Me.TextExpDatePos.AcceptsReturn = True
        Me.TextExpDatePos.BackColor = System.Drawing.SystemColors.Window
        Me.TextExpDatePos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextExpDatePos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextExpDatePos.Location = New System.Drawing.Point(210, 102)
        Me.TextExpDatePos.MaxLength = 3
        Me.TextExpDatePos.Name = "TextExpDatePos"
        Me.TextExpDatePos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextExpDatePos.Size = New System.Drawing.Size(41, 22)
        Me.TextExpDatePos.TabIndex = 12
        Me.TextExpDatePos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextExpDatePos, "Please Enter Position Of Exp Date.")
        '
        'TextInterestRateSize
        '
        Me.TextInterestRateSize.AcceptsReturn = True
        Me.TextInterestRateSize.BackColor = System.Drawing.SystemColors.Window
        Me.TextInterestRateSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextInterestRateSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextInterestRateSize.Location = New System.Drawing.Point(256, 232)
        Me.TextInterestRateSize.MaxLength = 3
        Me.TextInterestRateSize.Name = "TextInterestRateSize"
        Me.TextInterestRateSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextInterestRateSize.Size = New System.Drawing.Size(41, 22)
        Me.TextInterestRateSize.TabIndex = 35
        Me.TextInterestRateSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextInterestRateSize, "Please Enter Size Of Inst. Rate.")
        '
        'Label118
        '
        Me.Label118.AutoSize = True
        Me.Label118.BackColor = System.Drawing.Color.Transparent
        Me.Label118.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label118.Location = New System.Drawing.Point(6, 336)
        Me.Label118.Name = "Label118"
        Me.Label118.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label118.Size = New System.Drawing.Size(80, 16)
        Me.Label118.TabIndex = 213
        Me.Label118.Text = "Qty Free Lot"
        '
        'TextSaleRateAlign
        '
        Me.TextSaleRateAlign.AcceptsReturn = True
        Me.TextSaleRateAlign.BackColor = System.Drawing.Color.White
        Me.TextSaleRateAlign.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextSaleRateAlign.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextSaleRateAlign.Location = New System.Drawing.Point(301, 180)
        Me.TextSaleRateAlign.MaxLength = 1
        Me.TextSaleRateAlign.Name = "TextSaleRateAlign"
        Me.TextSaleRateAlign.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextSaleRateAlign.Size = New System.Drawing.Size(41, 22)
        Me.TextSaleRateAlign.TabIndex = 24
        Me.ToolTip1.SetToolTip(Me.TextSaleRateAlign, "Press Enter/Double To Select Alignment Of Sale Rate.")
        '
        'TextTradeRatePos
        '
        Me.TextTradeRatePos.AcceptsReturn = True
        Me.TextTradeRatePos.BackColor = System.Drawing.SystemColors.Window
        Me.TextTradeRatePos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextTradeRatePos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextTradeRatePos.Location = New System.Drawing.Point(210, 206)
        Me.TextTradeRatePos.MaxLength = 3
        Me.TextTradeRatePos.Name = "TextTradeRatePos"
        Me.TextTradeRatePos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextTradeRatePos.Size = New System.Drawing.Size(41, 22)
        Me.TextTradeRatePos.TabIndex = 28
        Me.TextTradeRatePos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextTradeRatePos, "Please Enter Position Of Trade Rate.")
        '
        'TextMfgDatePrintName
        '
        Me.TextMfgDatePrintName.AcceptsReturn = True
        Me.TextMfgDatePrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TextMfgDatePrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextMfgDatePrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextMfgDatePrintName.Location = New System.Drawing.Point(122, 76)
        Me.TextMfgDatePrintName.MaxLength = 20
        Me.TextMfgDatePrintName.Name = "TextMfgDatePrintName"
        Me.TextMfgDatePrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextMfgDatePrintName.Size = New System.Drawing.Size(85, 22)
        Me.TextMfgDatePrintName.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.TextMfgDatePrintName, "Please Enter Print Name Of Mfg Date.")
        '
        'TextInterestRatePos
        '
        Me.TextInterestRatePos.AcceptsReturn = True
        Me.TextInterestRatePos.BackColor = System.Drawing.SystemColors.Window
        Me.TextInterestRatePos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextInterestRatePos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextInterestRatePos.Location = New System.Drawing.Point(210, 232)
        Me.TextInterestRatePos.MaxLength = 3
        Me.TextInterestRatePos.Name = "TextInterestRatePos"
        Me.TextInterestRatePos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextInterestRatePos.Size = New System.Drawing.Size(41, 22)
        Me.TextInterestRatePos.TabIndex = 34
        Me.TextInterestRatePos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextInterestRatePos, "Please Enter Position Of Inst. Rate.")
        '
        'TextExpDatePrintName
        '
        Me.TextExpDatePrintName.AcceptsReturn = True
        Me.TextExpDatePrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TextExpDatePrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextExpDatePrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextExpDatePrintName.Location = New System.Drawing.Point(122, 102)
        Me.TextExpDatePrintName.MaxLength = 20
        Me.TextExpDatePrintName.Name = "TextExpDatePrintName"
        Me.TextExpDatePrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextExpDatePrintName.Size = New System.Drawing.Size(85, 22)
        Me.TextExpDatePrintName.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.TextExpDatePrintName, "Please Enter Print Name Of Exp Date.")
        '
        'TextSaleRateSize
        '
        Me.TextSaleRateSize.AcceptsReturn = True
        Me.TextSaleRateSize.BackColor = System.Drawing.SystemColors.Window
        Me.TextSaleRateSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextSaleRateSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextSaleRateSize.Location = New System.Drawing.Point(256, 180)
        Me.TextSaleRateSize.MaxLength = 3
        Me.TextSaleRateSize.Name = "TextSaleRateSize"
        Me.TextSaleRateSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextSaleRateSize.Size = New System.Drawing.Size(41, 22)
        Me.TextSaleRateSize.TabIndex = 23
        Me.TextSaleRateSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextSaleRateSize, "Please Enter Size Of Sale Rate.")
        '
        'ChkboxExpDate
        '
        Me.ChkboxExpDate.AutoSize = True
        Me.ChkboxExpDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkboxExpDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkboxExpDate.Location = New System.Drawing.Point(6, 102)
        Me.ChkboxExpDate.Name = "ChkboxExpDate"
        Me.ChkboxExpDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkboxExpDate.Size = New System.Drawing.Size(85, 20)
        Me.ChkboxExpDate.TabIndex = 10
        Me.ChkboxExpDate.Text = "EXP Date"
        Me.ChkboxExpDate.UseVisualStyleBackColor = False
        '
        'TextTradeRatePrintName
        '
        Me.TextTradeRatePrintName.AcceptsReturn = True
        Me.TextTradeRatePrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TextTradeRatePrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextTradeRatePrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextTradeRatePrintName.Location = New System.Drawing.Point(122, 206)
        Me.TextTradeRatePrintName.MaxLength = 20
        Me.TextTradeRatePrintName.Name = "TextTradeRatePrintName"
        Me.TextTradeRatePrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextTradeRatePrintName.Size = New System.Drawing.Size(85, 22)
        Me.TextTradeRatePrintName.TabIndex = 27
        Me.ToolTip1.SetToolTip(Me.TextTradeRatePrintName, "Please Enter Print Name Of Trade Rate.")
        '
        'ChkboxMfgDate
        '
        Me.ChkboxMfgDate.AutoSize = True
        Me.ChkboxMfgDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkboxMfgDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkboxMfgDate.Location = New System.Drawing.Point(6, 76)
        Me.ChkboxMfgDate.Name = "ChkboxMfgDate"
        Me.ChkboxMfgDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkboxMfgDate.Size = New System.Drawing.Size(88, 20)
        Me.ChkboxMfgDate.TabIndex = 7
        Me.ChkboxMfgDate.Text = "MFG Date"
        Me.ChkboxMfgDate.UseVisualStyleBackColor = False
        '
        'TextInterestRatePrintName
        '
        Me.TextInterestRatePrintName.AcceptsReturn = True
        Me.TextInterestRatePrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TextInterestRatePrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextInterestRatePrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextInterestRatePrintName.Location = New System.Drawing.Point(122, 232)
        Me.TextInterestRatePrintName.MaxLength = 20
        Me.TextInterestRatePrintName.Name = "TextInterestRatePrintName"
        Me.TextInterestRatePrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextInterestRatePrintName.Size = New System.Drawing.Size(85, 22)
        Me.TextInterestRatePrintName.TabIndex = 33
        Me.ToolTip1.SetToolTip(Me.TextInterestRatePrintName, "Please Enter Print Name Of Inst. Rate.")
        '
        'TextMrpPos
        '
        Me.TextMrpPos.AcceptsReturn = True
        Me.TextMrpPos.BackColor = System.Drawing.SystemColors.Window
        Me.TextMrpPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextMrpPos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextMrpPos.Location = New System.Drawing.Point(210, 154)
        Me.TextMrpPos.MaxLength = 3
        Me.TextMrpPos.Name = "TextMrpPos"
        Me.TextMrpPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextMrpPos.Size = New System.Drawing.Size(41, 22)
        Me.TextMrpPos.TabIndex = 18
        Me.TextMrpPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextMrpPos, "Please Enter Position Of Mrp.")
        '
        'TextSaleRatePos
        '
        Me.TextSaleRatePos.AcceptsReturn = True
        Me.TextSaleRatePos.BackColor = System.Drawing.SystemColors.Window
        Me.TextSaleRatePos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextSaleRatePos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextSaleRatePos.Location = New System.Drawing.Point(210, 180)
        Me.TextSaleRatePos.MaxLength = 3
        Me.TextSaleRatePos.Name = "TextSaleRatePos"
        Me.TextSaleRatePos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextSaleRatePos.Size = New System.Drawing.Size(41, 22)
        Me.TextSaleRatePos.TabIndex = 22
        Me.TextSaleRatePos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextSaleRatePos, "Please Enter Position Of Sale Rate.")
        '
        'ChkboxInterestRate
        '
        Me.ChkboxInterestRate.AutoSize = True
        Me.ChkboxInterestRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkboxInterestRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkboxInterestRate.Location = New System.Drawing.Point(6, 232)
        Me.ChkboxInterestRate.Name = "ChkboxInterestRate"
        Me.ChkboxInterestRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkboxInterestRate.Size = New System.Drawing.Size(82, 20)
        Me.ChkboxInterestRate.TabIndex = 32
        Me.ChkboxInterestRate.Text = "Inst. Rate"
        Me.ChkboxInterestRate.UseVisualStyleBackColor = False
        '
        'ChkboxTradeRate
        '
        Me.ChkboxTradeRate.AutoSize = True
        Me.ChkboxTradeRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkboxTradeRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkboxTradeRate.Location = New System.Drawing.Point(6, 206)
        Me.ChkboxTradeRate.Name = "ChkboxTradeRate"
        Me.ChkboxTradeRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkboxTradeRate.Size = New System.Drawing.Size(96, 20)
        Me.ChkboxTradeRate.TabIndex = 26
        Me.ChkboxTradeRate.Text = "Trade Rate"
        Me.ChkboxTradeRate.UseVisualStyleBackColor = False
        '
        'TextRackSize
        '
        Me.TextRackSize.AcceptsReturn = True
        Me.TextRackSize.BackColor = System.Drawing.SystemColors.Window
        Me.TextRackSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextRackSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextRackSize.Location = New System.Drawing.Point(256, 50)
        Me.TextRackSize.MaxLength = 3
        Me.TextRackSize.Name = "TextRackSize"
        Me.TextRackSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextRackSize.Size = New System.Drawing.Size(41, 22)
        Me.TextRackSize.TabIndex = 6
        Me.TextRackSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextRackSize, "Please Enter Size Of Rack.")
        '
        'TextMrpPrintName
        '
        Me.TextMrpPrintName.AcceptsReturn = True
        Me.TextMrpPrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TextMrpPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextMrpPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextMrpPrintName.Location = New System.Drawing.Point(122, 154)
        Me.TextMrpPrintName.MaxLength = 20
        Me.TextMrpPrintName.Name = "TextMrpPrintName"
        Me.TextMrpPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextMrpPrintName.Size = New System.Drawing.Size(85, 22)
        Me.TextMrpPrintName.TabIndex = 17
        Me.ToolTip1.SetToolTip(Me.TextMrpPrintName, "Please Enter Print Name Of Mrp.")
        '
        'TextSaleRatePrintName
        '
        Me.TextSaleRatePrintName.AcceptsReturn = True
        Me.TextSaleRatePrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TextSaleRatePrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextSaleRatePrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextSaleRatePrintName.Location = New System.Drawing.Point(122, 180)
        Me.TextSaleRatePrintName.MaxLength = 20
        Me.TextSaleRatePrintName.Name = "TextSaleRatePrintName"
        Me.TextSaleRatePrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextSaleRatePrintName.Size = New System.Drawing.Size(85, 22)
        Me.TextSaleRatePrintName.TabIndex = 21
        Me.ToolTip1.SetToolTip(Me.TextSaleRatePrintName, "Please Enter Print Name Of Sale Rate.")
        '
        'ChkboxSaleRate
        '
        Me.ChkboxSaleRate.AutoSize = True
        Me.ChkboxSaleRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkboxSaleRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkboxSaleRate.Location = New System.Drawing.Point(6, 180)
        Me.ChkboxSaleRate.Name = "ChkboxSaleRate"
        Me.ChkboxSaleRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkboxSaleRate.Size = New System.Drawing.Size(87, 20)
        Me.ChkboxSaleRate.TabIndex = 20
        Me.ChkboxSaleRate.Text = "Sale Rate"
        Me.ChkboxSaleRate.UseVisualStyleBackColor = False
        '
        'ChkboxMrp
        '
        Me.ChkboxMrp.AutoSize = True
        Me.ChkboxMrp.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkboxMrp.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkboxMrp.Location = New System.Drawing.Point(6, 154)
        Me.ChkboxMrp.Name = "ChkboxMrp"
        Me.ChkboxMrp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkboxMrp.Size = New System.Drawing.Size(57, 20)
        Me.ChkboxMrp.TabIndex = 16
        Me.ChkboxMrp.Text = "MRP"
        Me.ChkboxMrp.UseVisualStyleBackColor = False
        '
        'TextTaxRateSize
        '
        Me.TextTaxRateSize.AcceptsReturn = True
        Me.TextTaxRateSize.BackColor = System.Drawing.SystemColors.Window
        Me.TextTaxRateSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextTaxRateSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextTaxRateSize.Location = New System.Drawing.Point(256, 258)
        Me.TextTaxRateSize.MaxLength = 3
        Me.TextTaxRateSize.Name = "TextTaxRateSize"
        Me.TextTaxRateSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextTaxRateSize.Size = New System.Drawing.Size(41, 22)
        Me.TextTaxRateSize.TabIndex = 40
        Me.TextTaxRateSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextTaxRateSize, "Please Enter Size Of Tax Rate.")
        '
        'ChkboxTaxRate
        '
        Me.ChkboxTaxRate.AutoSize = True
        Me.ChkboxTaxRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkboxTaxRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkboxTaxRate.Location = New System.Drawing.Point(6, 258)
        Me.ChkboxTaxRate.Name = "ChkboxTaxRate"
        Me.ChkboxTaxRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkboxTaxRate.Size = New System.Drawing.Size(82, 20)
        Me.ChkboxTaxRate.TabIndex = 36
        Me.ChkboxTaxRate.Text = "Tax Rate"
        Me.ChkboxTaxRate.UseVisualStyleBackColor = False
        '
        'ChkboxRack
        '
        Me.ChkboxRack.AutoSize = True
        Me.ChkboxRack.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkboxRack.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkboxRack.Location = New System.Drawing.Point(6, 50)
        Me.ChkboxRack.Name = "ChkboxRack"
        Me.ChkboxRack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkboxRack.Size = New System.Drawing.Size(59, 20)
        Me.ChkboxRack.TabIndex = 3
        Me.ChkboxRack.Text = "Rack"
        Me.ChkboxRack.UseVisualStyleBackColor = False
        '
        'TextRackPos
        '
        Me.TextRackPos.AcceptsReturn = True
        Me.TextRackPos.BackColor = System.Drawing.SystemColors.Window
        Me.TextRackPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextRackPos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextRackPos.Location = New System.Drawing.Point(210, 50)
        Me.TextRackPos.MaxLength = 3
        Me.TextRackPos.Name = "TextRackPos"
        Me.TextRackPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextRackPos.Size = New System.Drawing.Size(41, 22)
        Me.TextRackPos.TabIndex = 5
        Me.TextRackPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextRackPos, "Please Enter Position Of Rack.")
        '
        'TextTaxRatePos
        '
        Me.TextTaxRatePos.AcceptsReturn = True
        Me.TextTaxRatePos.BackColor = System.Drawing.SystemColors.Window
        Me.TextTaxRatePos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextTaxRatePos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextTaxRatePos.Location = New System.Drawing.Point(210, 258)
        Me.TextTaxRatePos.MaxLength = 3
        Me.TextTaxRatePos.Name = "TextTaxRatePos"
        Me.TextTaxRatePos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextTaxRatePos.Size = New System.Drawing.Size(41, 22)
        Me.TextTaxRatePos.TabIndex = 38
        Me.TextTaxRatePos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextTaxRatePos, "Please Enter Position Of Tax Rate.")
        '
        'TextTaxRatePrintName
        '
        Me.TextTaxRatePrintName.AcceptsReturn = True
        Me.TextTaxRatePrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TextTaxRatePrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextTaxRatePrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextTaxRatePrintName.Location = New System.Drawing.Point(122, 258)
        Me.TextTaxRatePrintName.MaxLength = 20
        Me.TextTaxRatePrintName.Name = "TextTaxRatePrintName"
        Me.TextTaxRatePrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextTaxRatePrintName.Size = New System.Drawing.Size(85, 22)
        Me.TextTaxRatePrintName.TabIndex = 37
        Me.ToolTip1.SetToolTip(Me.TextTaxRatePrintName, "Please Enter Print Name Of Tax Rate.")
        '
        'TextTaxRateAlign
        '
        Me.TextTaxRateAlign.AcceptsReturn = True
        Me.TextTaxRateAlign.BackColor = System.Drawing.Color.White
        Me.TextTaxRateAlign.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextTaxRateAlign.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextTaxRateAlign.Location = New System.Drawing.Point(301, 258)
        Me.TextTaxRateAlign.MaxLength = 1
        Me.TextTaxRateAlign.Name = "TextTaxRateAlign"
        Me.TextTaxRateAlign.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextTaxRateAlign.Size = New System.Drawing.Size(41, 22)
        Me.TextTaxRateAlign.TabIndex = 41
        Me.ToolTip1.SetToolTip(Me.TextTaxRateAlign, "Press Enter/Double To Select Alignment Of Tax Rate.")
        '
        'TextexptoprintPos
        '
        Me.TextexptoprintPos.AcceptsReturn = True
        Me.TextexptoprintPos.BackColor = System.Drawing.Color.White
        Me.TextexptoprintPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextexptoprintPos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextexptoprintPos.Location = New System.Drawing.Point(210, 128)
        Me.TextexptoprintPos.MaxLength = 0
        Me.TextexptoprintPos.Name = "TextexptoprintPos"
        Me.TextexptoprintPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextexptoprintPos.Size = New System.Drawing.Size(41, 22)
        Me.TextexptoprintPos.TabIndex = 15
    End Sub

End Class
