Partial Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Me.TextexptoprintPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextexptoprintPos, "Please Enter Position Of Exp To Print.")
        Me.TextRackPrintName.AcceptsReturn = True
        Me.TextRackPrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TextRackPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextRackPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextRackPrintName.Location = New System.Drawing.Point(122, 50)
        Me.TextRackPrintName.MaxLength = 20
        Me.TextRackPrintName.Name = "TextRackPrintName"
        Me.TextRackPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextRackPrintName.Size = New System.Drawing.Size(85, 22)
        Me.TextRackPrintName.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.TextRackPrintName, "Please Enter Print Name Of Rack.")
        Me.TextexptoprintPrintName.AcceptsReturn = True
        Me.TextexptoprintPrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TextexptoprintPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextexptoprintPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextexptoprintPrintName.Location = New System.Drawing.Point(122, 128)
        Me.TextexptoprintPrintName.MaxLength = 20
        Me.TextexptoprintPrintName.Name = "TextexptoprintPrintName"
        Me.TextexptoprintPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextexptoprintPrintName.Size = New System.Drawing.Size(85, 22)
        Me.TextexptoprintPrintName.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.TextexptoprintPrintName, "Please Enter Print Name Of Exp To Print.")
        Me.Chkboxexptoprint.AutoSize = True
        Me.Chkboxexptoprint.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Chkboxexptoprint.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chkboxexptoprint.Location = New System.Drawing.Point(6, 128)
        Me.Chkboxexptoprint.Name = "Chkboxexptoprint"
        Me.Chkboxexptoprint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chkboxexptoprint.Size = New System.Drawing.Size(99, 20)
        Me.Chkboxexptoprint.TabIndex = 13
        Me.Chkboxexptoprint.Text = "Exp To Print"
        Me.Chkboxexptoprint.UseVisualStyleBackColor = False
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(6, 5)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(73, 16)
        Me.Label55.TabIndex = 0
        Me.Label55.Text = "PartiCulars"
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(339, 5)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(38, 16)
        Me.Label56.TabIndex = 5
        Me.Label56.Text = "Style"
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(121, 5)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(74, 16)
        Me.Label57.TabIndex = 1
        Me.Label57.Text = "Print Name"
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(295, 5)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(38, 16)
        Me.Label58.TabIndex = 4
        Me.Label58.Text = "Align"
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(202, 5)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(32, 16)
        Me.Label59.TabIndex = 2
        Me.Label59.Text = "Pos"
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(250, 5)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(34, 16)
        Me.Label60.TabIndex = 3
        Me.Label60.Text = "Size"
        Me.ChkboxTotQty.AutoSize = True
        Me.ChkboxTotQty.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkboxTotQty.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkboxTotQty.Location = New System.Drawing.Point(6, 24)
        Me.ChkboxTotQty.Name = "ChkboxTotQty"
        Me.ChkboxTotQty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkboxTotQty.Size = New System.Drawing.Size(70, 20)
        Me.ChkboxTotQty.TabIndex = 0
        Me.ChkboxTotQty.Text = "Tot Qty"
        Me.ChkboxTotQty.UseVisualStyleBackColor = False
        Me.TextTotQtyPrintName.AcceptsReturn = True
        Me.TextTotQtyPrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TextTotQtyPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextTotQtyPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextTotQtyPrintName.Location = New System.Drawing.Point(122, 24)
        Me.TextTotQtyPrintName.MaxLength = 20
        Me.TextTotQtyPrintName.Name = "TextTotQtyPrintName"
        Me.TextTotQtyPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextTotQtyPrintName.Size = New System.Drawing.Size(85, 22)
        Me.TextTotQtyPrintName.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.TextTotQtyPrintName, "Please Enter Print Name Of Tot Qty.")
        Me.TextTotQtyPos.AcceptsReturn = True
        Me.TextTotQtyPos.BackColor = System.Drawing.SystemColors.Window
        Me.TextTotQtyPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextTotQtyPos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextTotQtyPos.Location = New System.Drawing.Point(210, 24)
        Me.TextTotQtyPos.MaxLength = 3
        Me.TextTotQtyPos.Name = "TextTotQtyPos"
        Me.TextTotQtyPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextTotQtyPos.Size = New System.Drawing.Size(41, 22)
        Me.TextTotQtyPos.TabIndex = 2
        Me.TextTotQtyPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextTotQtyPos, "Please Enter Position Of Tot Qty.")
        Me.Panel7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.ChkPieceQty)
        Me.Panel7.Controls.Add(Me.TxtPieceQtyPos)
        Me.Panel7.Controls.Add(Me.TxtPieceQtyPrintName)
        Me.Panel7.Controls.Add(Me.TxtProductHsnSize)
        Me.Panel7.Controls.Add(Me.TxtProductHsnPos)
        Me.Panel7.Controls.Add(Me.TxtProductHsnPrintName)
        Me.Panel7.Controls.Add(Me.ChkProductHsn)
        Me.Panel7.Controls.Add(Me.TextPackingSize)
        Me.Panel7.Controls.Add(Me.TextPackingPos)
        Me.Panel7.Controls.Add(Me.TextPackingPrintName)
        Me.Panel7.Controls.Add(Me.TextBatchtoPrintAlign)
        Me.Panel7.Controls.Add(Me.TextBatchtoPrintSize)
        Me.Panel7.Controls.Add(Me.TextBatchNoSize)
        Me.Panel7.Controls.Add(Me.TextBatchtoPrintPrintName)
        Me.Panel7.Controls.Add(Me.TextBatchtoPrintPos)
        Me.Panel7.Controls.Add(Me.ChkboxBatchtoPrint)
        Me.Panel7.Controls.Add(Me.TextBatchNoPrintName)
        Me.Panel7.Controls.Add(Me.TextBatchNoPos)
        Me.Panel7.Controls.Add(Me.ChkboxBatchNo)
        Me.Panel7.Controls.Add(Me.ChkboxPacking)
        Me.Panel7.Controls.Add(Me.TextMfgStyle)
        Me.Panel7.Controls.Add(Me.TextMfgSize)
        Me.Panel7.Controls.Add(Me.TextMfgPos)
        Me.Panel7.Controls.Add(Me.ChkboxQuantity)
        Me.Panel7.Controls.Add(Me.TextQuantityPos)
        Me.Panel7.Controls.Add(Me.TextMfgPrintName)
        Me.Panel7.Controls.Add(Me.TextQuantityPrintName)
        Me.Panel7.Controls.Add(Me.ChkboxMfg)
        Me.Panel7.Controls.Add(Me.ChkboxFree)
        Me.Panel7.Controls.Add(Me.TextProductCodeStyle)
        Me.Panel7.Controls.Add(Me.TextFreePos)
        Me.Panel7.Controls.Add(Me.TextProductCodeAlign)
        Me.Panel7.Controls.Add(Me.TextFreePrintName)
        Me.Panel7.Controls.Add(Me.TextProductCodeSize)
        Me.Panel7.Controls.Add(Me.TextProductCodePos)
        Me.Panel7.Controls.Add(Me.TextProductCodePrintName)
        Me.Panel7.Controls.Add(Me.ChkboxProductCode)
        Me.Panel7.Controls.Add(Me.TextProductNameSize)
        Me.Panel7.Controls.Add(Me.TextProductNamePos)
        Me.Panel7.Controls.Add(Me.TextProductPrintName)
        Me.Panel7.Controls.Add(Me.ChkboxProductName)
        Me.Panel7.Controls.Add(Me.TextSlNoPos)
        Me.Panel7.Controls.Add(Me.TextSlNoPrintName)
        Me.Panel7.Controls.Add(Me.TextRplSize)
        Me.Panel7.Controls.Add(Me.ChkboxSerialNo)
        Me.Panel7.Controls.Add(Me.ChkboxRpl)
        Me.Panel7.Controls.Add(Me.Label49)
        Me.Panel7.Controls.Add(Me.TextRplPos)
        Me.Panel7.Controls.Add(Me.Label54)
        Me.Panel7.Controls.Add(Me.TextRplPrintName)
        Me.Panel7.Controls.Add(Me.TextPackQtySize)
        Me.Panel7.Controls.Add(Me.TextQuantityAlign)
        Me.Panel7.Controls.Add(Me.ChkboxPackQty)
        Me.Panel7.Controls.Add(Me.Label50)
        Me.Panel7.Controls.Add(Me.TextPackQtyPos)
        Me.Panel7.Controls.Add(Me.Label53)
        Me.Panel7.Controls.Add(Me.TextPackQtyPrintName)
        Me.Panel7.Controls.Add(Me.Label51)
        Me.Panel7.Controls.Add(Me.Label52)
        Me.Panel7.Controls.Add(Me.TxtPieceQtyStyle)
        Me.Panel7.Controls.Add(Me.TextPackQtyAlign)
        Me.Panel7.Controls.Add(Me.TextRplAlign)
        Me.Panel7.ForeColor = System.Drawing.Color.Black
        Me.Panel7.Location = New System.Drawing.Point(2, 3)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(381, 366)
        Me.Panel7.TabIndex = 0
        Me.ChkPieceQty.AutoSize = True
        Me.ChkPieceQty.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkPieceQty.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkPieceQty.Location = New System.Drawing.Point(4, 336)
        Me.ChkPieceQty.Name = "ChkPieceQty"
        Me.ChkPieceQty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkPieceQty.Size = New System.Drawing.Size(85, 20)
        Me.ChkPieceQty.TabIndex = 53
        Me.ChkPieceQty.Text = "Piece Qty"
        Me.ChkPieceQty.UseVisualStyleBackColor = False
        Me.TxtPieceQtyPos.AcceptsReturn = True
        Me.TxtPieceQtyPos.BackColor = System.Drawing.SystemColors.Window
        Me.TxtPieceQtyPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPieceQtyPos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPieceQtyPos.Location = New System.Drawing.Point(205, 336)
        Me.TxtPieceQtyPos.MaxLength = 3
        Me.TxtPieceQtyPos.Name = "TxtPieceQtyPos"
        Me.TxtPieceQtyPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPieceQtyPos.Size = New System.Drawing.Size(41, 22)
        Me.TxtPieceQtyPos.TabIndex = 55
        Me.TxtPieceQtyPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtPieceQtyPos, "Please Enter Position Of Piece Qty.")
        Me.TxtPieceQtyPrintName.AcceptsReturn = True
        Me.TxtPieceQtyPrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TxtPieceQtyPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPieceQtyPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPieceQtyPrintName.Location = New System.Drawing.Point(117, 336)
        Me.TxtPieceQtyPrintName.MaxLength = 20
        Me.TxtPieceQtyPrintName.Name = "TxtPieceQtyPrintName"
        Me.TxtPieceQtyPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPieceQtyPrintName.Size = New System.Drawing.Size(85, 22)
        Me.TxtPieceQtyPrintName.TabIndex = 54
        Me.ToolTip1.SetToolTip(Me.TxtPieceQtyPrintName, "Please Enter Print Name Of Piece Qty.")
        Me.TxtProductHsnSize.AcceptsReturn = True
        Me.TxtProductHsnSize.BackColor = System.Drawing.SystemColors.Window
        Me.TxtProductHsnSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtProductHsnSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtProductHsnSize.Location = New System.Drawing.Point(250, 102)
        Me.TxtProductHsnSize.MaxLength = 3
        Me.TxtProductHsnSize.Name = "TxtProductHsnSize"
        Me.TxtProductHsnSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtProductHsnSize.Size = New System.Drawing.Size(41, 22)
        Me.TxtProductHsnSize.TabIndex = 16
        Me.TxtProductHsnSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtProductHsnSize, "Please Enter Size Of Product HSN.")
        Me.TxtProductHsnPos.AcceptsReturn = True
        Me.TxtProductHsnPos.BackColor = System.Drawing.SystemColors.Window
        Me.TxtProductHsnPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtProductHsnPos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtProductHsnPos.Location = New System.Drawing.Point(206, 102)
        Me.TxtProductHsnPos.MaxLength = 3
        Me.TxtProductHsnPos.Name = "TxtProductHsnPos"
        Me.TxtProductHsnPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtProductHsnPos.Size = New System.Drawing.Size(41, 22)
        Me.TxtProductHsnPos.TabIndex = 15
        Me.TxtProductHsnPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtProductHsnPos, "Please Enter Position Of Product HSN.")
        Me.TxtProductHsnPrintName.AcceptsReturn = True
        Me.TxtProductHsnPrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TxtProductHsnPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtProductHsnPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtProductHsnPrintName.Location = New System.Drawing.Point(118, 102)
        Me.TxtProductHsnPrintName.MaxLength = 20
        Me.TxtProductHsnPrintName.Name = "TxtProductHsnPrintName"
        Me.TxtProductHsnPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtProductHsnPrintName.Size = New System.Drawing.Size(85, 22)
        Me.TxtProductHsnPrintName.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.TxtProductHsnPrintName, "Please Enter Print Name Of Product HSN.")
        Me.ChkProductHsn.AutoSize = True
        Me.ChkProductHsn.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkProductHsn.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkProductHsn.Location = New System.Drawing.Point(4, 102)
        Me.ChkProductHsn.Name = "ChkProductHsn"
        Me.ChkProductHsn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkProductHsn.Size = New System.Drawing.Size(105, 20)
        Me.ChkProductHsn.TabIndex = 13
        Me.ChkProductHsn.Text = "Product HSN"
        Me.ChkProductHsn.UseVisualStyleBackColor = False
        Me.TextPackingSize.AcceptsReturn = True
        Me.TextPackingSize.BackColor = System.Drawing.SystemColors.Window
        Me.TextPackingSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextPackingSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextPackingSize.Location = New System.Drawing.Point(250, 154)
        Me.TextPackingSize.MaxLength = 3
        Me.TextPackingSize.Name = "TextPackingSize"
        Me.TextPackingSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextPackingSize.Size = New System.Drawing.Size(41, 22)
        Me.TextPackingSize.TabIndex = 25
        Me.TextPackingSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextPackingSize, "Please Enter Size Of Packing.")
        Me.TextPackingPos.AcceptsReturn = True
        Me.TextPackingPos.BackColor = System.Drawing.SystemColors.Window
        Me.TextPackingPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextPackingPos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextPackingPos.Location = New System.Drawing.Point(206, 154)
        Me.TextPackingPos.MaxLength = 0
        Me.TextPackingPos.Name = "TextPackingPos"
        Me.TextPackingPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextPackingPos.Size = New System.Drawing.Size(41, 22)
        Me.TextPackingPos.TabIndex = 24
        Me.TextPackingPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextPackingPos, "Please Enter Position Of Packing.")
        Me.TextPackingPrintName.AcceptsReturn = True
        Me.TextPackingPrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TextPackingPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextPackingPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextPackingPrintName.Location = New System.Drawing.Point(118, 154)
        Me.TextPackingPrintName.MaxLength = 20
        Me.TextPackingPrintName.Name = "TextPackingPrintName"
        Me.TextPackingPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextPackingPrintName.Size = New System.Drawing.Size(85, 22)
        Me.TextPackingPrintName.TabIndex = 23
        Me.ToolTip1.SetToolTip(Me.TextPackingPrintName, "Please Enter Print Name Of Packing.")
        Me.TextBatchtoPrintAlign.AcceptsReturn = True
        Me.TextBatchtoPrintAlign.BackColor = System.Drawing.Color.White
        Me.TextBatchtoPrintAlign.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBatchtoPrintAlign.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBatchtoPrintAlign.Location = New System.Drawing.Point(295, 206)
        Me.TextBatchtoPrintAlign.MaxLength = 1
        Me.TextBatchtoPrintAlign.Name = "TextBatchtoPrintAlign"
        Me.TextBatchtoPrintAlign.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBatchtoPrintAlign.Size = New System.Drawing.Size(41, 22)
        Me.TextBatchtoPrintAlign.TabIndex = 34
        Me.ToolTip1.SetToolTip(Me.TextBatchtoPrintAlign, "Press Enter/Double To Select Alignment Of Batch To Print.")
        Me.TextBatchtoPrintSize.AcceptsReturn = True
        Me.TextBatchtoPrintSize.BackColor = System.Drawing.SystemColors.Window
        Me.TextBatchtoPrintSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBatchtoPrintSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBatchtoPrintSize.Location = New System.Drawing.Point(250, 206)
        Me.TextBatchtoPrintSize.MaxLength = 3
        Me.TextBatchtoPrintSize.Name = "TextBatchtoPrintSize"
        Me.TextBatchtoPrintSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBatchtoPrintSize.Size = New System.Drawing.Size(41, 22)
        Me.TextBatchtoPrintSize.TabIndex = 33
        Me.TextBatchtoPrintSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextBatchtoPrintSize, "Please Enter Size Of Batch To Print.")
        Me.TextBatchNoSize.AcceptsReturn = True
        Me.TextBatchNoSize.BackColor = System.Drawing.SystemColors.Window
        Me.TextBatchNoSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBatchNoSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBatchNoSize.Location = New System.Drawing.Point(250, 180)
        Me.TextBatchNoSize.MaxLength = 3
        Me.TextBatchNoSize.Name = "TextBatchNoSize"
        Me.TextBatchNoSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBatchNoSize.Size = New System.Drawing.Size(41, 22)
        Me.TextBatchNoSize.TabIndex = 29
        Me.TextBatchNoSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextBatchNoSize, "Please Enter Size Of Batch No.")
        Me.TextBatchtoPrintPrintName.AcceptsReturn = True
        Me.TextBatchtoPrintPrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TextBatchtoPrintPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBatchtoPrintPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBatchtoPrintPrintName.Location = New System.Drawing.Point(118, 206)
        Me.TextBatchtoPrintPrintName.MaxLength = 20
        Me.TextBatchtoPrintPrintName.Name = "TextBatchtoPrintPrintName"
        Me.TextBatchtoPrintPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBatchtoPrintPrintName.Size = New System.Drawing.Size(85, 22)
        Me.TextBatchtoPrintPrintName.TabIndex = 31
        Me.ToolTip1.SetToolTip(Me.TextBatchtoPrintPrintName, "Please Enter Print Name Of Batch To Print.")
        Me.TextBatchtoPrintPos.AcceptsReturn = True
        Me.TextBatchtoPrintPos.BackColor = System.Drawing.SystemColors.Window
        Me.TextBatchtoPrintPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBatchtoPrintPos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBatchtoPrintPos.Location = New System.Drawing.Point(206, 206)
        Me.TextBatchtoPrintPos.MaxLength = 3
        Me.TextBatchtoPrintPos.Name = "TextBatchtoPrintPos"
        Me.TextBatchtoPrintPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBatchtoPrintPos.Size = New System.Drawing.Size(41, 22)
        Me.TextBatchtoPrintPos.TabIndex = 32
        Me.TextBatchtoPrintPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextBatchtoPrintPos, "Please Enter Position Of Batch To Print.")
        Me.ChkboxBatchtoPrint.AutoSize = True
        Me.ChkboxBatchtoPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkboxBatchtoPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkboxBatchtoPrint.Location = New System.Drawing.Point(4, 206)
        Me.ChkboxBatchtoPrint.Name = "ChkboxBatchtoPrint"
        Me.ChkboxBatchtoPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkboxBatchtoPrint.Size = New System.Drawing.Size(110, 20)
        Me.ChkboxBatchtoPrint.TabIndex = 30
        Me.ChkboxBatchtoPrint.Text = "Batch To Print"
        Me.ChkboxBatchtoPrint.UseVisualStyleBackColor = False
        Me.TextBatchNoPrintName.AcceptsReturn = True
        Me.TextBatchNoPrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TextBatchNoPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBatchNoPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBatchNoPrintName.Location = New System.Drawing.Point(118, 180)
        Me.TextBatchNoPrintName.MaxLength = 20
        Me.TextBatchNoPrintName.Name = "TextBatchNoPrintName"
        Me.TextBatchNoPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBatchNoPrintName.Size = New System.Drawing.Size(85, 22)
        Me.TextBatchNoPrintName.TabIndex = 27
        Me.ToolTip1.SetToolTip(Me.TextBatchNoPrintName, "Please Enter Print Name Of Batch No.")
        Me.TextBatchNoPos.AcceptsReturn = True
        Me.TextBatchNoPos.BackColor = System.Drawing.SystemColors.Window
        Me.TextBatchNoPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBatchNoPos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBatchNoPos.Location = New System.Drawing.Point(206, 180)
        Me.TextBatchNoPos.MaxLength = 3
        Me.TextBatchNoPos.Name = "TextBatchNoPos"
        Me.TextBatchNoPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBatchNoPos.Size = New System.Drawing.Size(41, 22)
        Me.TextBatchNoPos.TabIndex = 28
        Me.TextBatchNoPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextBatchNoPos, "Please Enter Position Of Batch No.")
        Me.ChkboxBatchNo.AutoSize = True
        Me.ChkboxBatchNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkboxBatchNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkboxBatchNo.Location = New System.Drawing.Point(4, 180)
        Me.ChkboxBatchNo.Name = "ChkboxBatchNo"
        Me.ChkboxBatchNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkboxBatchNo.Size = New System.Drawing.Size(82, 20)
        Me.ChkboxBatchNo.TabIndex = 26
        Me.ChkboxBatchNo.Text = "Batch No"
        Me.ChkboxBatchNo.UseVisualStyleBackColor = False
        Me.ChkboxPacking.AutoSize = True
        Me.ChkboxPacking.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkboxPacking.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkboxPacking.Location = New System.Drawing.Point(4, 154)
        Me.ChkboxPacking.Name = "ChkboxPacking"
        Me.ChkboxPacking.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkboxPacking.Size = New System.Drawing.Size(76, 20)
        Me.ChkboxPacking.TabIndex = 22
        Me.ChkboxPacking.Text = "Packing"
        Me.ChkboxPacking.UseVisualStyleBackColor = False
        Me.TextMfgStyle.AcceptsReturn = True
        Me.TextMfgStyle.BackColor = System.Drawing.Color.White
        Me.TextMfgStyle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextMfgStyle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextMfgStyle.Location = New System.Drawing.Point(338, 128)
        Me.TextMfgStyle.MaxLength = 3
        Me.TextMfgStyle.Name = "TextMfgStyle"
        Me.TextMfgStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextMfgStyle.Size = New System.Drawing.Size(39, 22)
        Me.TextMfgStyle.TabIndex = 21
        Me.TextMfgStyle.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextMfgStyle, "Please Enter Style Of Mfg.")
        Me.TextMfgSize.AcceptsReturn = True
        Me.TextMfgSize.BackColor = System.Drawing.SystemColors.Window
        Me.TextMfgSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextMfgSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextMfgSize.Location = New System.Drawing.Point(250, 128)
        Me.TextMfgSize.MaxLength = 3
        Me.TextMfgSize.Name = "TextMfgSize"
        Me.TextMfgSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextMfgSize.Size = New System.Drawing.Size(41, 22)
        Me.TextMfgSize.TabIndex = 20
        Me.TextMfgSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextMfgSize, "Please Enter Size Of Mfg.")
        Me.TextMfgPos.AcceptsReturn = True
        Me.TextMfgPos.BackColor = System.Drawing.SystemColors.Window
        Me.TextMfgPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextMfgPos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextMfgPos.Location = New System.Drawing.Point(206, 128)
        Me.TextMfgPos.MaxLength = 3
        Me.TextMfgPos.Name = "TextMfgPos"
        Me.TextMfgPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextMfgPos.Size = New System.Drawing.Size(41, 22)
        Me.TextMfgPos.TabIndex = 19
        Me.TextMfgPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextMfgPos, "Please Enter Position Of Mfg.")
        Me.ChkboxQuantity.AutoSize = True
        Me.ChkboxQuantity.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkboxQuantity.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkboxQuantity.Location = New System.Drawing.Point(4, 232)
        Me.ChkboxQuantity.Name = "ChkboxQuantity"
        Me.ChkboxQuantity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkboxQuantity.Size = New System.Drawing.Size(75, 20)
        Me.ChkboxQuantity.TabIndex = 35
        Me.ChkboxQuantity.Text = "Quantity"
        Me.ChkboxQuantity.UseVisualStyleBackColor = False
        Me.TextQuantityPos.AcceptsReturn = True
        Me.TextQuantityPos.BackColor = System.Drawing.SystemColors.Window
        Me.TextQuantityPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextQuantityPos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextQuantityPos.Location = New System.Drawing.Point(206, 232)
        Me.TextQuantityPos.MaxLength = 3
        Me.TextQuantityPos.Name = "TextQuantityPos"
        Me.TextQuantityPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextQuantityPos.Size = New System.Drawing.Size(41, 22)
        Me.TextQuantityPos.TabIndex = 37
        Me.TextQuantityPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextQuantityPos, "Please Enter Position Of Quantity.")
        Me.TextMfgPrintName.AcceptsReturn = True
        Me.TextMfgPrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TextMfgPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextMfgPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextMfgPrintName.Location = New System.Drawing.Point(118, 128)
        Me.TextMfgPrintName.MaxLength = 20
        Me.TextMfgPrintName.Name = "TextMfgPrintName"
        Me.TextMfgPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextMfgPrintName.Size = New System.Drawing.Size(85, 22)
        Me.TextMfgPrintName.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.TextMfgPrintName, "Please Enter Print Name Of Mfg.")
        Me.TextQuantityPrintName.AcceptsReturn = True
        Me.TextQuantityPrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TextQuantityPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextQuantityPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextQuantityPrintName.Location = New System.Drawing.Point(118, 232)
        Me.TextQuantityPrintName.MaxLength = 20
        Me.TextQuantityPrintName.Name = "TextQuantityPrintName"
        Me.TextQuantityPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextQuantityPrintName.Size = New System.Drawing.Size(85, 22)
        Me.TextQuantityPrintName.TabIndex = 36
        Me.ToolTip1.SetToolTip(Me.TextQuantityPrintName, "Please Enter Print Name Of Quantity.")
        Me.ChkboxMfg.AutoSize = True
        Me.ChkboxMfg.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkboxMfg.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkboxMfg.Location = New System.Drawing.Point(4, 128)
        Me.ChkboxMfg.Name = "ChkboxMfg"
        Me.ChkboxMfg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkboxMfg.Size = New System.Drawing.Size(56, 20)
        Me.ChkboxMfg.TabIndex = 17
        Me.ChkboxMfg.Text = "MFG"
        Me.ChkboxMfg.UseVisualStyleBackColor = False
        Me.ChkboxFree.AutoSize = True
        Me.ChkboxFree.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkboxFree.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkboxFree.Location = New System.Drawing.Point(4, 258)
        Me.ChkboxFree.Name = "ChkboxFree"
        Me.ChkboxFree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkboxFree.Size = New System.Drawing.Size(55, 20)
        Me.ChkboxFree.TabIndex = 39
        Me.ChkboxFree.Text = "Free"
        Me.ChkboxFree.UseVisualStyleBackColor = False
        Me.TextProductCodeStyle.AcceptsReturn = True
        Me.TextProductCodeStyle.BackColor = System.Drawing.Color.White
        Me.TextProductCodeStyle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextProductCodeStyle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextProductCodeStyle.Location = New System.Drawing.Point(338, 76)
        Me.TextProductCodeStyle.MaxLength = 3
        Me.TextProductCodeStyle.Name = "TextProductCodeStyle"
        Me.TextProductCodeStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextProductCodeStyle.Size = New System.Drawing.Size(39, 22)
        Me.TextProductCodeStyle.TabIndex = 12
        Me.TextProductCodeStyle.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextProductCodeStyle, "Please Enter Style Of Product Code.")
        Me.TextFreePos.AcceptsReturn = True
        Me.TextFreePos.BackColor = System.Drawing.SystemColors.Window
        Me.TextFreePos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextFreePos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextFreePos.Location = New System.Drawing.Point(206, 258)
        Me.TextFreePos.MaxLength = 3
        Me.TextFreePos.Name = "TextFreePos"
        Me.TextFreePos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextFreePos.Size = New System.Drawing.Size(41, 22)
        Me.TextFreePos.TabIndex = 41
        Me.TextFreePos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextFreePos, "Please Enter Position Of Free.")
        Me.TextProductCodeAlign.AcceptsReturn = True
        Me.TextProductCodeAlign.BackColor = System.Drawing.Color.White
        Me.TextProductCodeAlign.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextProductCodeAlign.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextProductCodeAlign.Location = New System.Drawing.Point(295, 76)
        Me.TextProductCodeAlign.MaxLength = 1
        Me.TextProductCodeAlign.Name = "TextProductCodeAlign"
        Me.TextProductCodeAlign.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextProductCodeAlign.Size = New System.Drawing.Size(41, 22)
        Me.TextProductCodeAlign.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.TextProductCodeAlign, "Press Enter/Double To Select Alignment Of Product Code.")
        Me.TextFreePrintName.AcceptsReturn = True
        Me.TextFreePrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TextFreePrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextFreePrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextFreePrintName.Location = New System.Drawing.Point(118, 258)
        Me.TextFreePrintName.MaxLength = 20
        Me.TextFreePrintName.Name = "TextFreePrintName"
        Me.TextFreePrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextFreePrintName.Size = New System.Drawing.Size(85, 22)
        Me.TextFreePrintName.TabIndex = 40
        Me.ToolTip1.SetToolTip(Me.TextFreePrintName, "Please Enter Print Name Of Free.")
        Me.TextProductCodeSize.AcceptsReturn = True
        Me.TextProductCodeSize.BackColor = System.Drawing.SystemColors.Window
        Me.TextProductCodeSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextProductCodeSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextProductCodeSize.Location = New System.Drawing.Point(250, 76)
        Me.TextProductCodeSize.MaxLength = 3
        Me.TextProductCodeSize.Name = "TextProductCodeSize"
        Me.TextProductCodeSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextProductCodeSize.Size = New System.Drawing.Size(41, 22)
        Me.TextProductCodeSize.TabIndex = 10
        Me.TextProductCodeSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextProductCodeSize, "Please Enter Size Of Product Code.")
        Me.TextProductCodePos.AcceptsReturn = True
        Me.TextProductCodePos.BackColor = System.Drawing.SystemColors.Window
        Me.TextProductCodePos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextProductCodePos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextProductCodePos.Location = New System.Drawing.Point(206, 76)
        Me.TextProductCodePos.MaxLength = 3
        Me.TextProductCodePos.Name = "TextProductCodePos"
        Me.TextProductCodePos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextProductCodePos.Size = New System.Drawing.Size(41, 22)
        Me.TextProductCodePos.TabIndex = 9
        Me.TextProductCodePos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextProductCodePos, "Please Enter Pos Of Product Code.")
        Me.TextProductCodePrintName.AcceptsReturn = True
        Me.TextProductCodePrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TextProductCodePrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextProductCodePrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextProductCodePrintName.Location = New System.Drawing.Point(118, 76)
        Me.TextProductCodePrintName.MaxLength = 20
        Me.TextProductCodePrintName.Name = "TextProductCodePrintName"
        Me.TextProductCodePrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextProductCodePrintName.Size = New System.Drawing.Size(85, 22)
        Me.TextProductCodePrintName.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.TextProductCodePrintName, "Please Enter Print Name Of Product Code.")
        Me.ChkboxProductCode.AutoSize = True
        Me.ChkboxProductCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkboxProductCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkboxProductCode.Location = New System.Drawing.Point(4, 76)
        Me.ChkboxProductCode.Name = "ChkboxProductCode"
        Me.ChkboxProductCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkboxProductCode.Size = New System.Drawing.Size(109, 20)
        Me.ChkboxProductCode.TabIndex = 7
        Me.ChkboxProductCode.Text = "Product Code"
        Me.ChkboxProductCode.UseVisualStyleBackColor = False
        Me.TextProductNameSize.AcceptsReturn = True
        Me.TextProductNameSize.BackColor = System.Drawing.SystemColors.Window
        Me.TextProductNameSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextProductNameSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextProductNameSize.Location = New System.Drawing.Point(250, 50)
        Me.TextProductNameSize.MaxLength = 3
        Me.TextProductNameSize.Name = "TextProductNameSize"
        Me.TextProductNameSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextProductNameSize.Size = New System.Drawing.Size(41, 22)
        Me.TextProductNameSize.TabIndex = 6
        Me.TextProductNameSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextProductNameSize, "Please Enter Size Of Product Name.")
        Me.TextProductNamePos.AcceptsReturn = True
        Me.TextProductNamePos.BackColor = System.Drawing.SystemColors.Window
        Me.TextProductNamePos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextProductNamePos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextProductNamePos.Location = New System.Drawing.Point(206, 50)
        Me.TextProductNamePos.MaxLength = 3
        Me.TextProductNamePos.Name = "TextProductNamePos"
        Me.TextProductNamePos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextProductNamePos.Size = New System.Drawing.Size(41, 22)
        Me.TextProductNamePos.TabIndex = 5
        Me.TextProductNamePos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextProductNamePos, "Please Enter Pos Of Product Name.")
        Me.TextProductPrintName.AcceptsReturn = True
        Me.TextProductPrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TextProductPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextProductPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextProductPrintName.Location = New System.Drawing.Point(118, 50)
        Me.TextProductPrintName.MaxLength = 20
        Me.TextProductPrintName.Name = "TextProductPrintName"
        Me.TextProductPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextProductPrintName.Size = New System.Drawing.Size(85, 22)
        Me.TextProductPrintName.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.TextProductPrintName, "Please Enter Print Name Of Product Name.")
        Me.ChkboxProductName.AutoSize = True
        Me.ChkboxProductName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkboxProductName.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkboxProductName.Location = New System.Drawing.Point(4, 50)
        Me.ChkboxProductName.Name = "ChkboxProductName"
        Me.ChkboxProductName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkboxProductName.Size = New System.Drawing.Size(113, 20)
        Me.ChkboxProductName.TabIndex = 3
        Me.ChkboxProductName.Text = "Product Name"
        Me.ChkboxProductName.UseVisualStyleBackColor = False
        Me.TextSlNoPos.AcceptsReturn = True
        Me.TextSlNoPos.BackColor = System.Drawing.SystemColors.Window
        Me.TextSlNoPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextSlNoPos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextSlNoPos.Location = New System.Drawing.Point(206, 24)
        Me.TextSlNoPos.MaxLength = 3
        Me.TextSlNoPos.Name = "TextSlNoPos"
        Me.TextSlNoPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextSlNoPos.Size = New System.Drawing.Size(41, 22)
        Me.TextSlNoPos.TabIndex = 2
        Me.TextSlNoPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextSlNoPos, "Please Enter Pos Of Serial No.")
        Me.TextSlNoPrintName.AcceptsReturn = True
        Me.TextSlNoPrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TextSlNoPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextSlNoPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextSlNoPrintName.Location = New System.Drawing.Point(118, 24)
        Me.TextSlNoPrintName.MaxLength = 20
        Me.TextSlNoPrintName.Name = "TextSlNoPrintName"
        Me.TextSlNoPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextSlNoPrintName.Size = New System.Drawing.Size(85, 22)
        Me.TextSlNoPrintName.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.TextSlNoPrintName, "Please Enter Print Name Of Serial No.")
        Me.TextRplSize.AcceptsReturn = True
        Me.TextRplSize.BackColor = System.Drawing.SystemColors.Window
        Me.TextRplSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextRplSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextRplSize.Location = New System.Drawing.Point(250, 284)
        Me.TextRplSize.MaxLength = 3
        Me.TextRplSize.Name = "TextRplSize"
        Me.TextRplSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextRplSize.Size = New System.Drawing.Size(41, 22)
        Me.TextRplSize.TabIndex = 46
        Me.TextRplSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextRplSize, "Please Enter Size Of Rpl.")
        Me.ChkboxSerialNo.AutoSize = True
        Me.ChkboxSerialNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkboxSerialNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkboxSerialNo.ForeColor = System.Drawing.Color.Black
        Me.ChkboxSerialNo.Location = New System.Drawing.Point(4, 24)
        Me.ChkboxSerialNo.Name = "ChkboxSerialNo"
        Me.ChkboxSerialNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkboxSerialNo.Size = New System.Drawing.Size(83, 20)
        Me.ChkboxSerialNo.TabIndex = 0
        Me.ChkboxSerialNo.Text = "Serial No"
        Me.ChkboxSerialNo.UseVisualStyleBackColor = False
        Me.ChkboxRpl.AutoSize = True
        Me.ChkboxRpl.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkboxRpl.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkboxRpl.Location = New System.Drawing.Point(4, 284)
        Me.ChkboxRpl.Name = "ChkboxRpl"
        Me.ChkboxRpl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkboxRpl.Size = New System.Drawing.Size(48, 20)
        Me.ChkboxRpl.TabIndex = 42
        Me.ChkboxRpl.Text = "Rpl"
        Me.ChkboxRpl.UseVisualStyleBackColor = False
        Me.Label49.AutoSize = True
        Me.Label49.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label49.Location = New System.Drawing.Point(4, 2)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(73, 16)
        Me.Label49.TabIndex = 0
        Me.Label49.Text = "PartiCulars"
        Me.TextRplPos.AcceptsReturn = True
        Me.TextRplPos.BackColor = System.Drawing.SystemColors.Window
        Me.TextRplPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextRplPos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextRplPos.Location = New System.Drawing.Point(206, 284)
        Me.TextRplPos.MaxLength = 3
        Me.TextRplPos.Name = "TextRplPos"
        Me.TextRplPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextRplPos.Size = New System.Drawing.Size(41, 22)
        Me.TextRplPos.TabIndex = 44
        Me.TextRplPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextRplPos, "Please Enter Position Of Rpl.")
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(339, 2)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(38, 16)
        Me.Label54.TabIndex = 4
        Me.Label54.Text = "Style"
        Me.TextRplPrintName.AcceptsReturn = True
        Me.TextRplPrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TextRplPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextRplPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextRplPrintName.Location = New System.Drawing.Point(118, 284)
        Me.TextRplPrintName.MaxLength = 20
        Me.TextRplPrintName.Name = "TextRplPrintName"
        Me.TextRplPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextRplPrintName.Size = New System.Drawing.Size(85, 22)
        Me.TextRplPrintName.TabIndex = 43
        Me.ToolTip1.SetToolTip(Me.TextRplPrintName, "Please Enter Print Name Of Rpl.")
        Me.TextPackQtySize.AcceptsReturn = True
        Me.TextPackQtySize.BackColor = System.Drawing.SystemColors.Window
        Me.TextPackQtySize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextPackQtySize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextPackQtySize.Location = New System.Drawing.Point(250, 310)
        Me.TextPackQtySize.MaxLength = 3
        Me.TextPackQtySize.Name = "TextPackQtySize"
        Me.TextPackQtySize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextPackQtySize.Size = New System.Drawing.Size(41, 22)
        Me.TextPackQtySize.TabIndex = 51
        Me.TextPackQtySize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextPackQtySize, "Please Enter Size Of Pack Qty.")
        Me.TextQuantityAlign.AcceptsReturn = True
        Me.TextQuantityAlign.BackColor = System.Drawing.Color.White
        Me.TextQuantityAlign.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextQuantityAlign.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextQuantityAlign.Location = New System.Drawing.Point(295, 232)
        Me.TextQuantityAlign.MaxLength = 1
        Me.TextQuantityAlign.Name = "TextQuantityAlign"
        Me.TextQuantityAlign.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextQuantityAlign.Size = New System.Drawing.Size(41, 22)
        Me.TextQuantityAlign.TabIndex = 38
        Me.ToolTip1.SetToolTip(Me.TextQuantityAlign, "Press Enter/Double To Select Alignment Of Quantity.")
        Me.ChkboxPackQty.AutoSize = True
        Me.ChkboxPackQty.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkboxPackQty.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkboxPackQty.Location = New System.Drawing.Point(4, 310)
        Me.ChkboxPackQty.Name = "ChkboxPackQty"
        Me.ChkboxPackQty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkboxPackQty.Size = New System.Drawing.Size(81, 20)
        Me.ChkboxPackQty.TabIndex = 48
        Me.ChkboxPackQty.Text = "Pack Qty"
        Me.ChkboxPackQty.UseVisualStyleBackColor = False
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(118, 2)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(74, 16)
        Me.Label50.TabIndex = 1
        Me.Label50.Text = "Print Name"
        Me.TextPackQtyPos.AcceptsReturn = True
        Me.TextPackQtyPos.BackColor = System.Drawing.SystemColors.Window
        Me.TextPackQtyPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextPackQtyPos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextPackQtyPos.Location = New System.Drawing.Point(206, 310)
        Me.TextPackQtyPos.MaxLength = 3
        Me.TextPackQtyPos.Name = "TextPackQtyPos"
        Me.TextPackQtyPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextPackQtyPos.Size = New System.Drawing.Size(41, 22)
        Me.TextPackQtyPos.TabIndex = 50
        Me.TextPackQtyPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextPackQtyPos, "Please Enter Position Of Pack Qty.")
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(292, 2)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(38, 16)
        Me.Label53.TabIndex = 3
        Me.Label53.Text = "Align"
        Me.TextPackQtyPrintName.AcceptsReturn = True
        Me.TextPackQtyPrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TextPackQtyPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextPackQtyPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextPackQtyPrintName.Location = New System.Drawing.Point(118, 310)
        Me.TextPackQtyPrintName.MaxLength = 20
        Me.TextPackQtyPrintName.Name = "TextPackQtyPrintName"
        Me.TextPackQtyPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextPackQtyPrintName.Size = New System.Drawing.Size(85, 22)
        Me.TextPackQtyPrintName.TabIndex = 49
        Me.ToolTip1.SetToolTip(Me.TextPackQtyPrintName, "Please Enter Print Name Of Pack Qty.")
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(207, 2)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(32, 16)
        Me.Label51.TabIndex = 2
        Me.Label51.Text = "Pos"
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(255, 2)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(34, 16)
        Me.Label52.TabIndex = 3
        Me.Label52.Text = "Size"
        Me.TxtPieceQtyStyle.AcceptsReturn = True
        Me.TxtPieceQtyStyle.BackColor = System.Drawing.Color.White
        Me.TxtPieceQtyStyle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPieceQtyStyle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPieceQtyStyle.Location = New System.Drawing.Point(338, 336)
        Me.TxtPieceQtyStyle.MaxLength = 1
        Me.TxtPieceQtyStyle.Name = "TxtPieceQtyStyle"
        Me.TxtPieceQtyStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPieceQtyStyle.Size = New System.Drawing.Size(39, 22)
        Me.TxtPieceQtyStyle.TabIndex = 56
        Me.TxtPieceQtyStyle.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtPieceQtyStyle, "Please Enter Style Of Piece Qty.")
        Me.TextPackQtyAlign.AcceptsReturn = True
        Me.TextPackQtyAlign.BackColor = System.Drawing.Color.White
        Me.TextPackQtyAlign.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextPackQtyAlign.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextPackQtyAlign.Location = New System.Drawing.Point(295, 310)
        Me.TextPackQtyAlign.MaxLength = 1
        Me.TextPackQtyAlign.Name = "TextPackQtyAlign"
        Me.TextPackQtyAlign.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextPackQtyAlign.Size = New System.Drawing.Size(41, 22)
        Me.TextPackQtyAlign.TabIndex = 52
        Me.ToolTip1.SetToolTip(Me.TextPackQtyAlign, "Press Enter/Dubble Click To Select Alignment Of Pack Qty.")
        Me.TextRplAlign.AcceptsReturn = True
        Me.TextRplAlign.BackColor = System.Drawing.Color.White
        Me.TextRplAlign.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextRplAlign.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextRplAlign.Location = New System.Drawing.Point(295, 284)
        Me.TextRplAlign.MaxLength = 1
        Me.TextRplAlign.Name = "TextRplAlign"
        Me.TextRplAlign.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextRplAlign.Size = New System.Drawing.Size(41, 22)
        Me.TextRplAlign.TabIndex = 47
        Me.ToolTip1.SetToolTip(Me.TextRplAlign, "Press Enter/Double To Select Alignment Of Rpl.")
        Me.TabPage7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TabPage7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage7.Controls.Add(Me.Panel10)
        Me.TabPage7.Controls.Add(Me.Panel9)
        Me.TabPage7.Location = New System.Drawing.Point(4, 25)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(777, 371)
        Me.TabPage7.TabIndex = 3
        Me.TabPage7.Text = "Middle Section(2)"
        Me.Panel10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel10.Controls.Add(Me.BtnP3)
        Me.Panel10.Controls.Add(Me.BtnN4)
        Me.Panel10.Controls.Add(Me.TxtNetDiscValuePrint)
        Me.Panel10.Controls.Add(Me.Label11)
        Me.Panel10.Controls.Add(Me.TxtTaxTotalCol)
        Me.Panel10.Controls.Add(Me.Label9)
        Me.Panel10.Controls.Add(Me.TxtActualRateScheme)
        Me.Panel10.Controls.Add(Me.Label12)
        Me.Panel10.Controls.Add(Me.TextPrivateMarkPos)
        Me.Panel10.Controls.Add(Me.ChkboxPrivateMark)
        Me.Panel10.Controls.Add(Me.TextPrivateMarkPrintName)
        Me.Panel10.Controls.Add(Me.TextGodownPrintName)
        Me.Panel10.Controls.Add(Me.TextGodownPos)
        Me.Panel10.Controls.Add(Me.ChkboxGodown)
        Me.Panel10.Controls.Add(Me.ChkboxCases)
        Me.Panel10.Controls.Add(Me.ChkboxPackInv)
        Me.Panel10.Controls.Add(Me.TextCasesPrintName)
        Me.Panel10.Controls.Add(Me.TextPackInvPrintName)
        Me.Panel10.Controls.Add(Me.TextCasesPos)
        Me.Panel10.Controls.Add(Me.TextPackInvPos)
        Me.Panel10.Controls.Add(Me.TextShortPos)
        Me.Panel10.Controls.Add(Me.ChkboxShort)
        Me.Panel10.Controls.Add(Me.TextShortPrintName)
        Me.Panel10.Controls.Add(Me.TextdispertotSize)
        Me.Panel10.Controls.Add(Me.TextCompositionPrintName)
        Me.Panel10.Controls.Add(Me.TextCompositionPos)
        Me.Panel10.Controls.Add(Me.TextCompositionSize)
        Me.Panel10.Controls.Add(Me.TextdispertotPrintName)
        Me.Panel10.Controls.Add(Me.TextProdCompPrintName)
        Me.Panel10.Controls.Add(Me.TextdispertotPos)
        Me.Panel10.Controls.Add(Me.TextProdCompPos)
        Me.Panel10.Controls.Add(Me.TextProdCompSize)
    End Sub

End Class
