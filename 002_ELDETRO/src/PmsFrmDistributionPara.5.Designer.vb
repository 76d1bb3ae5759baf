Partial Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PmsFrmDistributionPara))
        Me.TxtSpecificcessTaxPerPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtSpecificcessTaxPerPos.Size = New System.Drawing.Size(41, 22)
        Me.TxtSpecificcessTaxPerPos.TabIndex = 26
        Me.TxtSpecificcessTaxPerPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtSpecificcessTaxPerPos, "Please Enter Position Of Specific Cess Tax Per.")
        '
        'ChkCessTax
        '
        Me.ChkCessTax.AutoSize = True
        Me.ChkCessTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkCessTax.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkCessTax.Location = New System.Drawing.Point(5, 207)
        Me.ChkCessTax.Name = "ChkCessTax"
        Me.ChkCessTax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkCessTax.Size = New System.Drawing.Size(84, 20)
        Me.ChkCessTax.TabIndex = 21
        Me.ChkCessTax.Text = "Cess Tax"
        Me.ChkCessTax.UseVisualStyleBackColor = False
        '
        'TxtCessTaxPrintName
        '
        Me.TxtCessTaxPrintName.AcceptsReturn = True
        Me.TxtCessTaxPrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TxtCessTaxPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCessTaxPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCessTaxPrintName.Location = New System.Drawing.Point(166, 207)
        Me.TxtCessTaxPrintName.MaxLength = 20
        Me.TxtCessTaxPrintName.Name = "TxtCessTaxPrintName"
        Me.TxtCessTaxPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCessTaxPrintName.Size = New System.Drawing.Size(85, 22)
        Me.TxtCessTaxPrintName.TabIndex = 22
        Me.ToolTip1.SetToolTip(Me.TxtCessTaxPrintName, "Please Enter Print Name Of Cess Tax.")
        '
        'TxtCessTaxPos
        '
        Me.TxtCessTaxPos.AcceptsReturn = True
        Me.TxtCessTaxPos.BackColor = System.Drawing.SystemColors.Window
        Me.TxtCessTaxPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCessTaxPos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCessTaxPos.Location = New System.Drawing.Point(280, 207)
        Me.TxtCessTaxPos.MaxLength = 3
        Me.TxtCessTaxPos.Name = "TxtCessTaxPos"
        Me.TxtCessTaxPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCessTaxPos.Size = New System.Drawing.Size(41, 22)
        Me.TxtCessTaxPos.TabIndex = 23
        Me.TxtCessTaxPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtCessTaxPos, "Please Enter Position Of Cess Tax.")
        '
        'ChkCessTaxPer
        '
        Me.ChkCessTaxPer.AutoSize = True
        Me.ChkCessTaxPer.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkCessTaxPer.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkCessTaxPer.Location = New System.Drawing.Point(5, 181)
        Me.ChkCessTaxPer.Name = "ChkCessTaxPer"
        Me.ChkCessTaxPer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkCessTaxPer.Size = New System.Drawing.Size(108, 20)
        Me.ChkCessTaxPer.TabIndex = 18
        Me.ChkCessTaxPer.Text = "Cess Tax Per"
        Me.ChkCessTaxPer.UseVisualStyleBackColor = False
        '
        'TxtCessTaxPerPrintName
        '
        Me.TxtCessTaxPerPrintName.AcceptsReturn = True
        Me.TxtCessTaxPerPrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TxtCessTaxPerPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCessTaxPerPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCessTaxPerPrintName.Location = New System.Drawing.Point(166, 181)
        Me.TxtCessTaxPerPrintName.MaxLength = 20
        Me.TxtCessTaxPerPrintName.Name = "TxtCessTaxPerPrintName"
        Me.TxtCessTaxPerPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCessTaxPerPrintName.Size = New System.Drawing.Size(85, 22)
        Me.TxtCessTaxPerPrintName.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.TxtCessTaxPerPrintName, "Please Enter Print Name Of Cess Tax Per.")
        '
        'TxtCessTaxPerPos
        '
        Me.TxtCessTaxPerPos.AcceptsReturn = True
        Me.TxtCessTaxPerPos.BackColor = System.Drawing.SystemColors.Window
        Me.TxtCessTaxPerPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCessTaxPerPos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCessTaxPerPos.Location = New System.Drawing.Point(280, 181)
        Me.TxtCessTaxPerPos.MaxLength = 3
        Me.TxtCessTaxPerPos.Name = "TxtCessTaxPerPos"
        Me.TxtCessTaxPerPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCessTaxPerPos.Size = New System.Drawing.Size(41, 22)
        Me.TxtCessTaxPerPos.TabIndex = 20
        Me.TxtCessTaxPerPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtCessTaxPerPos, "Please Enter Position Of Cess Tax Per.")
        '
        'ChkTaxableAmt
        '
        Me.ChkTaxableAmt.AutoSize = True
        Me.ChkTaxableAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkTaxableAmt.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkTaxableAmt.Location = New System.Drawing.Point(5, 285)
        Me.ChkTaxableAmt.Name = "ChkTaxableAmt"
        Me.ChkTaxableAmt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkTaxableAmt.Size = New System.Drawing.Size(103, 20)
        Me.ChkTaxableAmt.TabIndex = 30
        Me.ChkTaxableAmt.Text = "Taxable Amt"
        Me.ChkTaxableAmt.UseVisualStyleBackColor = False
        '
        'TxtTaxableAmtPrintName
        '
        Me.TxtTaxableAmtPrintName.AcceptsReturn = True
        Me.TxtTaxableAmtPrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TxtTaxableAmtPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTaxableAmtPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtTaxableAmtPrintName.Location = New System.Drawing.Point(166, 285)
        Me.TxtTaxableAmtPrintName.MaxLength = 20
        Me.TxtTaxableAmtPrintName.Name = "TxtTaxableAmtPrintName"
        Me.TxtTaxableAmtPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtTaxableAmtPrintName.Size = New System.Drawing.Size(85, 22)
        Me.TxtTaxableAmtPrintName.TabIndex = 31
        Me.ToolTip1.SetToolTip(Me.TxtTaxableAmtPrintName, "Please Enter Print Name Of Taxable Amt.")
        '
        'TxtTaxableAmtPos
        '
        Me.TxtTaxableAmtPos.AcceptsReturn = True
        Me.TxtTaxableAmtPos.BackColor = System.Drawing.SystemColors.Window
        Me.TxtTaxableAmtPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTaxableAmtPos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtTaxableAmtPos.Location = New System.Drawing.Point(280, 285)
        Me.TxtTaxableAmtPos.MaxLength = 3
        Me.TxtTaxableAmtPos.Name = "TxtTaxableAmtPos"
        Me.TxtTaxableAmtPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtTaxableAmtPos.Size = New System.Drawing.Size(41, 22)
        Me.TxtTaxableAmtPos.TabIndex = 32
        Me.TxtTaxableAmtPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtTaxableAmtPos, "Please Enter Position Of Taxable Amt.")
        '
        'ChkIGSTTax
        '
        Me.ChkIGSTTax.AutoSize = True
        Me.ChkIGSTTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkIGSTTax.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkIGSTTax.Location = New System.Drawing.Point(5, 155)
        Me.ChkIGSTTax.Name = "ChkIGSTTax"
        Me.ChkIGSTTax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkIGSTTax.Size = New System.Drawing.Size(84, 20)
        Me.ChkIGSTTax.TabIndex = 15
        Me.ChkIGSTTax.Text = "IGST Tax"
        Me.ChkIGSTTax.UseVisualStyleBackColor = False
        '
        'TxtIGSTTaxPrintName
        '
        Me.TxtIGSTTaxPrintName.AcceptsReturn = True
        Me.TxtIGSTTaxPrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TxtIGSTTaxPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIGSTTaxPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtIGSTTaxPrintName.Location = New System.Drawing.Point(166, 155)
        Me.TxtIGSTTaxPrintName.MaxLength = 20
        Me.TxtIGSTTaxPrintName.Name = "TxtIGSTTaxPrintName"
        Me.TxtIGSTTaxPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtIGSTTaxPrintName.Size = New System.Drawing.Size(85, 22)
        Me.TxtIGSTTaxPrintName.TabIndex = 16
        Me.ToolTip1.SetToolTip(Me.TxtIGSTTaxPrintName, "Please Enter Print Name Of IGST Tax.")
        '
        'TxtIGSTTaxPos
        '
        Me.TxtIGSTTaxPos.AcceptsReturn = True
        Me.TxtIGSTTaxPos.BackColor = System.Drawing.SystemColors.Window
        Me.TxtIGSTTaxPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIGSTTaxPos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtIGSTTaxPos.Location = New System.Drawing.Point(280, 155)
        Me.TxtIGSTTaxPos.MaxLength = 3
        Me.TxtIGSTTaxPos.Name = "TxtIGSTTaxPos"
        Me.TxtIGSTTaxPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtIGSTTaxPos.Size = New System.Drawing.Size(41, 22)
        Me.TxtIGSTTaxPos.TabIndex = 17
        Me.TxtIGSTTaxPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtIGSTTaxPos, "Please Enter Position Of IGST Tax.")
        '
        'ChkIGSTTaxPer
        '
        Me.ChkIGSTTaxPer.AutoSize = True
        Me.ChkIGSTTaxPer.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkIGSTTaxPer.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkIGSTTaxPer.Location = New System.Drawing.Point(5, 129)
        Me.ChkIGSTTaxPer.Name = "ChkIGSTTaxPer"
        Me.ChkIGSTTaxPer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkIGSTTaxPer.Size = New System.Drawing.Size(108, 20)
        Me.ChkIGSTTaxPer.TabIndex = 12
        Me.ChkIGSTTaxPer.Text = "IGST Tax Per"
        Me.ChkIGSTTaxPer.UseVisualStyleBackColor = False
        '
        'TxtIGSTTaxPerPrintName
        '
        Me.TxtIGSTTaxPerPrintName.AcceptsReturn = True
        Me.TxtIGSTTaxPerPrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TxtIGSTTaxPerPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIGSTTaxPerPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtIGSTTaxPerPrintName.Location = New System.Drawing.Point(166, 129)
        Me.TxtIGSTTaxPerPrintName.MaxLength = 20
        Me.TxtIGSTTaxPerPrintName.Name = "TxtIGSTTaxPerPrintName"
        Me.TxtIGSTTaxPerPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtIGSTTaxPerPrintName.Size = New System.Drawing.Size(85, 22)
        Me.TxtIGSTTaxPerPrintName.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.TxtIGSTTaxPerPrintName, "Please Enter Print Name Of IGST Tax Per.")
        '
        'TxtIGSTTaxPerPos
        '
        Me.TxtIGSTTaxPerPos.AcceptsReturn = True
        Me.TxtIGSTTaxPerPos.BackColor = System.Drawing.SystemColors.Window
        Me.TxtIGSTTaxPerPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIGSTTaxPerPos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtIGSTTaxPerPos.Location = New System.Drawing.Point(280, 129)
        Me.TxtIGSTTaxPerPos.MaxLength = 3
        Me.TxtIGSTTaxPerPos.Name = "TxtIGSTTaxPerPos"
        Me.TxtIGSTTaxPerPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtIGSTTaxPerPos.Size = New System.Drawing.Size(41, 22)
        Me.TxtIGSTTaxPerPos.TabIndex = 14
        Me.TxtIGSTTaxPerPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtIGSTTaxPerPos, "Please Enter Position Of IGST Tax Per.")
        '
        'TxtCGSTTaxPrintName
        '
        Me.TxtCGSTTaxPrintName.AcceptsReturn = True
        Me.TxtCGSTTaxPrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TxtCGSTTaxPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCGSTTaxPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCGSTTaxPrintName.Location = New System.Drawing.Point(166, 51)
        Me.TxtCGSTTaxPrintName.MaxLength = 20
        Me.TxtCGSTTaxPrintName.Name = "TxtCGSTTaxPrintName"
        Me.TxtCGSTTaxPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCGSTTaxPrintName.Size = New System.Drawing.Size(85, 22)
        Me.TxtCGSTTaxPrintName.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.TxtCGSTTaxPrintName, "Please Enter Print Name Of CGST Tax.")
        '
        'TxtCGSTTaxPos
        '
        Me.TxtCGSTTaxPos.AcceptsReturn = True
        Me.TxtCGSTTaxPos.BackColor = System.Drawing.SystemColors.Window
        Me.TxtCGSTTaxPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCGSTTaxPos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCGSTTaxPos.Location = New System.Drawing.Point(280, 51)
        Me.TxtCGSTTaxPos.MaxLength = 3
        Me.TxtCGSTTaxPos.Name = "TxtCGSTTaxPos"
        Me.TxtCGSTTaxPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCGSTTaxPos.Size = New System.Drawing.Size(41, 22)
        Me.TxtCGSTTaxPos.TabIndex = 5
        Me.TxtCGSTTaxPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtCGSTTaxPos, "Please Enter Position Of CGST Tax.")
        '
        'ChkCGSTTax
        '
        Me.ChkCGSTTax.AutoSize = True
        Me.ChkCGSTTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkCGSTTax.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkCGSTTax.Location = New System.Drawing.Point(5, 51)
        Me.ChkCGSTTax.Name = "ChkCGSTTax"
        Me.ChkCGSTTax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkCGSTTax.Size = New System.Drawing.Size(90, 20)
        Me.ChkCGSTTax.TabIndex = 3
        Me.ChkCGSTTax.Text = "CGST Tax"
        Me.ChkCGSTTax.UseVisualStyleBackColor = False
        '
        'TxtCGSTTaxPerPrintName
        '
        Me.TxtCGSTTaxPerPrintName.AcceptsReturn = True
        Me.TxtCGSTTaxPerPrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TxtCGSTTaxPerPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCGSTTaxPerPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCGSTTaxPerPrintName.Location = New System.Drawing.Point(166, 25)
        Me.TxtCGSTTaxPerPrintName.MaxLength = 20
        Me.TxtCGSTTaxPerPrintName.Name = "TxtCGSTTaxPerPrintName"
        Me.TxtCGSTTaxPerPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCGSTTaxPerPrintName.Size = New System.Drawing.Size(85, 22)
        Me.TxtCGSTTaxPerPrintName.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.TxtCGSTTaxPerPrintName, "Please Enter Print Name Of CGST Tax Per.")
        '
        'TxtCGSTTaxPerPos
        '
        Me.TxtCGSTTaxPerPos.AcceptsReturn = True
        Me.TxtCGSTTaxPerPos.BackColor = System.Drawing.SystemColors.Window
        Me.TxtCGSTTaxPerPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCGSTTaxPerPos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCGSTTaxPerPos.Location = New System.Drawing.Point(280, 25)
        Me.TxtCGSTTaxPerPos.MaxLength = 3
        Me.TxtCGSTTaxPerPos.Name = "TxtCGSTTaxPerPos"
        Me.TxtCGSTTaxPerPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCGSTTaxPerPos.Size = New System.Drawing.Size(41, 22)
        Me.TxtCGSTTaxPerPos.TabIndex = 2
        Me.TxtCGSTTaxPerPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtCGSTTaxPerPos, "Please Enter Position Of CGST Tax Per.")
        '
        'ChkCGSTTaxPer
        '
        Me.ChkCGSTTaxPer.AutoSize = True
        Me.ChkCGSTTaxPer.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkCGSTTaxPer.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkCGSTTaxPer.Location = New System.Drawing.Point(5, 25)
        Me.ChkCGSTTaxPer.Name = "ChkCGSTTaxPer"
        Me.ChkCGSTTaxPer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkCGSTTaxPer.Size = New System.Drawing.Size(114, 20)
        Me.ChkCGSTTaxPer.TabIndex = 0
        Me.ChkCGSTTaxPer.Text = "CGST Tax Per"
        Me.ChkCGSTTaxPer.UseVisualStyleBackColor = False
        '
        'TxtSGSTTaxPrintName
        '
        Me.TxtSGSTTaxPrintName.AcceptsReturn = True
        Me.TxtSGSTTaxPrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TxtSGSTTaxPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSGSTTaxPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtSGSTTaxPrintName.Location = New System.Drawing.Point(166, 103)
        Me.TxtSGSTTaxPrintName.MaxLength = 20
        Me.TxtSGSTTaxPrintName.Name = "TxtSGSTTaxPrintName"
        Me.TxtSGSTTaxPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtSGSTTaxPrintName.Size = New System.Drawing.Size(85, 22)
        Me.TxtSGSTTaxPrintName.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.TxtSGSTTaxPrintName, "Please Enter Print Name Of SGST Tax.")
        '
        'TxtSGSTTaxPos
        '
        Me.TxtSGSTTaxPos.AcceptsReturn = True
        Me.TxtSGSTTaxPos.BackColor = System.Drawing.SystemColors.Window
        Me.TxtSGSTTaxPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSGSTTaxPos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtSGSTTaxPos.Location = New System.Drawing.Point(280, 103)
        Me.TxtSGSTTaxPos.MaxLength = 3
        Me.TxtSGSTTaxPos.Name = "TxtSGSTTaxPos"
        Me.TxtSGSTTaxPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtSGSTTaxPos.Size = New System.Drawing.Size(41, 22)
        Me.TxtSGSTTaxPos.TabIndex = 11
        Me.TxtSGSTTaxPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtSGSTTaxPos, "Please Enter Position Of SGST Tax.")
        '
        'ChkSGSTTax
        '
        Me.ChkSGSTTax.AutoSize = True
        Me.ChkSGSTTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkSGSTTax.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkSGSTTax.Location = New System.Drawing.Point(5, 103)
        Me.ChkSGSTTax.Name = "ChkSGSTTax"
        Me.ChkSGSTTax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkSGSTTax.Size = New System.Drawing.Size(90, 20)
        Me.ChkSGSTTax.TabIndex = 9
        Me.ChkSGSTTax.Text = "SGST Tax"
        Me.ChkSGSTTax.UseVisualStyleBackColor = False
        '
        'ChkSGSTTaxPer
        '
        Me.ChkSGSTTaxPer.AutoSize = True
        Me.ChkSGSTTaxPer.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkSGSTTaxPer.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkSGSTTaxPer.Location = New System.Drawing.Point(5, 77)
        Me.ChkSGSTTaxPer.Name = "ChkSGSTTaxPer"
        Me.ChkSGSTTaxPer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkSGSTTaxPer.Size = New System.Drawing.Size(114, 20)
        Me.ChkSGSTTaxPer.TabIndex = 6
        Me.ChkSGSTTaxPer.Text = "SGST Tax Per"
        Me.ChkSGSTTaxPer.UseVisualStyleBackColor = False
        '
        'TxtSGSTTaxPerPrintName
        '
        Me.TxtSGSTTaxPerPrintName.AcceptsReturn = True
        Me.TxtSGSTTaxPerPrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TxtSGSTTaxPerPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSGSTTaxPerPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtSGSTTaxPerPrintName.Location = New System.Drawing.Point(166, 77)
        Me.TxtSGSTTaxPerPrintName.MaxLength = 20
        Me.TxtSGSTTaxPerPrintName.Name = "TxtSGSTTaxPerPrintName"
        Me.TxtSGSTTaxPerPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtSGSTTaxPerPrintName.Size = New System.Drawing.Size(85, 22)
        Me.TxtSGSTTaxPerPrintName.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.TxtSGSTTaxPerPrintName, "Please Enter Print Name Of SGST Tax Per.")
        '
        'TxtSGSTTaxPerPos
        '
        Me.TxtSGSTTaxPerPos.AcceptsReturn = True
        Me.TxtSGSTTaxPerPos.BackColor = System.Drawing.SystemColors.Window
        Me.TxtSGSTTaxPerPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSGSTTaxPerPos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtSGSTTaxPerPos.Location = New System.Drawing.Point(280, 77)
        Me.TxtSGSTTaxPerPos.MaxLength = 3
        Me.TxtSGSTTaxPerPos.Name = "TxtSGSTTaxPerPos"
        Me.TxtSGSTTaxPerPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtSGSTTaxPerPos.Size = New System.Drawing.Size(41, 22)
        Me.TxtSGSTTaxPerPos.TabIndex = 8
        Me.TxtSGSTTaxPerPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtSGSTTaxPerPos, "Please Enter Position Of SGST Tax Per.")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(2, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(73, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "PartiCulars"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(164, 2)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(74, 16)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Print Name"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(279, 2)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(32, 16)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Pos"
        '
        'ChkSpecificcessTax
        '
        Me.ChkSpecificcessTax.AutoSize = True
        Me.ChkSpecificcessTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkSpecificcessTax.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkSpecificcessTax.Location = New System.Drawing.Point(5, 259)
        Me.ChkSpecificcessTax.Name = "ChkSpecificcessTax"
        Me.ChkSpecificcessTax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkSpecificcessTax.Size = New System.Drawing.Size(135, 20)
        Me.ChkSpecificcessTax.TabIndex = 27
        Me.ChkSpecificcessTax.Text = "Specific Cess Tax"
        Me.ChkSpecificcessTax.UseVisualStyleBackColor = False
        '
        'TxtSpecificcessTaxPrintName
        '
        Me.TxtSpecificcessTaxPrintName.AcceptsReturn = True
        Me.TxtSpecificcessTaxPrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TxtSpecificcessTaxPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSpecificcessTaxPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtSpecificcessTaxPrintName.Location = New System.Drawing.Point(166, 259)
        Me.TxtSpecificcessTaxPrintName.MaxLength = 20
        Me.TxtSpecificcessTaxPrintName.Name = "TxtSpecificcessTaxPrintName"
        Me.TxtSpecificcessTaxPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtSpecificcessTaxPrintName.Size = New System.Drawing.Size(85, 22)
        Me.TxtSpecificcessTaxPrintName.TabIndex = 28
        Me.ToolTip1.SetToolTip(Me.TxtSpecificcessTaxPrintName, "Please Enter Print Name Of Specific Cess Tax.")
        '
        'TxtSpecificcessTaxPos
        '
        Me.TxtSpecificcessTaxPos.AcceptsReturn = True
        Me.TxtSpecificcessTaxPos.BackColor = System.Drawing.SystemColors.Window
        Me.TxtSpecificcessTaxPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSpecificcessTaxPos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtSpecificcessTaxPos.Location = New System.Drawing.Point(280, 259)
        Me.TxtSpecificcessTaxPos.MaxLength = 3
        Me.TxtSpecificcessTaxPos.Name = "TxtSpecificcessTaxPos"
        Me.TxtSpecificcessTaxPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtSpecificcessTaxPos.Size = New System.Drawing.Size(41, 22)
        Me.TxtSpecificcessTaxPos.TabIndex = 29
        Me.TxtSpecificcessTaxPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtSpecificcessTaxPos, "Please Enter Position Of Specific Cess Tax.")
        '
        'TabPage8
        '
        Me.TabPage8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TabPage8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage8.Controls.Add(Me.Panel12)
        Me.TabPage8.Location = New System.Drawing.Point(4, 25)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(777, 371)
        Me.TabPage8.TabIndex = 4
        Me.TabPage8.Text = "Bill Footer"
        '
        'Panel12
        '
        Me.Panel12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel12.Controls.Add(Me.BtnP5)
        Me.Panel12.Controls.Add(Me.BtnN6)
        Me.Panel12.Controls.Add(Me.Label74)
        Me.Panel12.Controls.Add(Me.TextFooterLine)
        Me.Panel12.Controls.Add(Me.Panel11)
        Me.Panel12.Location = New System.Drawing.Point(0, 3)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(773, 364)
        Me.Panel12.TabIndex = 2
        '
        'BtnP5
        '
        Me.BtnP5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnP5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnP5.Location = New System.Drawing.Point(695, 333)
        Me.BtnP5.Name = "BtnP5"
        Me.BtnP5.Size = New System.Drawing.Size(36, 25)
        Me.BtnP5.TabIndex = 689
        Me.BtnP5.TabStop = False
        Me.BtnP5.Text = "<<"
        Me.ToolTip1.SetToolTip(Me.BtnP5, "Please Click Here For Previous Tab.")
        Me.BtnP5.UseVisualStyleBackColor = False
        '
        'BtnN6
        '
        Me.BtnN6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnN6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnN6.Location = New System.Drawing.Point(733, 333)
        Me.BtnN6.Name = "BtnN6"
        Me.BtnN6.Size = New System.Drawing.Size(36, 25)
        Me.BtnN6.TabIndex = 690
        Me.BtnN6.TabStop = False
        Me.BtnN6.Text = ">>"
        Me.ToolTip1.SetToolTip(Me.BtnN6, "Please Click Here For Next Tab.")
        Me.BtnN6.UseVisualStyleBackColor = False
        '
        'Label74
        '
        Me.Label74.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label74.Location = New System.Drawing.Point(-5, 34)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(777, 20)
        Me.Label74.TabIndex = 5
        Me.Label74.Text = "Compose Footer Details"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextFooterLine
        '
        Me.TextFooterLine.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextFooterLine.Location = New System.Drawing.Point(1, 55)
        Me.TextFooterLine.Multiline = True
        Me.TextFooterLine.Name = "TextFooterLine"
        Me.TextFooterLine.Size = New System.Drawing.Size(769, 276)
        Me.TextFooterLine.TabIndex = 2
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel11.Controls.Add(Me.TextFooterSize)
        Me.Panel11.Controls.Add(Me.Label73)
        Me.Panel11.Controls.Add(Me.ChkboxCustomFooter)
        Me.Panel11.Location = New System.Drawing.Point(-2, -1)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(778, 34)
        Me.Panel11.TabIndex = 1
        '
        'TextFooterSize
        '
        Me.TextFooterSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextFooterSize.Location = New System.Drawing.Point(419, 4)
        Me.TextFooterSize.Name = "TextFooterSize"
        Me.TextFooterSize.Size = New System.Drawing.Size(100, 22)
        Me.TextFooterSize.TabIndex = 2
        Me.TextFooterSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(192, 4)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(218, 16)
        Me.Label73.TabIndex = 1
        Me.Label73.Text = "Footer Size(No Of Lines For Footer)"
        '
        'ChkboxCustomFooter
        '
        Me.ChkboxCustomFooter.AutoSize = True
        Me.ChkboxCustomFooter.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkboxCustomFooter.Location = New System.Drawing.Point(3, 4)
        Me.ChkboxCustomFooter.Name = "ChkboxCustomFooter"
        Me.ChkboxCustomFooter.Size = New System.Drawing.Size(143, 20)
        Me.ChkboxCustomFooter.TabIndex = 0
        Me.ChkboxCustomFooter.Text = "Print Custom Footer"
        Me.ChkboxCustomFooter.UseVisualStyleBackColor = False
        '
        'TabPage9
        '
        Me.TabPage9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TabPage9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage9.Controls.Add(Me.TextPage2Position)
        Me.TabPage9.Controls.Add(Me.TextPage2PosLine)
        Me.TabPage9.Controls.Add(Me.ChkboxPage2)
        Me.TabPage9.Controls.Add(Me.Label85)
        Me.TabPage9.Controls.Add(Me.Label86)
        Me.TabPage9.Controls.Add(Me.BtnP6)
        Me.TabPage9.Controls.Add(Me.BtnN7)
        Me.TabPage9.Controls.Add(Me.TextTotalMidLineSpace)
        Me.TabPage9.Controls.Add(Me.TextVerticleLineSize)
        Me.TabPage9.Controls.Add(Me.TextProdLineSpace)
        Me.TabPage9.Controls.Add(Me.TextProdLineSize)
        Me.TabPage9.Controls.Add(Me.TextExtraLines)
        Me.TabPage9.Controls.Add(Me.TextPageWithoutHeader)
        Me.TabPage9.Controls.Add(Me.TextPageTotal)
        Me.TabPage9.Controls.Add(Me.TextPageEnd)
        Me.TabPage9.Controls.Add(Me.TextPageHeaderSize)
        Me.TabPage9.Controls.Add(Me.TextPageC_FText)
        Me.TabPage9.Controls.Add(Me.TextPageB_FText)
        Me.TabPage9.Controls.Add(Me.TextPageBreakStyle)
        Me.TabPage9.Controls.Add(Me.TextPageBreakLine)
        Me.TabPage9.Controls.Add(Me.TextPageBreakLineChar)
        Me.TabPage9.Controls.Add(Me.ChkboxVerticleLine)
        Me.TabPage9.Controls.Add(Me.Label76)
        Me.TabPage9.Controls.Add(Me.Label77)
        Me.TabPage9.Controls.Add(Me.Label78)
        Me.TabPage9.Controls.Add(Me.Label79)
        Me.TabPage9.Controls.Add(Me.Label80)
        Me.TabPage9.Controls.Add(Me.Label81)
        Me.TabPage9.Controls.Add(Me.Label82)
        Me.TabPage9.Controls.Add(Me.Label83)
        Me.TabPage9.Controls.Add(Me.Label84)
        Me.TabPage9.Controls.Add(Me.Label87)
        Me.TabPage9.Controls.Add(Me.Label88)
        Me.TabPage9.Controls.Add(Me.Label89)
        Me.TabPage9.Controls.Add(Me.Label90)
        Me.TabPage9.Controls.Add(Me.Label91)
        Me.TabPage9.Location = New System.Drawing.Point(4, 25)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage9.Size = New System.Drawing.Size(777, 371)
        Me.TabPage9.TabIndex = 5
        Me.TabPage9.Text = "Others"
        '
        'TextPage2Position
        '
        Me.TextPage2Position.AcceptsReturn = True
        Me.TextPage2Position.BackColor = System.Drawing.SystemColors.Window
        Me.TextPage2Position.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextPage2Position.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextPage2Position.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextPage2Position.Location = New System.Drawing.Point(665, 28)
        Me.TextPage2Position.MaxLength = 3
        Me.TextPage2Position.Name = "TextPage2Position"
        Me.TextPage2Position.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextPage2Position.Size = New System.Drawing.Size(101, 22)
        Me.TextPage2Position.TabIndex = 692
        Me.TextPage2Position.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextPage2PosLine
        '
        Me.TextPage2PosLine.AcceptsReturn = True
        Me.TextPage2PosLine.BackColor = System.Drawing.SystemColors.Window
        Me.TextPage2PosLine.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextPage2PosLine.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextPage2PosLine.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextPage2PosLine.Location = New System.Drawing.Point(665, 53)
        Me.TextPage2PosLine.MaxLength = 3
        Me.TextPage2PosLine.Name = "TextPage2PosLine"
        Me.TextPage2PosLine.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextPage2PosLine.Size = New System.Drawing.Size(101, 22)
        Me.TextPage2PosLine.TabIndex = 693
        Me.TextPage2PosLine.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ChkboxPage2
        '
        Me.ChkboxPage2.AutoSize = True
        Me.ChkboxPage2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkboxPage2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkboxPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkboxPage2.Location = New System.Drawing.Point(561, 6)
        Me.ChkboxPage2.Name = "ChkboxPage2"
        Me.ChkboxPage2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkboxPage2.Size = New System.Drawing.Size(70, 20)
        Me.ChkboxPage2.TabIndex = 691
        Me.ChkboxPage2.Text = "Page 2"
        Me.ChkboxPage2.UseVisualStyleBackColor = False
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.BackColor = System.Drawing.Color.Transparent
        Me.Label85.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label85.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label85.Location = New System.Drawing.Point(558, 28)
        Me.Label85.Name = "Label85"
        Me.Label85.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label85.Size = New System.Drawing.Size(105, 16)
        Me.Label85.TabIndex = 695
        Me.Label85.Text = "Page 2  Position"
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.BackColor = System.Drawing.Color.Transparent
        Me.Label86.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label86.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label86.Location = New System.Drawing.Point(558, 53)
        Me.Label86.Name = "Label86"
        Me.Label86.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label86.Size = New System.Drawing.Size(109, 16)
        Me.Label86.TabIndex = 694
        Me.Label86.Text = "Page 2  Pos Line"
        '
        'BtnP6
        '
        Me.BtnP6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnP6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnP6.Location = New System.Drawing.Point(733, 342)
        Me.BtnP6.Name = "BtnP6"
        Me.BtnP6.Size = New System.Drawing.Size(36, 25)
        Me.BtnP6.TabIndex = 689
        Me.BtnP6.TabStop = False
        Me.BtnP6.Text = "<<"
        Me.ToolTip1.SetToolTip(Me.BtnP6, "Please Click Here For Previous Tab.")
        Me.BtnP6.UseVisualStyleBackColor = False
        '
        'BtnN7
        '
        Me.BtnN7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BtnN7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnN7.Location = New System.Drawing.Point(741, 381)
        Me.BtnN7.Name = "BtnN7"
        Me.BtnN7.Size = New System.Drawing.Size(36, 25)
        Me.BtnN7.TabIndex = 690
        Me.BtnN7.TabStop = False
        Me.BtnN7.Text = ">>"
        Me.ToolTip1.SetToolTip(Me.BtnN7, "Please Click Here For Next Tab.")
        Me.BtnN7.UseVisualStyleBackColor = False
        Me.BtnN7.Visible = False
        '
        'TextTotalMidLineSpace
        '
        Me.TextTotalMidLineSpace.AcceptsReturn = True
        Me.TextTotalMidLineSpace.BackColor = System.Drawing.SystemColors.Window
        Me.TextTotalMidLineSpace.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextTotalMidLineSpace.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextTotalMidLineSpace.Location = New System.Drawing.Point(148, 223)
        Me.TextTotalMidLineSpace.MaxLength = 3
        Me.TextTotalMidLineSpace.Name = "TextTotalMidLineSpace"
        Me.TextTotalMidLineSpace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextTotalMidLineSpace.Size = New System.Drawing.Size(93, 22)
        Me.TextTotalMidLineSpace.TabIndex = 9
        Me.TextTotalMidLineSpace.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextVerticleLineSize
        '
        Me.TextVerticleLineSize.AcceptsReturn = True
        Me.TextVerticleLineSize.BackColor = System.Drawing.SystemColors.Window
        Me.TextVerticleLineSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextVerticleLineSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextVerticleLineSize.Location = New System.Drawing.Point(386, 28)
        Me.TextVerticleLineSize.MaxLength = 3
        Me.TextVerticleLineSize.Name = "TextVerticleLineSize"
        Me.TextVerticleLineSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextVerticleLineSize.Size = New System.Drawing.Size(93, 22)
        Me.TextVerticleLineSize.TabIndex = 13
        Me.TextVerticleLineSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextProdLineSpace
        '
        Me.TextProdLineSpace.AcceptsReturn = True
        Me.TextProdLineSpace.BackColor = System.Drawing.SystemColors.Window
        Me.TextProdLineSpace.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextProdLineSpace.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextProdLineSpace.Location = New System.Drawing.Point(148, 247)
        Me.TextProdLineSpace.MaxLength = 3
        Me.TextProdLineSpace.Name = "TextProdLineSpace"
        Me.TextProdLineSpace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextProdLineSpace.Size = New System.Drawing.Size(93, 22)
        Me.TextProdLineSpace.TabIndex = 10
        Me.TextProdLineSpace.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextProdLineSize
        '
        Me.TextProdLineSize.AcceptsReturn = True
        Me.TextProdLineSize.BackColor = System.Drawing.SystemColors.Window
        Me.TextProdLineSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextProdLineSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextProdLineSize.Location = New System.Drawing.Point(148, 272)
        Me.TextProdLineSize.MaxLength = 3
        Me.TextProdLineSize.Name = "TextProdLineSize"
        Me.TextProdLineSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextProdLineSize.Size = New System.Drawing.Size(93, 22)
        Me.TextProdLineSize.TabIndex = 11
        Me.TextProdLineSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextExtraLines
        '
        Me.TextExtraLines.AcceptsReturn = True
        Me.TextExtraLines.BackColor = System.Drawing.SystemColors.Window
        Me.TextExtraLines.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextExtraLines.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextExtraLines.Location = New System.Drawing.Point(386, 53)
        Me.TextExtraLines.MaxLength = 3
        Me.TextExtraLines.Name = "TextExtraLines"
        Me.TextExtraLines.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextExtraLines.Size = New System.Drawing.Size(93, 22)
        Me.TextExtraLines.TabIndex = 14
        Me.TextExtraLines.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextPageWithoutHeader
        '
        Me.TextPageWithoutHeader.AcceptsReturn = True
        Me.TextPageWithoutHeader.BackColor = System.Drawing.SystemColors.Window
        Me.TextPageWithoutHeader.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextPageWithoutHeader.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextPageWithoutHeader.Location = New System.Drawing.Point(148, 4)
        Me.TextPageWithoutHeader.MaxLength = 3
        Me.TextPageWithoutHeader.Name = "TextPageWithoutHeader"
        Me.TextPageWithoutHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextPageWithoutHeader.Size = New System.Drawing.Size(93, 22)
        Me.TextPageWithoutHeader.TabIndex = 0
        Me.TextPageWithoutHeader.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextPageWithoutHeader, resources.GetString("TextPageWithoutHeader.ToolTip"))
        '
        'TextPageTotal
        '
        Me.TextPageTotal.AcceptsReturn = True
        Me.TextPageTotal.BackColor = System.Drawing.SystemColors.Window
        Me.TextPageTotal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextPageTotal.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextPageTotal.Location = New System.Drawing.Point(148, 28)
        Me.TextPageTotal.MaxLength = 3
        Me.TextPageTotal.Name = "TextPageTotal"
        Me.TextPageTotal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextPageTotal.Size = New System.Drawing.Size(93, 22)
        Me.TextPageTotal.TabIndex = 1
        Me.TextPageTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextPageEnd
        '
        Me.TextPageEnd.AcceptsReturn = True
        Me.TextPageEnd.BackColor = System.Drawing.SystemColors.Window
        Me.TextPageEnd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextPageEnd.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextPageEnd.Location = New System.Drawing.Point(148, 52)
        Me.TextPageEnd.MaxLength = 3
        Me.TextPageEnd.Name = "TextPageEnd"
        Me.TextPageEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextPageEnd.Size = New System.Drawing.Size(93, 22)
        Me.TextPageEnd.TabIndex = 2
        Me.TextPageEnd.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextPageHeaderSize
        '
        Me.TextPageHeaderSize.AcceptsReturn = True
        Me.TextPageHeaderSize.BackColor = System.Drawing.SystemColors.Window
        Me.TextPageHeaderSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextPageHeaderSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextPageHeaderSize.Location = New System.Drawing.Point(148, 199)
        Me.TextPageHeaderSize.MaxLength = 3
        Me.TextPageHeaderSize.Name = "TextPageHeaderSize"
        Me.TextPageHeaderSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextPageHeaderSize.Size = New System.Drawing.Size(93, 22)
        Me.TextPageHeaderSize.TabIndex = 8
        Me.TextPageHeaderSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextPageC_FText
        '
        Me.TextPageC_FText.AcceptsReturn = True
        Me.TextPageC_FText.BackColor = System.Drawing.SystemColors.Window
        Me.TextPageC_FText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextPageC_FText.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextPageC_FText.Location = New System.Drawing.Point(148, 77)
        Me.TextPageC_FText.MaxLength = 30
        Me.TextPageC_FText.Name = "TextPageC_FText"
        Me.TextPageC_FText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextPageC_FText.Size = New System.Drawing.Size(93, 22)
        Me.TextPageC_FText.TabIndex = 3
        '
        'TextPageB_FText
        '
        Me.TextPageB_FText.AcceptsReturn = True
        Me.TextPageB_FText.BackColor = System.Drawing.SystemColors.Window
        Me.TextPageB_FText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextPageB_FText.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextPageB_FText.Location = New System.Drawing.Point(148, 102)
        Me.TextPageB_FText.MaxLength = 30
        Me.TextPageB_FText.Name = "TextPageB_FText"
        Me.TextPageB_FText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextPageB_FText.Size = New System.Drawing.Size(93, 22)
        Me.TextPageB_FText.TabIndex = 4
        '
        'TextPageBreakStyle
        '
        Me.TextPageBreakStyle.AcceptsReturn = True
        Me.TextPageBreakStyle.BackColor = System.Drawing.SystemColors.Window
        Me.TextPageBreakStyle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextPageBreakStyle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextPageBreakStyle.Location = New System.Drawing.Point(148, 126)
        Me.TextPageBreakStyle.MaxLength = 3
        Me.TextPageBreakStyle.Name = "TextPageBreakStyle"
        Me.TextPageBreakStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextPageBreakStyle.Size = New System.Drawing.Size(93, 22)
        Me.TextPageBreakStyle.TabIndex = 5
        Me.TextPageBreakStyle.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextPageBreakStyle, "Page Break Style=>If Value Is 2 Or 3 Then At The Every Footer Of Print, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "It Will Display " &
                "Page Continue Information With Current Page No. E.g Contd.. From #PageNumber.")
        '
        'TextPageBreakLine
        '
        Me.TextPageBreakLine.AcceptsReturn = True
        Me.TextPageBreakLine.BackColor = System.Drawing.SystemColors.Window
        Me.TextPageBreakLine.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextPageBreakLine.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextPageBreakLine.Location = New System.Drawing.Point(148, 150)
        Me.TextPageBreakLine.MaxLength = 3
        Me.TextPageBreakLine.Name = "TextPageBreakLine"
        Me.TextPageBreakLine.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextPageBreakLine.Size = New System.Drawing.Size(93, 22)
        Me.TextPageBreakLine.TabIndex = 6
        Me.TextPageBreakLine.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextPageBreakLineChar
        '
        Me.TextPageBreakLineChar.AcceptsReturn = True
        Me.TextPageBreakLineChar.BackColor = System.Drawing.SystemColors.Window
        Me.TextPageBreakLineChar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextPageBreakLineChar.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextPageBreakLineChar.Location = New System.Drawing.Point(148, 174)
        Me.TextPageBreakLineChar.MaxLength = 1
        Me.TextPageBreakLineChar.Name = "TextPageBreakLineChar"
        Me.TextPageBreakLineChar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextPageBreakLineChar.Size = New System.Drawing.Size(93, 22)
        Me.TextPageBreakLineChar.TabIndex = 7
        Me.TextPageBreakLineChar.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextPageBreakLineChar, "Page Break Line Char=>Enter Page Break Line Character To Be Printed For Page Brea" &
                "k Line." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " If No Value Or Character Provided Then It Will Print - (Dash). User Can Enter # (Hash) etc...""")
        '
        'ChkboxVerticleLine
        '
        Me.ChkboxVerticleLine.AutoSize = True
        Me.ChkboxVerticleLine.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkboxVerticleLine.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkboxVerticleLine.Location = New System.Drawing.Point(256, 4)
        Me.ChkboxVerticleLine.Name = "ChkboxVerticleLine"
        Me.ChkboxVerticleLine.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkboxVerticleLine.Size = New System.Drawing.Size(100, 20)
        Me.ChkboxVerticleLine.TabIndex = 12
        Me.ChkboxVerticleLine.Text = "Verticle Line"
        Me.ChkboxVerticleLine.UseVisualStyleBackColor = False
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.BackColor = System.Drawing.Color.Transparent
        Me.Label76.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label76.Location = New System.Drawing.Point(6, 223)
        Me.Label76.Name = "Label76"
        Me.Label76.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label76.Size = New System.Drawing.Size(135, 16)
        Me.Label76.TabIndex = 652
        Me.Label76.Text = "Total Mid Line Space"
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.BackColor = System.Drawing.Color.Transparent
        Me.Label77.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label77.Location = New System.Drawing.Point(254, 28)
        Me.Label77.Name = "Label77"
        Me.Label77.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label77.Size = New System.Drawing.Size(110, 16)
        Me.Label77.TabIndex = 651
        Me.Label77.Text = "Verticle Line Size"
        Me.Label77.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.BackColor = System.Drawing.Color.Transparent
        Me.Label78.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label78.Location = New System.Drawing.Point(6, 247)
        Me.Label78.Name = "Label78"
        Me.Label78.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label78.Size = New System.Drawing.Size(108, 16)
        Me.Label78.TabIndex = 650
        Me.Label78.Text = "Prod Line Space"
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.BackColor = System.Drawing.Color.Transparent
        Me.Label79.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label79.Location = New System.Drawing.Point(6, 272)
        Me.Label79.Name = "Label79"
        Me.Label79.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label79.Size = New System.Drawing.Size(94, 16)
        Me.Label79.TabIndex = 649
        Me.Label79.Text = "Prod Line Size"
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.BackColor = System.Drawing.Color.Transparent
        Me.Label80.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label80.Location = New System.Drawing.Point(254, 53)
        Me.Label80.Name = "Label80"
        Me.Label80.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label80.Size = New System.Drawing.Size(73, 16)
        Me.Label80.TabIndex = 648
        Me.Label80.Text = "Extra Lines"
        Me.Label80.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.BackColor = System.Drawing.Color.Transparent
        Me.Label81.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label81.Location = New System.Drawing.Point(6, 199)
        Me.Label81.Name = "Label81"
        Me.Label81.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label81.Size = New System.Drawing.Size(119, 16)
        Me.Label81.TabIndex = 647
        Me.Label81.Text = "Page Header Size"
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.BackColor = System.Drawing.Color.Transparent
        Me.Label82.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label82.Location = New System.Drawing.Point(6, 4)
        Me.Label82.Name = "Label82"
        Me.Label82.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label82.Size = New System.Drawing.Size(137, 16)
        Me.Label82.TabIndex = 646
        Me.Label82.Text = "Page Without Header"
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.BackColor = System.Drawing.Color.Transparent
        Me.Label83.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label83.Location = New System.Drawing.Point(6, 28)
        Me.Label83.Name = "Label83"
        Me.Label83.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label83.Size = New System.Drawing.Size(75, 16)
        Me.Label83.TabIndex = 645
        Me.Label83.Text = "Page Total"
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.BackColor = System.Drawing.Color.Transparent
        Me.Label84.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label84.Location = New System.Drawing.Point(6, 52)
        Me.Label84.Name = "Label84"
        Me.Label84.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label84.Size = New System.Drawing.Size(68, 16)
        Me.Label84.TabIndex = 644
        Me.Label84.Text = "Page End"
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.BackColor = System.Drawing.Color.Transparent
        Me.Label87.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label87.Location = New System.Drawing.Point(6, 77)
        Me.Label87.Name = "Label87"
        Me.Label87.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label87.Size = New System.Drawing.Size(97, 16)
        Me.Label87.TabIndex = 641
        Me.Label87.Text = "Page C_F Text"
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.BackColor = System.Drawing.Color.Transparent
        Me.Label88.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label88.Location = New System.Drawing.Point(6, 102)
        Me.Label88.Name = "Label88"
        Me.Label88.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label88.Size = New System.Drawing.Size(97, 16)
        Me.Label88.TabIndex = 640
        Me.Label88.Text = "Page B_F Text"
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.BackColor = System.Drawing.Color.Transparent
        Me.Label89.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label89.Location = New System.Drawing.Point(6, 126)
        Me.Label89.Name = "Label89"
        Me.Label89.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label89.Size = New System.Drawing.Size(113, 16)
        Me.Label89.TabIndex = 639
        Me.Label89.Text = "Page Break Style"
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.BackColor = System.Drawing.Color.Transparent
        Me.Label90.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label90.Location = New System.Drawing.Point(6, 150)
        Me.Label90.Name = "Label90"
        Me.Label90.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label90.Size = New System.Drawing.Size(108, 16)
        Me.Label90.TabIndex = 638
        Me.Label90.Text = "Page Break Line"
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.BackColor = System.Drawing.Color.Transparent
        Me.Label91.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label91.Location = New System.Drawing.Point(6, 174)
        Me.Label91.Name = "Label91"
        Me.Label91.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label91.Size = New System.Drawing.Size(139, 16)
        Me.Label91.TabIndex = 637
        Me.Label91.Text = "Page Break Line Char"
        '
        'ButtonPreview
        '
        Me.ButtonPreview.BackColor = System.Drawing.Color.Lime
        Me.ButtonPreview.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonPreview.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonPreview.Location = New System.Drawing.Point(297, 73)
        Me.ButtonPreview.Name = "ButtonPreview"
        Me.ButtonPreview.Size = New System.Drawing.Size(93, 25)
        Me.ButtonPreview.TabIndex = 3
        Me.ButtonPreview.Text = "&Preview"
        Me.ToolTip1.SetToolTip(Me.ButtonPreview, "Press Alt+P For Preview.")
        Me.ButtonPreview.UseVisualStyleBackColor = False
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.Gray
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(-63, 102)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(910, 1)
        Me.Label34.TabIndex = 30
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.Gray
        Me.Label33.Location = New System.Drawing.Point(118, 56)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(268, 13)
        Me.Label33.TabIndex = 29
        Me.Label33.Text = "Name of Printing Format To Be Displayed While printing"
        '
        'PnlDosNewRec
        '
        Me.PnlDosNewRec.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PnlDosNewRec.Controls.Add(Me.ButtonClose)
        Me.PnlDosNewRec.Controls.Add(Me.ButttonSave)
        Me.PnlDosNewRec.Controls.Add(Me.TextNewRecordName)
        Me.PnlDosNewRec.Controls.Add(Me.Label32)
        Me.PnlDosNewRec.Controls.Add(Me.Panel5)
        Me.PnlDosNewRec.Location = New System.Drawing.Point(425, 4)
        Me.PnlDosNewRec.Name = "PnlDosNewRec"
        Me.PnlDosNewRec.Size = New System.Drawing.Size(299, 94)
        Me.PnlDosNewRec.TabIndex = 28
        Me.PnlDosNewRec.Visible = False
        '
        'ButtonClose
        '
        Me.ButtonClose.BackColor = System.Drawing.Color.Lime
        Me.ButtonClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonClose.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonClose.Location = New System.Drawing.Point(217, 63)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(78, 25)
        Me.ButtonClose.TabIndex = 39
        Me.ButtonClose.Text = "C&lose"
        Me.ToolTip1.SetToolTip(Me.ButtonClose, "Press Alt+L To Close.")
        Me.ButtonClose.UseVisualStyleBackColor = False
        '
        'ButttonSave
        '
        Me.ButttonSave.BackColor = System.Drawing.Color.Lime
        Me.ButttonSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButttonSave.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButttonSave.Location = New System.Drawing.Point(108, 63)
        Me.ButttonSave.Name = "ButttonSave"
        Me.ButttonSave.Size = New System.Drawing.Size(78, 25)
        Me.ButttonSave.TabIndex = 38
        Me.ButttonSave.Text = "&Save"
        Me.ToolTip1.SetToolTip(Me.ButttonSave, "Press Alt+S To Save New Record Name.")
        Me.ButttonSave.UseVisualStyleBackColor = False
        '
        'TextNewRecordName
        '
        Me.TextNewRecordName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextNewRecordName.Location = New System.Drawing.Point(3, 37)
        Me.TextNewRecordName.Name = "TextNewRecordName"
        Me.TextNewRecordName.Size = New System.Drawing.Size(292, 22)
    End Sub

End Class
