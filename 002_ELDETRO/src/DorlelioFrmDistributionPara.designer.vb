Partial Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()

        Panel10.Controls.Add(Me.ChkboxProdComp)
        Panel10.Controls.Add(Me.Chkboxdispertot)
        Panel10.Controls.Add(Me.ChkboxComposition)
        Panel10.Controls.Add(Me.ChkSalesMan)
        Panel10.Controls.Add(Me.TxtSalesManPrintName)
        Panel10.Controls.Add(Me.TxtSalesManSize)
        Panel10.Controls.Add(Me.TxtSalesManPos)
        Panel10.Controls.Add(Me.ChkboxLeakage)
        Panel10.Controls.Add(Me.TextLeakagePos)
        Panel10.Controls.Add(Me.TextLeakagePrintName)
        Panel10.Controls.Add(Me.Label67)
        Panel10.Controls.Add(Me.Label69)
        Panel10.Controls.Add(Me.Label71)
        Panel10.Controls.Add(Me.Label72)
        Panel10.Controls.Add(Me.TextGodownSize)
        Panel10.ForeColor = System.Drawing.Color.Black
        Panel10.Location = New System.Drawing.Point(366, 2)
        Panel10.Name = "Panel10"
        Panel10.Size = New System.Drawing.Size(408, 364)
        Panel10.TabIndex = 1
        BtnP3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        BtnP3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        BtnP3.Location = New System.Drawing.Point(330, 336)
        BtnP3.Name = "BtnP3"
        BtnP3.Size = New System.Drawing.Size(36, 25)
        BtnP3.TabIndex = 688
        BtnP3.TabStop = False
        BtnP3.Text = "<<"
        ToolTip1.SetToolTip(BtnP3, "Please Click Here For Previous Tab.")
        BtnP3.UseVisualStyleBackColor = False
        BtnN4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        BtnN4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        BtnN4.Location = New System.Drawing.Point(368, 336)
        BtnN4.Name = "BtnN4"
        BtnN4.Size = New System.Drawing.Size(36, 25)
        BtnN4.TabIndex = 688
        BtnN4.TabStop = False
        BtnN4.Text = ">>"
        ToolTip1.SetToolTip(BtnN4, "Please Click Here For Next Tab.")
        BtnN4.UseVisualStyleBackColor = False
        TxtNetDiscValuePrint.AcceptsReturn = True
        TxtNetDiscValuePrint.BackColor = System.Drawing.SystemColors.Window
        TxtNetDiscValuePrint.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtNetDiscValuePrint.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtNetDiscValuePrint.Location = New System.Drawing.Point(148, 337)
        TxtNetDiscValuePrint.MaxLength = 10
        TxtNetDiscValuePrint.Name = "TxtNetDiscValuePrint"
        TxtNetDiscValuePrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        TxtNetDiscValuePrint.Size = New System.Drawing.Size(85, 22)
        TxtNetDiscValuePrint.TabIndex = 37
        ToolTip1.SetToolTip(TxtNetDiscValuePrint, "Please Enter Net Disc Value Print.")
        Label11.AutoSize = True
        Label11.BackColor = System.Drawing.Color.Transparent
        Label11.Cursor = System.Windows.Forms.Cursors.Default
        Label11.Location = New System.Drawing.Point(10, 337)
        Label11.Name = "Label11"
        Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label11.Size = New System.Drawing.Size(126, 16)
        Label11.TabIndex = 687
        Label11.Text = "Net Disc Value Print"
        TxtTaxTotalCol.AcceptsReturn = True
        TxtTaxTotalCol.BackColor = System.Drawing.SystemColors.Window
        TxtTaxTotalCol.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtTaxTotalCol.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtTaxTotalCol.Location = New System.Drawing.Point(148, 310)
        TxtTaxTotalCol.MaxLength = 4
        TxtTaxTotalCol.Name = "TxtTaxTotalCol"
        TxtTaxTotalCol.RightToLeft = System.Windows.Forms.RightToLeft.No
        TxtTaxTotalCol.Size = New System.Drawing.Size(85, 22)
        TxtTaxTotalCol.TabIndex = 36
        TxtTaxTotalCol.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TxtTaxTotalCol, "Please Enter Tax Total Col.")
        Label9.AutoSize = True
        Label9.BackColor = System.Drawing.Color.Transparent
        Label9.Cursor = System.Windows.Forms.Cursors.Default
        Label9.Location = New System.Drawing.Point(10, 310)
        Label9.Name = "Label9"
        Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label9.Size = New System.Drawing.Size(88, 16)
        Label9.TabIndex = 685
        Label9.Text = "Tax Total Col"
        TxtActualRateScheme.AcceptsReturn = True
        TxtActualRateScheme.BackColor = System.Drawing.SystemColors.Window
        TxtActualRateScheme.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtActualRateScheme.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtActualRateScheme.Location = New System.Drawing.Point(148, 283)
        TxtActualRateScheme.MaxLength = 4
        TxtActualRateScheme.Name = "TxtActualRateScheme"
        TxtActualRateScheme.RightToLeft = System.Windows.Forms.RightToLeft.No
        TxtActualRateScheme.Size = New System.Drawing.Size(85, 22)
        TxtActualRateScheme.TabIndex = 35
        TxtActualRateScheme.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TxtActualRateScheme, "Please Enter Actual Rate Scheme.")
        Label12.AutoSize = True
        Label12.BackColor = System.Drawing.Color.Transparent
        Label12.Cursor = System.Windows.Forms.Cursors.Default
        Label12.Location = New System.Drawing.Point(10, 283)
        Label12.Name = "Label12"
        Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label12.Size = New System.Drawing.Size(130, 16)
        Label12.TabIndex = 679
        Label12.Text = "Actual Rate Scheme"
        TextPrivateMarkPos.AcceptsReturn = True
        TextPrivateMarkPos.BackColor = System.Drawing.SystemColors.Window
        TextPrivateMarkPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextPrivateMarkPos.Cursor = System.Windows.Forms.Cursors.IBeam
        TextPrivateMarkPos.Location = New System.Drawing.Point(244, 204)
        TextPrivateMarkPos.MaxLength = 3
        TextPrivateMarkPos.Name = "TextPrivateMarkPos"
        TextPrivateMarkPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextPrivateMarkPos.Size = New System.Drawing.Size(41, 22)
        TextPrivateMarkPos.TabIndex = 27
        TextPrivateMarkPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextPrivateMarkPos, "Please Enter Position Of Private Mark.")
        ChkboxPrivateMark.AutoSize = True
        ChkboxPrivateMark.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        ChkboxPrivateMark.Cursor = System.Windows.Forms.Cursors.Default
        ChkboxPrivateMark.Location = New System.Drawing.Point(10, 204)
        ChkboxPrivateMark.Name = "ChkboxPrivateMark"
        ChkboxPrivateMark.RightToLeft = System.Windows.Forms.RightToLeft.No
        ChkboxPrivateMark.Size = New System.Drawing.Size(102, 20)
        ChkboxPrivateMark.TabIndex = 25
        ChkboxPrivateMark.Text = "Private Mark"
        ChkboxPrivateMark.UseVisualStyleBackColor = False
        TextPrivateMarkPrintName.AcceptsReturn = True
        TextPrivateMarkPrintName.BackColor = System.Drawing.SystemColors.Window
        TextPrivateMarkPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextPrivateMarkPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        TextPrivateMarkPrintName.Location = New System.Drawing.Point(148, 204)
        TextPrivateMarkPrintName.MaxLength = 20
        TextPrivateMarkPrintName.Name = "TextPrivateMarkPrintName"
        TextPrivateMarkPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextPrivateMarkPrintName.Size = New System.Drawing.Size(85, 22)
        TextPrivateMarkPrintName.TabIndex = 26
        ToolTip1.SetToolTip(TextPrivateMarkPrintName, "Please Enter Print Name Of Private Mark.")
        TextGodownPrintName.AcceptsReturn = True
        TextGodownPrintName.BackColor = System.Drawing.SystemColors.Window
        TextGodownPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextGodownPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        TextGodownPrintName.Location = New System.Drawing.Point(148, 100)
        TextGodownPrintName.MaxLength = 20
        TextGodownPrintName.Name = "TextGodownPrintName"
        TextGodownPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextGodownPrintName.Size = New System.Drawing.Size(85, 22)
        TextGodownPrintName.TabIndex = 13
        ToolTip1.SetToolTip(TextGodownPrintName, "Please Enter Print Name Of Godown.")
        TextGodownPos.AcceptsReturn = True
        TextGodownPos.BackColor = System.Drawing.SystemColors.Window
        TextGodownPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextGodownPos.Cursor = System.Windows.Forms.Cursors.IBeam
        TextGodownPos.Location = New System.Drawing.Point(244, 100)
        TextGodownPos.MaxLength = 3
        TextGodownPos.Name = "TextGodownPos"
        TextGodownPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextGodownPos.Size = New System.Drawing.Size(41, 22)
        TextGodownPos.TabIndex = 14
        TextGodownPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextGodownPos, "Please Enter Position Of Godown.")
        ChkboxGodown.AutoSize = True
        ChkboxGodown.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        ChkboxGodown.Cursor = System.Windows.Forms.Cursors.Default
        ChkboxGodown.Location = New System.Drawing.Point(10, 100)
        ChkboxGodown.Name = "ChkboxGodown"
        ChkboxGodown.RightToLeft = System.Windows.Forms.RightToLeft.No
        ChkboxGodown.Size = New System.Drawing.Size(77, 20)
        ChkboxGodown.TabIndex = 12
        ChkboxGodown.Text = "Godown"
        ChkboxGodown.UseVisualStyleBackColor = False
        ChkboxCases.AutoSize = True
        ChkboxCases.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        ChkboxCases.Cursor = System.Windows.Forms.Cursors.Default
        ChkboxCases.Location = New System.Drawing.Point(10, 152)
        ChkboxCases.Name = "ChkboxCases"
        ChkboxCases.RightToLeft = System.Windows.Forms.RightToLeft.No
        ChkboxCases.Size = New System.Drawing.Size(66, 20)
        ChkboxCases.TabIndex = 19
        ChkboxCases.Text = "Cases"
        ChkboxCases.UseVisualStyleBackColor = False
        ChkboxPackInv.AutoSize = True
        ChkboxPackInv.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        ChkboxPackInv.Cursor = System.Windows.Forms.Cursors.Default
        ChkboxPackInv.Location = New System.Drawing.Point(10, 178)
        ChkboxPackInv.Name = "ChkboxPackInv"
        ChkboxPackInv.RightToLeft = System.Windows.Forms.RightToLeft.No
        ChkboxPackInv.Size = New System.Drawing.Size(78, 20)
        ChkboxPackInv.TabIndex = 22
        ChkboxPackInv.Text = "Pack Inv"
        ChkboxPackInv.UseVisualStyleBackColor = False
        TextCasesPrintName.AcceptsReturn = True
        TextCasesPrintName.BackColor = System.Drawing.SystemColors.Window
        TextCasesPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextCasesPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        TextCasesPrintName.Location = New System.Drawing.Point(148, 152)
        TextCasesPrintName.MaxLength = 20
        TextCasesPrintName.Name = "TextCasesPrintName"
        TextCasesPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextCasesPrintName.Size = New System.Drawing.Size(85, 22)
        TextCasesPrintName.TabIndex = 20
        ToolTip1.SetToolTip(TextCasesPrintName, "Please Enter Print Name Of Cases.")
        TextPackInvPrintName.AcceptsReturn = True
        TextPackInvPrintName.BackColor = System.Drawing.SystemColors.Window
        TextPackInvPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextPackInvPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        TextPackInvPrintName.Location = New System.Drawing.Point(148, 178)
        TextPackInvPrintName.MaxLength = 20
        TextPackInvPrintName.Name = "TextPackInvPrintName"
        TextPackInvPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextPackInvPrintName.Size = New System.Drawing.Size(85, 22)
        TextPackInvPrintName.TabIndex = 23
        ToolTip1.SetToolTip(TextPackInvPrintName, "Please Enter Print Name Of Pack Inv.")
        TextCasesPos.AcceptsReturn = True
        TextCasesPos.BackColor = System.Drawing.SystemColors.Window
        TextCasesPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextCasesPos.Cursor = System.Windows.Forms.Cursors.IBeam
        TextCasesPos.Location = New System.Drawing.Point(244, 152)
        TextCasesPos.MaxLength = 3
        TextCasesPos.Name = "TextCasesPos"
        TextCasesPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextCasesPos.Size = New System.Drawing.Size(41, 22)
        TextCasesPos.TabIndex = 21
        TextCasesPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextCasesPos, "Please Enter Position Of Cases.")
        TextPackInvPos.AcceptsReturn = True
        TextPackInvPos.BackColor = System.Drawing.SystemColors.Window
        TextPackInvPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextPackInvPos.Cursor = System.Windows.Forms.Cursors.IBeam
        TextPackInvPos.Location = New System.Drawing.Point(244, 178)
        TextPackInvPos.MaxLength = 3
        TextPackInvPos.Name = "TextPackInvPos"
        TextPackInvPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextPackInvPos.Size = New System.Drawing.Size(41, 22)
        TextPackInvPos.TabIndex = 24
        TextPackInvPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextPackInvPos, "Please Enter Position Of Pack Inv.")
        TextShortPos.AcceptsReturn = True
        TextShortPos.BackColor = System.Drawing.SystemColors.Window
        TextShortPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextShortPos.Cursor = System.Windows.Forms.Cursors.IBeam
        TextShortPos.Location = New System.Drawing.Point(244, 126)
        TextShortPos.MaxLength = 3
        TextShortPos.Name = "TextShortPos"
        TextShortPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextShortPos.Size = New System.Drawing.Size(41, 22)
        TextShortPos.TabIndex = 18
        TextShortPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextShortPos, "Please Enter Position Of Short.")
        ChkboxShort.AutoSize = True
        ChkboxShort.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        ChkboxShort.Cursor = System.Windows.Forms.Cursors.Default
        ChkboxShort.Location = New System.Drawing.Point(10, 126)
        ChkboxShort.Name = "ChkboxShort"
        ChkboxShort.RightToLeft = System.Windows.Forms.RightToLeft.No
        ChkboxShort.Size = New System.Drawing.Size(58, 20)
        ChkboxShort.TabIndex = 16
        ChkboxShort.Text = "Short"
        ChkboxShort.UseVisualStyleBackColor = False
        TextShortPrintName.AcceptsReturn = True
        TextShortPrintName.BackColor = System.Drawing.SystemColors.Window
        TextShortPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextShortPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        TextShortPrintName.Location = New System.Drawing.Point(148, 126)
        TextShortPrintName.MaxLength = 20
        TextShortPrintName.Name = "TextShortPrintName"
        TextShortPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextShortPrintName.Size = New System.Drawing.Size(85, 22)
        TextShortPrintName.TabIndex = 17
        ToolTip1.SetToolTip(TextShortPrintName, "Please Enter Print Name Of Short.")
        TextdispertotSize.AcceptsReturn = True
        TextdispertotSize.BackColor = System.Drawing.Color.White
        TextdispertotSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextdispertotSize.Cursor = System.Windows.Forms.Cursors.IBeam
        TextdispertotSize.Location = New System.Drawing.Point(295, 49)
        TextdispertotSize.MaxLength = 0
        TextdispertotSize.Name = "TextdispertotSize"
        TextdispertotSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextdispertotSize.Size = New System.Drawing.Size(41, 22)
        TextdispertotSize.TabIndex = 7
        TextdispertotSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextdispertotSize, "Please Enter Size Of Dispertot.")
        TextCompositionPrintName.AcceptsReturn = True
        TextCompositionPrintName.BackColor = System.Drawing.SystemColors.Window
        TextCompositionPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextCompositionPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        TextCompositionPrintName.Location = New System.Drawing.Point(148, 74)
        TextCompositionPrintName.MaxLength = 20
        TextCompositionPrintName.Name = "TextCompositionPrintName"
        TextCompositionPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextCompositionPrintName.Size = New System.Drawing.Size(85, 22)
        TextCompositionPrintName.TabIndex = 9
        ToolTip1.SetToolTip(TextCompositionPrintName, "Please Enter Print Name Of Composition")
        TextCompositionPos.AcceptsReturn = True
        TextCompositionPos.BackColor = System.Drawing.Color.White
        TextCompositionPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextCompositionPos.Cursor = System.Windows.Forms.Cursors.IBeam
        TextCompositionPos.Location = New System.Drawing.Point(244, 74)
        TextCompositionPos.MaxLength = 0
        TextCompositionPos.Name = "TextCompositionPos"
        TextCompositionPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextCompositionPos.Size = New System.Drawing.Size(41, 22)
        TextCompositionPos.TabIndex = 10
        TextCompositionPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextCompositionPos, "Please Enter Position Of Composition.")
        TextCompositionSize.AcceptsReturn = True
        TextCompositionSize.BackColor = System.Drawing.Color.White
        TextCompositionSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextCompositionSize.Cursor = System.Windows.Forms.Cursors.IBeam
        TextCompositionSize.Location = New System.Drawing.Point(295, 74)
        TextCompositionSize.MaxLength = 0
        TextCompositionSize.Name = "TextCompositionSize"
        TextCompositionSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextCompositionSize.Size = New System.Drawing.Size(41, 22)
        TextCompositionSize.TabIndex = 11
        TextCompositionSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextCompositionSize, "Please Enter Size Of Composition.")
        TextdispertotPrintName.AcceptsReturn = True
        TextdispertotPrintName.BackColor = System.Drawing.SystemColors.Window
        TextdispertotPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextdispertotPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        TextdispertotPrintName.Location = New System.Drawing.Point(148, 49)
        TextdispertotPrintName.MaxLength = 20
        TextdispertotPrintName.Name = "TextdispertotPrintName"
        TextdispertotPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextdispertotPrintName.Size = New System.Drawing.Size(85, 22)
        TextdispertotPrintName.TabIndex = 5
        ToolTip1.SetToolTip(TextdispertotPrintName, "Please Enter Print Name Of Dispertot.")
        TextProdCompPrintName.AcceptsReturn = True
        TextProdCompPrintName.BackColor = System.Drawing.SystemColors.Window
        TextProdCompPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextProdCompPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        TextProdCompPrintName.Location = New System.Drawing.Point(148, 24)
        TextProdCompPrintName.MaxLength = 20
        TextProdCompPrintName.Name = "TextProdCompPrintName"
        TextProdCompPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextProdCompPrintName.Size = New System.Drawing.Size(85, 22)
        TextProdCompPrintName.TabIndex = 1
        ToolTip1.SetToolTip(TextProdCompPrintName, "Please Enter Print Name Of Prod Comp.")
        TextdispertotPos.AcceptsReturn = True
        TextdispertotPos.BackColor = System.Drawing.Color.White
        TextdispertotPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextdispertotPos.Cursor = System.Windows.Forms.Cursors.IBeam
        TextdispertotPos.Location = New System.Drawing.Point(244, 49)
        TextdispertotPos.MaxLength = 0
        TextdispertotPos.Name = "TextdispertotPos"
        TextdispertotPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextdispertotPos.Size = New System.Drawing.Size(41, 22)
        TextdispertotPos.TabIndex = 6
        TextdispertotPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextdispertotPos, "Please Enter Position Of Dispertot.")
        TextProdCompPos.AcceptsReturn = True
        TextProdCompPos.BackColor = System.Drawing.Color.White
        TextProdCompPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextProdCompPos.Cursor = System.Windows.Forms.Cursors.IBeam
        TextProdCompPos.Location = New System.Drawing.Point(244, 24)
        TextProdCompPos.MaxLength = 0
        TextProdCompPos.Name = "TextProdCompPos"
        TextProdCompPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextProdCompPos.Size = New System.Drawing.Size(41, 22)
        TextProdCompPos.TabIndex = 2
        TextProdCompPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextProdCompPos, "Please Enter Position Of Prod Comp.")
        TextProdCompSize.AcceptsReturn = True
        TextProdCompSize.BackColor = System.Drawing.Color.White
        TextProdCompSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextProdCompSize.Cursor = System.Windows.Forms.Cursors.IBeam
        TextProdCompSize.Location = New System.Drawing.Point(295, 24)
        TextProdCompSize.MaxLength = 0
        TextProdCompSize.Name = "TextProdCompSize"
        TextProdCompSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextProdCompSize.Size = New System.Drawing.Size(41, 22)
        TextProdCompSize.TabIndex = 3
        TextProdCompSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextProdCompSize, "Please Enter Size Of Prod Comp.")
        ChkboxProdComp.AutoSize = True
        ChkboxProdComp.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        ChkboxProdComp.Cursor = System.Windows.Forms.Cursors.Default
        ChkboxProdComp.Location = New System.Drawing.Point(10, 24)
        ChkboxProdComp.Name = "ChkboxProdComp"
        ChkboxProdComp.RightToLeft = System.Windows.Forms.RightToLeft.No
        ChkboxProdComp.Size = New System.Drawing.Size(95, 20)
        ChkboxProdComp.TabIndex = 0
        ChkboxProdComp.Text = "Prod Comp"
        ChkboxProdComp.UseVisualStyleBackColor = False
        Chkboxdispertot.AutoSize = True
        Chkboxdispertot.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Chkboxdispertot.Cursor = System.Windows.Forms.Cursors.Default
        Chkboxdispertot.Location = New System.Drawing.Point(10, 49)
        Chkboxdispertot.Name = "Chkboxdispertot"
        Chkboxdispertot.RightToLeft = System.Windows.Forms.RightToLeft.No
        Chkboxdispertot.Size = New System.Drawing.Size(81, 20)
        Chkboxdispertot.TabIndex = 4
        Chkboxdispertot.Text = "Dispertot"
        Chkboxdispertot.UseVisualStyleBackColor = False
        ChkboxComposition.AutoSize = True
        ChkboxComposition.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        ChkboxComposition.Cursor = System.Windows.Forms.Cursors.Default
        ChkboxComposition.Location = New System.Drawing.Point(10, 74)
        ChkboxComposition.Name = "ChkboxComposition"
        ChkboxComposition.RightToLeft = System.Windows.Forms.RightToLeft.No
        ChkboxComposition.Size = New System.Drawing.Size(102, 20)
        ChkboxComposition.TabIndex = 8
        ChkboxComposition.Text = "Composition"
        ChkboxComposition.UseVisualStyleBackColor = False
        ChkSalesMan.AutoSize = True
        ChkSalesMan.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        ChkSalesMan.Cursor = System.Windows.Forms.Cursors.Default
        ChkSalesMan.Location = New System.Drawing.Point(10, 257)
        ChkSalesMan.Name = "ChkSalesMan"
        ChkSalesMan.RightToLeft = System.Windows.Forms.RightToLeft.No
        ChkSalesMan.Size = New System.Drawing.Size(91, 20)
        ChkSalesMan.TabIndex = 31
        ChkSalesMan.Text = "Sales Man"
        ChkSalesMan.UseVisualStyleBackColor = False
        TxtSalesManPrintName.AcceptsReturn = True
        TxtSalesManPrintName.BackColor = System.Drawing.SystemColors.Window
        TxtSalesManPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtSalesManPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtSalesManPrintName.Location = New System.Drawing.Point(148, 257)
        TxtSalesManPrintName.MaxLength = 20
        TxtSalesManPrintName.Name = "TxtSalesManPrintName"
        TxtSalesManPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        TxtSalesManPrintName.Size = New System.Drawing.Size(85, 22)
        TxtSalesManPrintName.TabIndex = 32
        ToolTip1.SetToolTip(TxtSalesManPrintName, "Please Enter Print Name Of Sales Man.")
        TxtSalesManSize.AcceptsReturn = True
        TxtSalesManSize.BackColor = System.Drawing.SystemColors.Window
        TxtSalesManSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtSalesManSize.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtSalesManSize.Location = New System.Drawing.Point(295, 257)
        TxtSalesManSize.MaxLength = 3
        TxtSalesManSize.Name = "TxtSalesManSize"
        TxtSalesManSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        TxtSalesManSize.Size = New System.Drawing.Size(41, 22)
        TxtSalesManSize.TabIndex = 34
        TxtSalesManSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TxtSalesManSize, "Please Enter Size Of Sales Man.")
        TxtSalesManPos.AcceptsReturn = True
        TxtSalesManPos.BackColor = System.Drawing.SystemColors.Window
        TxtSalesManPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtSalesManPos.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtSalesManPos.Location = New System.Drawing.Point(244, 257)
        TxtSalesManPos.MaxLength = 3
        TxtSalesManPos.Name = "TxtSalesManPos"
        TxtSalesManPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        TxtSalesManPos.Size = New System.Drawing.Size(41, 22)
        TxtSalesManPos.TabIndex = 33
        TxtSalesManPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TxtSalesManPos, "Please Enter Position Of Sales Man.")
        ChkboxLeakage.AutoSize = True
        ChkboxLeakage.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        ChkboxLeakage.Cursor = System.Windows.Forms.Cursors.Default
        ChkboxLeakage.Location = New System.Drawing.Point(10, 230)
        ChkboxLeakage.Name = "ChkboxLeakage"
        ChkboxLeakage.RightToLeft = System.Windows.Forms.RightToLeft.No
        ChkboxLeakage.Size = New System.Drawing.Size(81, 20)
        ChkboxLeakage.TabIndex = 28
        ChkboxLeakage.Text = "Leakage"
        ChkboxLeakage.UseVisualStyleBackColor = False
        TextLeakagePos.AcceptsReturn = True
        TextLeakagePos.BackColor = System.Drawing.SystemColors.Window
        TextLeakagePos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextLeakagePos.Cursor = System.Windows.Forms.Cursors.IBeam
        TextLeakagePos.Location = New System.Drawing.Point(244, 230)
        TextLeakagePos.MaxLength = 3
        TextLeakagePos.Name = "TextLeakagePos"
        TextLeakagePos.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextLeakagePos.Size = New System.Drawing.Size(41, 22)
        TextLeakagePos.TabIndex = 30
        TextLeakagePos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextLeakagePos, "Please Enter Position Of Leakage.")
        TextLeakagePrintName.AcceptsReturn = True
        TextLeakagePrintName.BackColor = System.Drawing.SystemColors.Window
        TextLeakagePrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextLeakagePrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        TextLeakagePrintName.Location = New System.Drawing.Point(148, 230)
        TextLeakagePrintName.MaxLength = 20
        TextLeakagePrintName.Name = "TextLeakagePrintName"
        TextLeakagePrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextLeakagePrintName.Size = New System.Drawing.Size(85, 22)
        TextLeakagePrintName.TabIndex = 29
        ToolTip1.SetToolTip(TextLeakagePrintName, "Please Enter Print Name Of Leakage.")
        Label67.AutoSize = True
        Label67.Location = New System.Drawing.Point(5, 5)
        Label67.Name = "Label67"
        Label67.Size = New System.Drawing.Size(73, 16)
        Label67.TabIndex = 0
        Label67.Text = "PartiCulars"
        Label69.AutoSize = True
        Label69.Location = New System.Drawing.Point(149, 5)
        Label69.Name = "Label69"
        Label69.Size = New System.Drawing.Size(74, 16)
        Label69.TabIndex = 1
        Label69.Text = "Print Name"
        Label71.AutoSize = True
        Label71.Location = New System.Drawing.Point(243, 5)
        Label71.Name = "Label71"
        Label71.Size = New System.Drawing.Size(32, 16)
        Label71.TabIndex = 2
        Label71.Text = "Pos"
        Label72.AutoSize = True
        Label72.Location = New System.Drawing.Point(294, 5)
        Label72.Name = "Label72"
        Label72.Size = New System.Drawing.Size(34, 16)
        Label72.TabIndex = 3
        Label72.Text = "Size"
        TextGodownSize.AcceptsReturn = True
        TextGodownSize.BackColor = System.Drawing.SystemColors.Window
        TextGodownSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextGodownSize.Cursor = System.Windows.Forms.Cursors.IBeam
        TextGodownSize.Location = New System.Drawing.Point(295, 100)
        TextGodownSize.MaxLength = 3
        TextGodownSize.Name = "TextGodownSize"
        TextGodownSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextGodownSize.Size = New System.Drawing.Size(41, 22)
        TextGodownSize.TabIndex = 15
        TextGodownSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextGodownSize, "Please Enter Size Of Godown.")
        Panel9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Panel9.Controls.Add(Me.TextPrintMidStyle)
        Panel9.Controls.Add(Me.TxtUnitPrintName)
        Panel9.Controls.Add(Me.TxtUnitPos)
        Panel9.Controls.Add(Me.Label93)
        Panel9.Controls.Add(Me.TxtUnitStyle)
        Panel9.Controls.Add(Me.ChkUnit)
        Panel9.Controls.Add(Me.ChkAmountRate)
        Panel9.Controls.Add(Me.TxtAmountRatePos)
        Panel9.Controls.Add(Me.TxtAmountRatePrintName)
        Panel9.Controls.Add(Me.ChkFlatRate)
        Panel9.Controls.Add(Me.TxtFlatRatePrintName)
        Panel9.Controls.Add(Me.Label1)
        Panel9.Controls.Add(Me.TextMRPTotalStyle)
        Panel9.Controls.Add(Me.TextNetSaleAmtStyle)
        Panel9.Controls.Add(Me.TextMRPTotalSize)
        Panel9.Controls.Add(Me.TextTRateAmountSize)
        Panel9.Controls.Add(Me.TextMRPTotalPos)
        Panel9.Controls.Add(Me.TextTRateAmountPos)
        Panel9.Controls.Add(Me.TextMarginAmtPrintName)
        Panel9.Controls.Add(Me.TextTotMarginAmtPrintName)
        Panel9.Controls.Add(Me.TextTotMarginAmtPos)
        Panel9.Controls.Add(Me.TextTotMarginAmtSize)
        Panel9.Controls.Add(Me.TextMarginAmtPos)
        Panel9.Controls.Add(Me.ChkboxTotMarginAmt)
        Panel9.Controls.Add(Me.TextTaxAmountPos)
        Panel9.Controls.Add(Me.TextWeightPrintName)
        Panel9.Controls.Add(Me.TextMarginAmtSize)
        Panel9.Controls.Add(Me.ChkboxInterestDisBill)
        Panel9.Controls.Add(Me.TextInterestDisBillPrintName)
        Panel9.Controls.Add(Me.TextMarginAmtStyle)
        Panel9.Controls.Add(Me.TextMRPTotalPrintName)
        Panel9.Controls.Add(Me.TextTRateAmountPrintName)
        Panel9.Controls.Add(Me.ChkboxMarginAmt)
        Panel9.Controls.Add(Me.TextWeightPos)
        Panel9.Controls.Add(Me.TextTaxAmountPrintName)
        Panel9.Controls.Add(Me.TextNetSaleAmtPos)
        Panel9.Controls.Add(Me.TextWeightSize)
        Panel9.Controls.Add(Me.TextNetSaleAmtPrintName)
        Panel9.Controls.Add(Me.TextWeightStyle)
        Panel9.Controls.Add(Me.ChkboxMRPTotal)
        Panel9.Controls.Add(Me.ChkboxWeight)
        Panel9.Controls.Add(Me.ChkboxTRateAmount)
        Panel9.Controls.Add(Me.ChkboxTaxAmount)
        Panel9.Controls.Add(Me.ChkboxFreeAmt)
        Panel9.Controls.Add(Me.ChkboxNetSaleAmt)
        Panel9.Controls.Add(Me.TextFreeAmtSize)
        Panel9.Controls.Add(Me.Label61)
        Panel9.Controls.Add(Me.Label62)
        Panel9.Controls.Add(Me.TextFreeAmtStyle)
        Panel9.Controls.Add(Me.TextFreeAmtPos)
        Panel9.Controls.Add(Me.Label63)
        Panel9.Controls.Add(Me.TextFreeAmtPrintName)
        Panel9.Controls.Add(Me.Label66)
        Panel9.ForeColor = System.Drawing.Color.Black
        Panel9.Location = New System.Drawing.Point(2, 2)
        Panel9.Name = "Panel9"
        Panel9.Size = New System.Drawing.Size(365, 365)
        Panel9.TabIndex = 0
        TextPrintMidStyle.AcceptsReturn = True
        TextPrintMidStyle.BackColor = System.Drawing.SystemColors.Window
        TextPrintMidStyle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextPrintMidStyle.Cursor = System.Windows.Forms.Cursors.IBeam
        TextPrintMidStyle.Location = New System.Drawing.Point(121, 339)
        TextPrintMidStyle.MaxLength = 3
        TextPrintMidStyle.Name = "TextPrintMidStyle"
        TextPrintMidStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextPrintMidStyle.Size = New System.Drawing.Size(87, 22)
        TextPrintMidStyle.TabIndex = 46
        TextPrintMidStyle.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextPrintMidStyle, "Please Enter Print Mid Style.")
        TxtUnitPrintName.AcceptsReturn = True
        TxtUnitPrintName.BackColor = System.Drawing.SystemColors.Window
        TxtUnitPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtUnitPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtUnitPrintName.Location = New System.Drawing.Point(122, 286)
        TxtUnitPrintName.MaxLength = 20
        TxtUnitPrintName.Name = "TxtUnitPrintName"
        TxtUnitPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        TxtUnitPrintName.Size = New System.Drawing.Size(85, 22)
        TxtUnitPrintName.TabIndex = 41
        ToolTip1.SetToolTip(TxtUnitPrintName, "Please Enter Print Name Of Unit.")
        TxtUnitPos.AcceptsReturn = True
        TxtUnitPos.BackColor = System.Drawing.Color.White
        TxtUnitPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtUnitPos.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtUnitPos.Location = New System.Drawing.Point(215, 286)
        TxtUnitPos.MaxLength = 0
        TxtUnitPos.Name = "TxtUnitPos"
        TxtUnitPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        TxtUnitPos.Size = New System.Drawing.Size(41, 22)
        TxtUnitPos.TabIndex = 42
        TxtUnitPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TxtUnitPos, "Please Enter Position Of Unit.")
        Label93.AutoSize = True
        Label93.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Label93.Cursor = System.Windows.Forms.Cursors.Default
        Label93.Location = New System.Drawing.Point(3, 340)
        Label93.Name = "Label93"
        Label93.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label93.Size = New System.Drawing.Size(92, 16)
        Label93.TabIndex = 146
        Label93.Text = "Print Mid Style"
        TxtUnitStyle.AcceptsReturn = True
        TxtUnitStyle.BackColor = System.Drawing.Color.White
        TxtUnitStyle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtUnitStyle.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtUnitStyle.Location = New System.Drawing.Point(315, 286)
        TxtUnitStyle.MaxLength = 0
        TxtUnitStyle.Name = "TxtUnitStyle"
        TxtUnitStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        TxtUnitStyle.Size = New System.Drawing.Size(41, 22)
        TxtUnitStyle.TabIndex = 43
        TxtUnitStyle.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TxtUnitStyle, "Please Enter Style Of Unit.")
        ChkUnit.AutoSize = True
        ChkUnit.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        ChkUnit.Cursor = System.Windows.Forms.Cursors.Default
        ChkUnit.Location = New System.Drawing.Point(3, 286)
        ChkUnit.Name = "ChkUnit"
        ChkUnit.RightToLeft = System.Windows.Forms.RightToLeft.No
        ChkUnit.Size = New System.Drawing.Size(50, 20)
        ChkUnit.TabIndex = 40
        ChkUnit.Text = "Unit"
        ChkUnit.UseVisualStyleBackColor = False
        ChkAmountRate.AutoSize = True
        ChkAmountRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        ChkAmountRate.Cursor = System.Windows.Forms.Cursors.Default
        ChkAmountRate.Location = New System.Drawing.Point(3, 26)
        ChkAmountRate.Name = "ChkAmountRate"
        ChkAmountRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        ChkAmountRate.Size = New System.Drawing.Size(104, 20)
        ChkAmountRate.TabIndex = 0
        ChkAmountRate.Text = "Amount Rate"
        ChkAmountRate.UseVisualStyleBackColor = False
        TxtAmountRatePos.AcceptsReturn = True
        TxtAmountRatePos.BackColor = System.Drawing.SystemColors.Window
        TxtAmountRatePos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtAmountRatePos.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtAmountRatePos.Location = New System.Drawing.Point(215, 26)
        TxtAmountRatePos.MaxLength = 3
        TxtAmountRatePos.Name = "TxtAmountRatePos"
        TxtAmountRatePos.RightToLeft = System.Windows.Forms.RightToLeft.No
        TxtAmountRatePos.Size = New System.Drawing.Size(41, 22)
        TxtAmountRatePos.TabIndex = 2
        TxtAmountRatePos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TxtAmountRatePos, "Please Enter Position Of Amount Rate.")
        TxtAmountRatePrintName.AcceptsReturn = True
        TxtAmountRatePrintName.BackColor = System.Drawing.SystemColors.Window
        TxtAmountRatePrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtAmountRatePrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtAmountRatePrintName.Location = New System.Drawing.Point(122, 26)
        TxtAmountRatePrintName.MaxLength = 20
        TxtAmountRatePrintName.Name = "TxtAmountRatePrintName"
        TxtAmountRatePrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        TxtAmountRatePrintName.Size = New System.Drawing.Size(85, 22)
        TxtAmountRatePrintName.TabIndex = 1
        ToolTip1.SetToolTip(TxtAmountRatePrintName, "Please Enter Print Name Of Amount Rate.")
        ChkFlatRate.AutoSize = True
        ChkFlatRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        ChkFlatRate.Cursor = System.Windows.Forms.Cursors.Default
        ChkFlatRate.Location = New System.Drawing.Point(3, 52)
        ChkFlatRate.Name = "ChkFlatRate"
        ChkFlatRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        ChkFlatRate.Size = New System.Drawing.Size(81, 20)
        ChkFlatRate.TabIndex = 3
        ChkFlatRate.Text = "Flat Rate"
        ChkFlatRate.UseVisualStyleBackColor = False
        TxtFlatRatePrintName.AcceptsReturn = True
        TxtFlatRatePrintName.BackColor = System.Drawing.SystemColors.Window
        TxtFlatRatePrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtFlatRatePrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtFlatRatePrintName.Location = New System.Drawing.Point(122, 52)
        TxtFlatRatePrintName.MaxLength = 20
        TxtFlatRatePrintName.Name = "TxtFlatRatePrintName"
        TxtFlatRatePrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        TxtFlatRatePrintName.Size = New System.Drawing.Size(85, 22)
        TxtFlatRatePrintName.TabIndex = 4
        ToolTip1.SetToolTip(TxtFlatRatePrintName, "Please Enter Print Name Of Flat Rate.")
        Label1.AutoSize = True
        Label1.Location = New System.Drawing.Point(218, 2)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(32, 16)
        Label1.TabIndex = 469
        Label1.Text = "Pos"
        TextMRPTotalStyle.AcceptsReturn = True
        TextMRPTotalStyle.BackColor = System.Drawing.Color.White
        TextMRPTotalStyle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextMRPTotalStyle.Cursor = System.Windows.Forms.Cursors.IBeam
        TextMRPTotalStyle.Location = New System.Drawing.Point(315, 78)
        TextMRPTotalStyle.MaxLength = 3
        TextMRPTotalStyle.Name = "TextMRPTotalStyle"
        TextMRPTotalStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextMRPTotalStyle.Size = New System.Drawing.Size(41, 22)
        TextMRPTotalStyle.TabIndex = 9
        TextMRPTotalStyle.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextMRPTotalStyle, "Please Enter Style Of Mrp Total.")
        TextNetSaleAmtStyle.AcceptsReturn = True
        TextNetSaleAmtStyle.BackColor = System.Drawing.Color.White
        TextNetSaleAmtStyle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextNetSaleAmtStyle.Cursor = System.Windows.Forms.Cursors.IBeam
        TextNetSaleAmtStyle.Location = New System.Drawing.Point(315, 104)
        TextNetSaleAmtStyle.MaxLength = 3
        TextNetSaleAmtStyle.Name = "TextNetSaleAmtStyle"
        TextNetSaleAmtStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextNetSaleAmtStyle.Size = New System.Drawing.Size(41, 22)
        TextNetSaleAmtStyle.TabIndex = 13
        TextNetSaleAmtStyle.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextNetSaleAmtStyle, "Please Enter Style Of Net Sale Amt.")
        TextMRPTotalSize.AcceptsReturn = True
        TextMRPTotalSize.BackColor = System.Drawing.SystemColors.Window
        TextMRPTotalSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextMRPTotalSize.Cursor = System.Windows.Forms.Cursors.IBeam
        TextMRPTotalSize.Location = New System.Drawing.Point(265, 78)
        TextMRPTotalSize.MaxLength = 3
        TextMRPTotalSize.Name = "TextMRPTotalSize"
        TextMRPTotalSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextMRPTotalSize.Size = New System.Drawing.Size(41, 22)
        TextMRPTotalSize.TabIndex = 8
        TextMRPTotalSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextMRPTotalSize, "Please Enter Size Of Mrp Total.")
        TextTRateAmountSize.AcceptsReturn = True
        TextTRateAmountSize.BackColor = System.Drawing.SystemColors.Window
        TextTRateAmountSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextTRateAmountSize.Cursor = System.Windows.Forms.Cursors.IBeam
        TextTRateAmountSize.Location = New System.Drawing.Point(265, 130)
        TextTRateAmountSize.MaxLength = 3
        TextTRateAmountSize.Name = "TextTRateAmountSize"
        TextTRateAmountSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextTRateAmountSize.Size = New System.Drawing.Size(41, 22)
        TextTRateAmountSize.TabIndex = 17
        TextTRateAmountSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextTRateAmountSize, "Please Enter Size Of T.Rate Amount.")
        TextMRPTotalPos.AcceptsReturn = True
        TextMRPTotalPos.BackColor = System.Drawing.SystemColors.Window
        TextMRPTotalPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextMRPTotalPos.Cursor = System.Windows.Forms.Cursors.IBeam
        TextMRPTotalPos.Location = New System.Drawing.Point(215, 78)
        TextMRPTotalPos.MaxLength = 3
        TextMRPTotalPos.Name = "TextMRPTotalPos"
        TextMRPTotalPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextMRPTotalPos.Size = New System.Drawing.Size(41, 22)
        TextMRPTotalPos.TabIndex = 7
        TextMRPTotalPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextMRPTotalPos, "Please Enter Position Of Mrp Total.")
        TextTRateAmountPos.AcceptsReturn = True
        TextTRateAmountPos.BackColor = System.Drawing.SystemColors.Window
        TextTRateAmountPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextTRateAmountPos.Cursor = System.Windows.Forms.Cursors.IBeam
        TextTRateAmountPos.Location = New System.Drawing.Point(215, 130)
        TextTRateAmountPos.MaxLength = 3
        TextTRateAmountPos.Name = "TextTRateAmountPos"
        TextTRateAmountPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextTRateAmountPos.Size = New System.Drawing.Size(41, 22)
        TextTRateAmountPos.TabIndex = 16
        TextTRateAmountPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextTRateAmountPos, "Please Enter Position Of T.Rate Amount.")
        TextMarginAmtPrintName.AcceptsReturn = True
        TextMarginAmtPrintName.BackColor = System.Drawing.SystemColors.Window
        TextMarginAmtPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextMarginAmtPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        TextMarginAmtPrintName.Location = New System.Drawing.Point(122, 208)
        TextMarginAmtPrintName.MaxLength = 20
        TextMarginAmtPrintName.Name = "TextMarginAmtPrintName"
        TextMarginAmtPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextMarginAmtPrintName.Size = New System.Drawing.Size(85, 22)
        TextMarginAmtPrintName.TabIndex = 27
        ToolTip1.SetToolTip(TextMarginAmtPrintName, "Please Enter Print Name Of Margin Amt.")
        TextTotMarginAmtPrintName.AcceptsReturn = True
        TextTotMarginAmtPrintName.BackColor = System.Drawing.SystemColors.Window
        TextTotMarginAmtPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextTotMarginAmtPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        TextTotMarginAmtPrintName.Location = New System.Drawing.Point(122, 234)
        TextTotMarginAmtPrintName.MaxLength = 20
        TextTotMarginAmtPrintName.Name = "TextTotMarginAmtPrintName"
        TextTotMarginAmtPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextTotMarginAmtPrintName.Size = New System.Drawing.Size(85, 22)
        TextTotMarginAmtPrintName.TabIndex = 32
        ToolTip1.SetToolTip(TextTotMarginAmtPrintName, "Please Enter Print Name Of Tot Margin Amt.")
        TextTotMarginAmtPos.AcceptsReturn = True
        TextTotMarginAmtPos.BackColor = System.Drawing.Color.White
        TextTotMarginAmtPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextTotMarginAmtPos.Cursor = System.Windows.Forms.Cursors.IBeam
        TextTotMarginAmtPos.Location = New System.Drawing.Point(215, 234)
        TextTotMarginAmtPos.MaxLength = 0
        TextTotMarginAmtPos.Name = "TextTotMarginAmtPos"
        TextTotMarginAmtPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextTotMarginAmtPos.Size = New System.Drawing.Size(41, 22)
        TextTotMarginAmtPos.TabIndex = 33
        TextTotMarginAmtPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextTotMarginAmtPos, "Please Enter Position Of Tot Margin Amt.")
        TextTotMarginAmtSize.AcceptsReturn = True
        TextTotMarginAmtSize.BackColor = System.Drawing.Color.White
        TextTotMarginAmtSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextTotMarginAmtSize.Cursor = System.Windows.Forms.Cursors.IBeam
        TextTotMarginAmtSize.Location = New System.Drawing.Point(265, 234)
        TextTotMarginAmtSize.MaxLength = 0
        TextTotMarginAmtSize.Name = "TextTotMarginAmtSize"
        TextTotMarginAmtSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextTotMarginAmtSize.Size = New System.Drawing.Size(41, 22)
        TextTotMarginAmtSize.TabIndex = 34
        TextTotMarginAmtSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextTotMarginAmtSize, "Please Enter Size Of Tot Margin Amt.")
        TextMarginAmtPos.AcceptsReturn = True
        TextMarginAmtPos.BackColor = System.Drawing.Color.White
        TextMarginAmtPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextMarginAmtPos.Cursor = System.Windows.Forms.Cursors.IBeam
        TextMarginAmtPos.Location = New System.Drawing.Point(215, 208)
        TextMarginAmtPos.MaxLength = 0
        TextMarginAmtPos.Name = "TextMarginAmtPos"
        TextMarginAmtPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextMarginAmtPos.Size = New System.Drawing.Size(41, 22)
        TextMarginAmtPos.TabIndex = 28
        TextMarginAmtPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextMarginAmtPos, "Please Enter Position Of Margin Amt.")
        ChkboxTotMarginAmt.AutoSize = True
        ChkboxTotMarginAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        ChkboxTotMarginAmt.Cursor = System.Windows.Forms.Cursors.Default
        ChkboxTotMarginAmt.Location = New System.Drawing.Point(3, 234)
        ChkboxTotMarginAmt.Name = "ChkboxTotMarginAmt"
        ChkboxTotMarginAmt.RightToLeft = System.Windows.Forms.RightToLeft.No
        ChkboxTotMarginAmt.Size = New System.Drawing.Size(117, 20)
        ChkboxTotMarginAmt.TabIndex = 31
        ChkboxTotMarginAmt.Text = "Tot Margin Amt"
        ChkboxTotMarginAmt.UseVisualStyleBackColor = False
        TextTaxAmountPos.AcceptsReturn = True
        TextTaxAmountPos.BackColor = System.Drawing.SystemColors.Window
        TextTaxAmountPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextTaxAmountPos.Cursor = System.Windows.Forms.Cursors.IBeam
        TextTaxAmountPos.Location = New System.Drawing.Point(215, 156)
        TextTaxAmountPos.MaxLength = 3
        TextTaxAmountPos.Name = "TextTaxAmountPos"
        TextTaxAmountPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextTaxAmountPos.Size = New System.Drawing.Size(41, 22)
        TextTaxAmountPos.TabIndex = 20
        TextTaxAmountPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(TextTaxAmountPos, "Please Enter Position Of Tax Amount.")
        TextWeightPrintName.AcceptsReturn = True
        TextWeightPrintName.BackColor = System.Drawing.SystemColors.Window
        TextWeightPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextWeightPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        TextWeightPrintName.Location = New System.Drawing.Point(122, 260)
        TextWeightPrintName.MaxLength = 20
        TextWeightPrintName.Name = "TextWeightPrintName"
        TextWeightPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextWeightPrintName.Size = New System.Drawing.Size(85, 22)
        TextWeightPrintName.TabIndex = 36
        ToolTip1.SetToolTip(TextWeightPrintName, "Please Enter Print Name Of Weight.")
        TextMarginAmtSize.AcceptsReturn = True
        TextMarginAmtSize.BackColor = System.Drawing.Color.White
        TextMarginAmtSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TextMarginAmtSize.Cursor = System.Windows.Forms.Cursors.IBeam
        TextMarginAmtSize.Location = New System.Drawing.Point(265, 208)
        TextMarginAmtSize.MaxLength = 0
        TextMarginAmtSize.Name = "TextMarginAmtSize"
        TextMarginAmtSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextMarginAmtSize.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        TextMarginAmtSize.Size = New System.Drawing.Size(41, 22)
        TextMarginAmtSize.TabIndex = 29
        TextMarginAmtSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    End Sub

End Class
