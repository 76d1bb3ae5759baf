Partial Class Form1101
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1101))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(523, 369)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(60, 16)
        Me.Label8.TabIndex = 85
        Me.Label8.Text = "Discount"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(630, 347)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(53, 16)
        Me.Label23.TabIndex = 83
        Me.Label23.Text = "Amount"
        Me.Label37.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label37.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label37.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label37.Location = New System.Drawing.Point(8, 327)
        Me.Label37.Name = "Label37"
        Me.Label37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label37.Size = New System.Drawing.Size(57, 16)
        Me.Label37.TabIndex = 81
        Me.Label37.Text = "Tax Amt."
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label37.Visible = False
        Me.Label38.AutoSize = True
        Me.Label38.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label38.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label38.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label38.Location = New System.Drawing.Point(144, 347)
        Me.Label38.Name = "Label38"
        Me.Label38.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label38.Size = New System.Drawing.Size(22, 16)
        Me.Label38.TabIndex = 80
        Me.Label38.Text = "Tax"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label39.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label39.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label39.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label39.Location = New System.Drawing.Point(8, 327)
        Me.Label39.Name = "Label39"
        Me.Label39.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label39.Size = New System.Drawing.Size(33, 16)
        Me.Label39.TabIndex = 79
        Me.Label39.Text = "Disc."
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label39.Visible = False
        Me.Label54.AutoSize = True
        Me.Label54.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label54.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label54.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label54.Location = New System.Drawing.Point(701, 182)
        Me.Label54.Name = "Label54"
        Me.Label54.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label54.Size = New System.Drawing.Size(53, 16)
        Me.Label54.TabIndex = 78
        Me.Label54.Text = "Amount"
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(347, 184)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(68, 16)
        Me.Label17.TabIndex = 77
        Me.Label17.Text = "MRP"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(272, 184)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(73, 16)
        Me.Label15.TabIndex = 76
        Me.Label15.Text = "Batch No."
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(88, 184)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(81, 16)
        Me.Label13.TabIndex = 75
        Me.Label13.Text = "Description"
        Me._Shape3_11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Shape3_11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Shape3_11.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Shape3.SetIndex(Me._Shape3_11, CType(11, Short))
        Me._Shape3_11.Location = New System.Drawing.Point(527, 432)
        Me._Shape3_11.Name = "_Shape3_11"
        Me._Shape3_11.Size = New System.Drawing.Size(249, 29)
        Me._Shape3_11.TabIndex = 296
        Me.Grid1.DataSource = Nothing
        Me.Grid1.Location = New System.Drawing.Point(8, 233)
        Me.Grid1.Name = "Grid1"
        Me.Grid1.OcxState = CType(resources.GetObject("Grid1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.Grid1.Size = New System.Drawing.Size(766, 106)
        Me.Grid1.TabIndex = 74
        Me.Grid1.Visible = False
        Me._Shape3_12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Shape3_12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Shape3.SetIndex(Me._Shape3_12, CType(12, Short))
        Me._Shape3_12.Location = New System.Drawing.Point(455, 392)
        Me._Shape3_12.Name = "_Shape3_12"
        Me._Shape3_12.Size = New System.Drawing.Size(70, 53)
        Me._Shape3_12.TabIndex = 294
        Me.FrameTaxDesc.BackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FrameTaxDesc.Controls.Add(Me.MSHFlexGrid4)
        Me.FrameTaxDesc.Controls.Add(Me._Label78_1)
        Me.FrameTaxDesc.Controls.Add(Me._Label76_1)
        Me.FrameTaxDesc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameTaxDesc.Location = New System.Drawing.Point(5, 572)
        Me.FrameTaxDesc.Name = "FrameTaxDesc"
        Me.FrameTaxDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameTaxDesc.Size = New System.Drawing.Size(325, 37)
        Me.FrameTaxDesc.TabIndex = 3906
        Me.FrameTaxDesc.TabStop = False
        Me.MSHFlexGrid4.DataSource = Nothing
        Me.MSHFlexGrid4.Location = New System.Drawing.Point(3, 22)
        Me.MSHFlexGrid4.Name = "MSHFlexGrid4"
        Me.MSHFlexGrid4.OcxState = CType(resources.GetObject("MSHFlexGrid4.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid4.Size = New System.Drawing.Size(317, 66)
        Me.MSHFlexGrid4.TabIndex = 261
        Me._Label76_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me._Label76_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label76_1.Font = New System.Drawing.Font("Arial", 11.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label76_1.ForeColor = System.Drawing.Color.White
        Me._Label76_1.Location = New System.Drawing.Point(1, 2)
        Me._Label76_1.Name = "_Label76_1"
        Me._Label76_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label76_1.Size = New System.Drawing.Size(316, 19)
        Me._Label76_1.TabIndex = 260
        Me._Label76_1.Text = "Transfer Out Tax Classification         "
        Me._Label76_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ConvGrid.DataSource = Nothing
        Me.ConvGrid.Location = New System.Drawing.Point(792, 84)
        Me.ConvGrid.Name = "ConvGrid"
        Me.ConvGrid.OcxState = CType(resources.GetObject("ConvGrid.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ConvGrid.Size = New System.Drawing.Size(161, 81)
        Me.ConvGrid.TabIndex = 214
        Me.ConvGrid.Visible = False
        Me.MSComm1.Enabled = True
        Me.MSComm1.Location = New System.Drawing.Point(1088, 514)
        Me.MSComm1.Name = "MSComm1"
        Me.MSComm1.OcxState = CType(resources.GetObject("MSComm1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSComm1.Size = New System.Drawing.Size(38, 38)
        Me.MSComm1.TabIndex = 311
        Me._FLX1_1.DataSource = Nothing
        Me.FLX1.SetIndex(Me._FLX1_1, CType(1, Short))
        Me._FLX1_1.Location = New System.Drawing.Point(784, 480)
        Me._FLX1_1.Name = "_FLX1_1"
        Me._FLX1_1.OcxState = CType(resources.GetObject("_FLX1_1.OcxState"), System.Windows.Forms.AxHost.State)
        Me._FLX1_1.Size = New System.Drawing.Size(206, 21)
        Me._FLX1_1.TabIndex = 278
        Me._FLX1_1.Visible = False
        Me._FLX1_2.DataSource = Nothing
        Me.FLX1.SetIndex(Me._FLX1_2, CType(2, Short))
        Me._FLX1_2.Location = New System.Drawing.Point(777, 3)
        Me._FLX1_2.Name = "_FLX1_2"
        Me._FLX1_2.OcxState = CType(resources.GetObject("_FLX1_2.OcxState"), System.Windows.Forms.AxHost.State)
        Me._FLX1_2.Size = New System.Drawing.Size(206, 99)
        Me._FLX1_2.TabIndex = 320
        Me._FLX1_2.Visible = False
        Me.lblGeneralDiscount.BackColor = System.Drawing.SystemColors.Control
        Me.lblGeneralDiscount.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblGeneralDiscount.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGeneralDiscount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblGeneralDiscount.Location = New System.Drawing.Point(510, 545)
        Me.lblGeneralDiscount.Name = "lblGeneralDiscount"
        Me.lblGeneralDiscount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblGeneralDiscount.Size = New System.Drawing.Size(70, 15)
        Me.lblGeneralDiscount.TabIndex = 319
        Me.lblGeneralDiscount.Visible = False
        Me._Label29_5.AutoSize = True
        Me._Label29_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label29_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label29_5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label29_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.SetIndex(Me._Label29_5, CType(5, Short))
        Me._Label29_5.Location = New System.Drawing.Point(783, 509)
        Me._Label29_5.Name = "_Label29_5"
        Me._Label29_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label29_5.Size = New System.Drawing.Size(97, 16)
        Me._Label29_5.TabIndex = 274
        Me._Label29_5.Text = "Poldari/Amount"
        Me.lblPackConversion.BackColor = System.Drawing.SystemColors.Control
        Me.lblPackConversion.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPackConversion.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPackConversion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPackConversion.Location = New System.Drawing.Point(3, 555)
        Me.lblPackConversion.Name = "lblPackConversion"
        Me.lblPackConversion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPackConversion.Size = New System.Drawing.Size(94, 15)
        Me.lblPackConversion.TabIndex = 267
        Me.lblPackConversion.Text = "0"
        Me.lblPackConversion.Visible = False
        Me.lblPackNo.BackColor = System.Drawing.SystemColors.Control
        Me.lblPackNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPackNo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPackNo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPackNo.Location = New System.Drawing.Point(297, 526)
        Me.lblPackNo.Name = "lblPackNo"
        Me.lblPackNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPackNo.Size = New System.Drawing.Size(55, 15)
        Me.lblPackNo.TabIndex = 230
        Me.lblPackNo.Visible = False
        Me.lblProductOrigine.BackColor = System.Drawing.SystemColors.Window
        Me.lblProductOrigine.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblProductOrigine.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProductOrigine.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductOrigine.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblProductOrigine.Location = New System.Drawing.Point(8, 534)
        Me.lblProductOrigine.Name = "lblProductOrigine"
        Me.lblProductOrigine.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProductOrigine.Size = New System.Drawing.Size(201, 20)
        Me.lblProductOrigine.TabIndex = 211
        Me.Label22.BackColor = System.Drawing.SystemColors.Window
        Me.Label22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label22.Location = New System.Drawing.Point(7, 545)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(224, 24)
        Me.Label22.TabIndex = 203
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label333.BackColor = System.Drawing.SystemColors.Window
        Me.Label333.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label333.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label333.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label333.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label333.Location = New System.Drawing.Point(234, 503)
        Me.Label333.Name = "Label333"
        Me.Label333.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label333.Size = New System.Drawing.Size(252, 66)
        Me.Label333.TabIndex = 198
        Me.Label333.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._Shape3_7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Shape3_7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Shape3.SetIndex(Me._Shape3_7, CType(7, Short))
        Me._Shape3_7.Location = New System.Drawing.Point(1, 499)
        Me._Shape3_7.Name = "_Shape3_7"
        Me._Shape3_7.Size = New System.Drawing.Size(487, 73)
        Me._Shape3_7.TabIndex = 321
        Me._LabelShow_8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LabelShow_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._LabelShow_8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._LabelShow_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelShow.SetIndex(Me._LabelShow_8, CType(8, Short))
        Me._LabelShow_8.Location = New System.Drawing.Point(828, 256)
        Me._LabelShow_8.Name = "_LabelShow_8"
        Me._LabelShow_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LabelShow_8.Size = New System.Drawing.Size(65, 16)
        Me._LabelShow_8.TabIndex = 212
        Me._LabelShow_8.Text = "Disc%"
        Me._LabelShow_8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._LabelShow_8.Visible = False
        Me.Label34.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label34.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label34.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label34.Location = New System.Drawing.Point(792, 52)
        Me.Label34.Name = "Label34"
        Me.Label34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label34.Size = New System.Drawing.Size(161, 23)
        Me.Label34.TabIndex = 204
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label34.Visible = False
        Me.LabelAdj.BackColor = System.Drawing.SystemColors.Control
        Me.LabelAdj.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelAdj.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAdj.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelAdj.Location = New System.Drawing.Point(831, 357)
        Me.LabelAdj.Name = "LabelAdj"
        Me.LabelAdj.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelAdj.Size = New System.Drawing.Size(49, 23)
        Me.LabelAdj.TabIndex = 196
        Me.LabelAdj.Visible = False
        Me.Button1.BackColor = System.Drawing.Color.Lime
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button1.Location = New System.Drawing.Point(705, 507)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(69, 24)
        Me.Button1.TabIndex = 322
        Me.Button1.TabStop = False
        Me.Button1.Text = "&Reject"
        Me.Button1.UseVisualStyleBackColor = False
        Me.Button2.Location = New System.Drawing.Point(1006, 10)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 323
        Me.Button2.Text = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label19.Location = New System.Drawing.Point(7, 503)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(224, 39)
        Me.Label19.TabIndex = 3901
        Me.txtProdPos.AcceptsReturn = True
        Me.txtProdPos.BackColor = System.Drawing.SystemColors.Window
        Me.txtProdPos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtProdPos.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProdPos.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtProdPos.Location = New System.Drawing.Point(875, 554)
        Me.txtProdPos.MaxLength = 11
        Me.txtProdPos.Name = "txtProdPos"
        Me.txtProdPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtProdPos.Size = New System.Drawing.Size(84, 22)
        Me.txtProdPos.TabIndex = 3902
        Me.txtProdPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtProdPos.Visible = False
        Me.lblUnitNo.Location = New System.Drawing.Point(1155, 545)
        Me.lblUnitNo.Name = "lblUnitNo"
        Me.lblUnitNo.Size = New System.Drawing.Size(52, 15)
        Me.lblUnitNo.TabIndex = 3903
        Me.lblUnitNo.Text = "Unit No"
        Me.lblUnitNo.Visible = False
        Me.lblPack.Location = New System.Drawing.Point(1140, 355)
        Me.lblPack.Name = "lblPack"
        Me.lblPack.Size = New System.Drawing.Size(52, 15)
        Me.lblPack.TabIndex = 3904
        Me.lblPack.Text = "0x0"
        Me.lblPack.Visible = False
        Me.PmsSaleQuantityF2F3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PmsSaleQuantityF2F3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PmsSaleQuantityF2F3.Location = New System.Drawing.Point(788, 338)
        Me.PmsSaleQuantityF2F3.Name = "PmsSaleQuantityF2F3"
        Me.PmsSaleQuantityF2F3.Size = New System.Drawing.Size(454, 125)
        Me.PmsSaleQuantityF2F3.TabIndex = 3905
        Me.PmsSaleQuantityF2F3.Visible = False
        Me.btnViewCurrencyBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnViewCurrencyBox.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(13, Byte), Integer), CType(CType(71, Byte), Integer), CType(CType(161, Byte), Integer))
        Me.btnViewCurrencyBox.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(118, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.btnViewCurrencyBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnViewCurrencyBox.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnViewCurrencyBox.ForeColor = System.Drawing.Color.White
        Me.btnViewCurrencyBox.Location = New System.Drawing.Point(200, 3)
        Me.btnViewCurrencyBox.Name = "btnViewCurrencyBox"
        Me.btnViewCurrencyBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnViewCurrencyBox.Size = New System.Drawing.Size(78, 60)
        Me.btnViewCurrencyBox.TabIndex = 300
        Me.btnViewCurrencyBox.Text = "₹ Currency" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Box"
        Me.ToolTip1.SetToolTip(Me.btnViewCurrencyBox, "View Currency Box Details")
        Me.btnViewCurrencyBox.UseVisualStyleBackColor = False
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1362, 616)
        Me.Controls.Add(Me.FrameTaxDesc)
        Me.Controls.Add(Me.PmsSaleQuantityF2F3)
        Me.Controls.Add(Me.lblPack)
        Me.Controls.Add(Me.lblUnitNo)
        Me.Controls.Add(Me.txtProdPos)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Frame7)
        Me.Controls.Add(Me.asFrameF2)
        Me.Controls.Add(Me.Frame10)
        Me.Controls.Add(Me._Frame1_0)
        Me.Controls.Add(Me._txtCommon_6)
        Me.Controls.Add(Me._txtCommon_3)
        Me.Controls.Add(Me._txtCommon_2)
        Me.Controls.Add(Me._txtCommon_1)
        Me.Controls.Add(Me._txtCommon_0)
        Me.Controls.Add(Me.Frame9)
        Me.Controls.Add(Me.TextOrd)
        Me.Controls.Add(Me.Frame6)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.ConvGrid)
        Me.Controls.Add(Me.txtExciseValue)
        Me.Controls.Add(Me.MSComm1)
        Me.Controls.Add(Me._FLX1_1)
        Me.Controls.Add(Me._FLX1_2)
        Me.Controls.Add(Me.lblGeneralDiscount)
        Me.Controls.Add(Me._Label29_5)
        Me.Controls.Add(Me.lblPackConversion)
        Me.Controls.Add(Me.lblPackNo)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label333)
        Me.Controls.Add(Me._Shape3_7)
        Me.Controls.Add(Me._LabelShow_8)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.LabelAdj)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Frame11)
        Me.Controls.Add(Me.lblProductOrigine)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(4, 27)
        Me.Name = "Form1101"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Transfer Out Entry"
        Me.Frame7.ResumeLayout(False)
        Me._Frame1_0.ResumeLayout(False)
        Me._Frame1_0.PerformLayout()
        Me.Frame9.ResumeLayout(False)
        Me.Frame9.PerformLayout()
        Me.pnlInvno.ResumeLayout(False)
        Me.pnlInvno.PerformLayout()
        Me.asFrameF2.ResumeLayout(False)
        Me.asFrameF2.PerformLayout()
        CType(Me.asGridQtyF2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame10.ResumeLayout(False)
        Me.Frame10.PerformLayout()
        Me.Frame11.ResumeLayout(False)
        Me.Frame11.PerformLayout()
        CType(Me.Grid2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame6.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Frame5.PerformLayout()
        Me.pnlMultiDisc.ResumeLayout(False)
        Me.pnlMultiDisc.PerformLayout()
        Me.pnlDiscConv.ResumeLayout(False)
        Me.pnlDiscConv.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Frame8.ResumeLayout(False)
        Me.Frame8.PerformLayout()
        CType(Me.ListGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameTaxDesc.ResumeLayout(False)
        CType(Me.MSHFlexGrid4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ConvGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSComm1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._FLX1_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._FLX1_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Command22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Frame1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label29, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label64, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelShow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Shape1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Shape3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCommon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDiscCommon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txttoutrate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
