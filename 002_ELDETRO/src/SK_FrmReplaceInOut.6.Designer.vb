Friend Partial Class SK_FrmReplaceInOut
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SK_FrmReplaceInOut))
        Me.Frame1.Controls.Add(_Label82_2)
        Me.Frame1.Controls.Add(_Label82_1)
        Me.Frame1.Controls.Add(Label97)
        Me.Frame1.Controls.Add(Label96)
        Me.Frame1.Controls.Add(Label86)
        Me.Frame1.Controls.Add(_Label82_0)
        Me.Frame1.Controls.Add(Label47)
        Me.Frame1.Controls.Add(Label46)
        Me.Frame1.Controls.Add(Label45)
        Me.Frame1.Controls.Add(Label44)
        Me.Frame1.Controls.Add(Label43)
        Me.Frame1.Controls.Add(Label42)
        Me.Frame1.Controls.Add(Label5)
        Me.Frame1.Controls.Add(Label4)
        Me.Frame1.Controls.Add(Label3)
        Me.Frame1.Controls.Add(Label41)
        Me.Frame1.Location = New System.Drawing.Point(9, -5)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(781, 187)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        Me.lblpack.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblpack.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblpack.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpack.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblpack.Location = New System.Drawing.Point(356, 85)
        Me.lblpack.Name = "lblpack"
        Me.lblpack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblpack.Size = New System.Drawing.Size(68, 17)
        Me.lblpack.TabIndex = 3910
        Me.lblpack.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblpack.Visible = False
        Me.txtProdPos.AcceptsReturn = True
        Me.txtProdPos.BackColor = System.Drawing.SystemColors.Window
        Me.txtProdPos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtProdPos.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProdPos.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtProdPos.Location = New System.Drawing.Point(525, 171)
        Me.txtProdPos.MaxLength = 11
        Me.txtProdPos.Name = "txtProdPos"
        Me.txtProdPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtProdPos.Size = New System.Drawing.Size(84, 22)
        Me.txtProdPos.TabIndex = 3909
        Me.txtProdPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtProdPos.Visible = False
        Me.lblUnitNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblUnitNo.Location = New System.Drawing.Point(332, 166)
        Me.lblUnitNo.Name = "lblUnitNo"
        Me.lblUnitNo.Size = New System.Drawing.Size(52, 15)
        Me.lblUnitNo.TabIndex = 3907
        Me.lblUnitNo.Text = "Unit No"
        Me.lblUnitNo.Visible = False
        Me.TextBox4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextBox4.Location = New System.Drawing.Point(739, 154)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(25, 22)
        Me.TextBox4.TabIndex = 261
        Me.TextBox4.Visible = False
        Me.MstrTaxCombo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.MstrTaxCombo.Location = New System.Drawing.Point(610, 153)
        Me.MstrTaxCombo.Name = "MstrTaxCombo"
        Me.MstrTaxCombo.Size = New System.Drawing.Size(108, 22)
        Me.MstrTaxCombo.TabIndex = 260
        Me.LblMasterdis.AutoSize = True
        Me.LblMasterdis.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LblMasterdis.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblMasterdis.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMasterdis.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblMasterdis.Location = New System.Drawing.Point(397, 156)
        Me.LblMasterdis.Name = "LblMasterdis"
        Me.LblMasterdis.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblMasterdis.Size = New System.Drawing.Size(91, 17)
        Me.LblMasterdis.TabIndex = 259
        Me.LblMasterdis.Text = "Master Dis%"
        Me.LblMstrTax.AutoSize = True
        Me.LblMstrTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LblMstrTax.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblMstrTax.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMstrTax.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblMstrTax.Location = New System.Drawing.Point(527, 155)
        Me.LblMstrTax.Name = "LblMstrTax"
        Me.LblMstrTax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblMstrTax.Size = New System.Drawing.Size(78, 17)
        Me.LblMstrTax.TabIndex = 258
        Me.LblMstrTax.Text = "Master Tax"
        Me.LblMstrTax.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Text88.AcceptsReturn = True
        Me.Text88.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text88.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text88.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text88.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text88.Location = New System.Drawing.Point(172, 44)
        Me.Text88.MaxLength = 0
        Me.Text88.Name = "Text88"
        Me.Text88.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text88.Size = New System.Drawing.Size(25, 20)
        Me.Text88.TabIndex = 247
        Me.Text88.Text = " "
        Me.Text88.Visible = False
        Me.Text71.AcceptsReturn = True
        Me.Text71.BackColor = System.Drawing.SystemColors.Window
        Me.Text71.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text71.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text71.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text71.Location = New System.Drawing.Point(268, 17)
        Me.Text71.MaxLength = 0
        Me.Text71.Name = "Text71"
        Me.Text71.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text71.Size = New System.Drawing.Size(21, 20)
        Me.Text71.TabIndex = 196
        Me.Text71.TabStop = False
        Me.Text71.Visible = False
        Me.Text67.AcceptsReturn = True
        Me.Text67.BackColor = System.Drawing.SystemColors.Window
        Me.Text67.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text67.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text67.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text67.Location = New System.Drawing.Point(11, 116)
        Me.Text67.MaxLength = 0
        Me.Text67.Name = "Text67"
        Me.Text67.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text67.Size = New System.Drawing.Size(25, 20)
        Me.Text67.TabIndex = 191
        Me.Text67.TabStop = False
        Me.Text67.Visible = False
        Me._Label82_4.BackColor = System.Drawing.Color.Transparent
        Me._Label82_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label82_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label82_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Label82_4.Location = New System.Drawing.Point(393, 107)
        Me._Label82_4.Name = "_Label82_4"
        Me._Label82_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label82_4.Size = New System.Drawing.Size(93, 17)
        Me._Label82_4.TabIndex = 254
        Me._Label82_4.Text = "Out Remarks"
        Me._Label82_3.BackColor = System.Drawing.Color.Transparent
        Me._Label82_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label82_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label82_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Label82_3.Location = New System.Drawing.Point(7, 95)
        Me._Label82_3.Name = "_Label82_3"
        Me._Label82_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label82_3.Size = New System.Drawing.Size(63, 17)
        Me._Label82_3.TabIndex = 253
        Me._Label82_3.Text = "Remarks"
        Me._Label82_2.BackColor = System.Drawing.Color.Transparent
        Me._Label82_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label82_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label82_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Label82_2.Location = New System.Drawing.Point(597, 84)
        Me._Label82_2.Name = "_Label82_2"
        Me._Label82_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label82_2.Size = New System.Drawing.Size(74, 17)
        Me._Label82_2.TabIndex = 251
        Me._Label82_2.Text = "Out Date"
        Me._Label82_1.BackColor = System.Drawing.Color.Transparent
        Me._Label82_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label82_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label82_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Label82_1.Location = New System.Drawing.Point(392, 130)
        Me._Label82_1.Name = "_Label82_1"
        Me._Label82_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label82_1.Size = New System.Drawing.Size(96, 17)
        Me._Label82_1.TabIndex = 246
        Me._Label82_1.Text = "Balence Qty"
        Me.Label97.BackColor = System.Drawing.Color.Transparent
        Me.Label97.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label97.Font = New System.Drawing.Font("Courier New", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label97.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label97.Location = New System.Drawing.Point(672, 148)
        Me.Label97.Name = "Label97"
        Me.Label97.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label97.Size = New System.Drawing.Size(90, 17)
        Me.Label97.TabIndex = 243
        Me.Label97.Text = "0"
        Me.Label97.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label97.Visible = False
        Me.Label96.BackColor = System.Drawing.Color.Transparent
        Me.Label96.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label96.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label96.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label96.Location = New System.Drawing.Point(597, 130)
        Me.Label96.Name = "Label96"
        Me.Label96.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label96.Size = New System.Drawing.Size(81, 17)
        Me.Label96.TabIndex = 241
        Me.Label96.Text = "Total Fix Rt"
        Me.Label86.BackColor = System.Drawing.Color.Transparent
        Me.Label86.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label86.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label86.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label86.Location = New System.Drawing.Point(6, 142)
        Me.Label86.Name = "Label86"
        Me.Label86.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label86.Size = New System.Drawing.Size(64, 20)
        Me.Label86.TabIndex = 230
        Me.Label86.Text = "Billing On"
        Me._Label82_0.BackColor = System.Drawing.Color.Transparent
        Me._Label82_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label82_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label82_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Label82_0.Location = New System.Drawing.Point(393, 84)
        Me._Label82_0.Name = "_Label82_0"
        Me._Label82_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label82_0.Size = New System.Drawing.Size(97, 17)
        Me._Label82_0.TabIndex = 225
        Me._Label82_0.Text = "Rpl Out No"
        Me.Label47.BackColor = System.Drawing.Color.Transparent
        Me.Label47.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label47.Location = New System.Drawing.Point(393, 57)
        Me.Label47.Name = "Label47"
        Me.Label47.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label47.Size = New System.Drawing.Size(98, 17)
        Me.Label47.TabIndex = 147
        Me.Label47.Text = "Ref No. && Date"
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        Me.Label46.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label46.Location = New System.Drawing.Point(595, 38)
        Me.Label46.Name = "Label46"
        Me.Label46.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label46.Size = New System.Drawing.Size(79, 17)
        Me.Label46.TabIndex = 146
        Me.Label46.Text = "Claim Date"
        Me.Label45.BackColor = System.Drawing.Color.Transparent
        Me.Label45.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label45.Location = New System.Drawing.Point(395, 35)
        Me.Label45.Name = "Label45"
        Me.Label45.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label45.Size = New System.Drawing.Size(93, 17)
        Me.Label45.TabIndex = 145
        Me.Label45.Text = "No. Of Cases"
        Me.Label44.BackColor = System.Drawing.Color.Transparent
        Me.Label44.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label44.Location = New System.Drawing.Point(224, 69)
        Me.Label44.Name = "Label44"
        Me.Label44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label44.Size = New System.Drawing.Size(69, 17)
        Me.Label44.TabIndex = 144
        Me.Label44.Text = "Pvt. Mark"
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label43.Location = New System.Drawing.Point(4, 68)
        Me.Label43.Name = "Label43"
        Me.Label43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label43.Size = New System.Drawing.Size(66, 17)
        Me.Label43.TabIndex = 143
        Me.Label43.Text = "Transport"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label42.Location = New System.Drawing.Point(597, 13)
        Me.Label42.Name = "Label42"
        Me.Label42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label42.Size = New System.Drawing.Size(69, 17)
        Me.Label42.TabIndex = 142
        Me.Label42.Text = "LR. Date "
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label5.Location = New System.Drawing.Point(7, 41)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(61, 17)
        Me.Label5.TabIndex = 141
        Me.Label5.Text = "Party"
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label4.Location = New System.Drawing.Point(220, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(61, 17)
        Me.Label4.TabIndex = 140
        Me.Label4.Text = " In Date"
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label3.Location = New System.Drawing.Point(6, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(61, 17)
        Me.Label3.TabIndex = 139
        Me.Label3.Text = " In No."
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label41.Location = New System.Drawing.Point(396, 11)
        Me.Label41.Name = "Label41"
        Me.Label41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label41.Size = New System.Drawing.Size(93, 17)
        Me.Label41.TabIndex = 138
        Me.Label41.Text = "LR. No. "
        Me.Frame2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame2.Controls.Add(TextBox1)
        Me.Frame2.Controls.Add(Command16)
        Me.Frame2.Controls.Add(Command15)
        Me.Frame2.Controls.Add(Command5)
        Me.Frame2.Controls.Add(Text76)
        Me.Frame2.Controls.Add(Check9)
        Me.Frame2.Controls.Add(Check8)
        Me.Frame2.Controls.Add(Text75)
        Me.Frame2.Controls.Add(Text72)
        Me.Frame2.Controls.Add(Text70)
        Me.Frame2.Controls.Add(Text41)
        Me.Frame2.Controls.Add(Text22)
        Me.Frame2.Controls.Add(Text29)
        Me.Frame2.Controls.Add(Text28)
        Me.Frame2.Controls.Add(Text24)
        Me.Frame2.Controls.Add(Text10)
        Me.Frame2.Controls.Add(Text11)
        Me.Frame2.Controls.Add(Text7)
        Me.Frame2.Controls.Add(Text8)
        Me.Frame2.Controls.Add(Text9)
        Me.Frame2.Controls.Add(Text5)
        Me.Frame2.Controls.Add(Text38)
        Me.Frame2.Controls.Add(Command4)
        Me.Frame2.Controls.Add(Text6)
        Me.Frame2.Controls.Add(Text4)
        Me.Frame2.Controls.Add(Text2)
        Me.Frame2.Controls.Add(Text43)
        Me.Frame2.Controls.Add(MaskEdBox2)
        Me.Frame2.Controls.Add(Label84)
        Me.Frame2.Controls.Add(PACK2)
        Me.Frame2.Controls.Add(PACK1)
        Me.Frame2.Controls.Add(IRATE)
        Me.Frame2.Controls.Add(TRATE)
        Me.Frame2.Controls.Add(SRATE)
        Me.Frame2.Controls.Add(PRATE)
        Me.Frame2.Controls.Add(MRP)
        Me.Frame2.Controls.Add(Label10)
        Me.Frame2.Controls.Add(Label13)
        Me.Frame2.Controls.Add(Label16)
        Me.Frame2.Controls.Add(Label36)
        Me.Frame2.Controls.Add(Label35)
        Me.Frame2.Controls.Add(Label30)
        Me.Frame2.Controls.Add(Label12)
        Me.Frame2.Controls.Add(Label14)
        Me.Frame2.Controls.Add(Label9)
        Me.Frame2.Controls.Add(Label11)
        Me.Frame2.Controls.Add(Label7)
        Me.Frame2.Controls.Add(Label34)
        Me.Frame2.Controls.Add(Label15)
        Me.Frame2.Controls.Add(Label8)
        Me.Frame2.Controls.Add(Label6)
        Me.Frame2.Controls.Add(Label2)
        Me.Frame2.Controls.Add(Label1)
        Me.Frame2.Location = New System.Drawing.Point(8, 171)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(806, 99)
        Me.Frame2.TabIndex = 1
        Me.Frame2.TabStop = False
        Me.TextBox1.AcceptsReturn = True
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox1.Location = New System.Drawing.Point(384, 52)
        Me.TextBox1.MaxLength = 0
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox1.Size = New System.Drawing.Size(17, 20)
        Me.TextBox1.TabIndex = 229
        Me.TextBox1.Text = " "
        Me.TextBox1.Visible = False
        Me.Check9.BackColor = System.Drawing.SystemColors.Control
        Me.Check9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check9.Location = New System.Drawing.Point(552, 109)
        Me.Check9.Name = "Check9"
        Me.Check9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check9.Size = New System.Drawing.Size(77, 16)
        Me.Check9.TabIndex = 222
        Me.Check9.TabStop = False
        Me.Check9.Text = "Check9"
        Me.Check9.UseVisualStyleBackColor = False
        Me.Check9.Visible = False
        Me.Check8.BackColor = System.Drawing.SystemColors.Control
        Me.Check8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check8.Location = New System.Drawing.Point(472, 109)
        Me.Check8.Name = "Check8"
        Me.Check8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check8.Size = New System.Drawing.Size(73, 17)
        Me.Check8.TabIndex = 221
        Me.Check8.TabStop = False
        Me.Check8.Text = "Check8"
        Me.Check8.UseVisualStyleBackColor = False
        Me.Check8.Visible = False
        Me.Text75.AcceptsReturn = True
        Me.Text75.BackColor = System.Drawing.SystemColors.Window
        Me.Text75.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text75.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text75.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text75.Location = New System.Drawing.Point(624, 125)
        Me.Text75.MaxLength = 0
        Me.Text75.Name = "Text75"
        Me.Text75.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text75.Size = New System.Drawing.Size(61, 20)
        Me.Text75.TabIndex = 212
        Me.Text75.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Text72.AcceptsReturn = True
        Me.Text72.BackColor = System.Drawing.SystemColors.Window
        Me.Text72.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text72.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text72.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text72.Location = New System.Drawing.Point(692, 49)
        Me.Text72.MaxLength = 0
        Me.Text72.Name = "Text72"
        Me.Text72.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text72.Size = New System.Drawing.Size(17, 20)
        Me.Text72.TabIndex = 197
        Me.Text72.TabStop = False
        Me.Text72.Visible = False
        Me.Text70.AcceptsReturn = True
        Me.Text70.BackColor = System.Drawing.SystemColors.Window
        Me.Text70.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text70.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text70.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text70.Location = New System.Drawing.Point(256, 9)
        Me.Text70.MaxLength = 0
        Me.Text70.Name = "Text70"
        Me.Text70.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text70.Size = New System.Drawing.Size(21, 20)
        Me.Text70.TabIndex = 195
        Me.Text70.TabStop = False
        Me.Text70.Visible = False
        Me.Label84.BackColor = System.Drawing.Color.Transparent
        Me.Label84.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label84.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label84.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label84.Location = New System.Drawing.Point(384, 13)
        Me.Label84.Name = "Label84"
        Me.Label84.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label84.Size = New System.Drawing.Size(69, 17)
        Me.Label84.TabIndex = 228
        Me.Label84.Text = "Packing"
        Me.PACK2.BackColor = System.Drawing.SystemColors.Control
        Me.PACK2.Cursor = System.Windows.Forms.Cursors.Default
        Me.PACK2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PACK2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PACK2.Location = New System.Drawing.Point(400, 117)
        Me.PACK2.Name = "PACK2"
        Me.PACK2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PACK2.Size = New System.Drawing.Size(49, 17)
        Me.PACK2.TabIndex = 220
        Me.PACK2.Text = "PACK2"
        Me.PACK1.BackColor = System.Drawing.SystemColors.Control
        Me.PACK1.Cursor = System.Windows.Forms.Cursors.Default
        Me.PACK1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PACK1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PACK1.Location = New System.Drawing.Point(344, 117)
        Me.PACK1.Name = "PACK1"
        Me.PACK1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PACK1.Size = New System.Drawing.Size(49, 17)
        Me.PACK1.TabIndex = 219
        Me.PACK1.Text = "PACK1"
        Me.IRATE.BackColor = System.Drawing.SystemColors.Control
        Me.IRATE.Cursor = System.Windows.Forms.Cursors.Default
        Me.IRATE.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IRATE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IRATE.Location = New System.Drawing.Point(260, 117)
        Me.IRATE.Name = "IRATE"
        Me.IRATE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.IRATE.Size = New System.Drawing.Size(49, 17)
        Me.IRATE.TabIndex = 217
        Me.IRATE.Text = "IRATE"
        Me.TRATE.BackColor = System.Drawing.SystemColors.Control
        Me.TRATE.Cursor = System.Windows.Forms.Cursors.Default
        Me.TRATE.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TRATE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TRATE.Location = New System.Drawing.Point(208, 117)
        Me.TRATE.Name = "TRATE"
        Me.TRATE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TRATE.Size = New System.Drawing.Size(49, 17)
        Me.TRATE.TabIndex = 216
        Me.TRATE.Text = "TRATE"
        Me.SRATE.BackColor = System.Drawing.SystemColors.Control
        Me.SRATE.Cursor = System.Windows.Forms.Cursors.Default
        Me.SRATE.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SRATE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SRATE.Location = New System.Drawing.Point(156, 117)
        Me.SRATE.Name = "SRATE"
        Me.SRATE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SRATE.Size = New System.Drawing.Size(49, 17)
        Me.SRATE.TabIndex = 215
        Me.SRATE.Text = "SRATE"
        Me.PRATE.BackColor = System.Drawing.SystemColors.Control
        Me.PRATE.Cursor = System.Windows.Forms.Cursors.Default
        Me.PRATE.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PRATE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PRATE.Location = New System.Drawing.Point(104, 117)
        Me.PRATE.Name = "PRATE"
        Me.PRATE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PRATE.Size = New System.Drawing.Size(49, 17)
        Me.PRATE.TabIndex = 214
        Me.PRATE.Text = "PRATE"
        Me.MRP.BackColor = System.Drawing.SystemColors.Control
        Me.MRP.Cursor = System.Windows.Forms.Cursors.Default
        Me.MRP.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MRP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MRP.Location = New System.Drawing.Point(52, 117)
        Me.MRP.Name = "MRP"
        Me.MRP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MRP.Size = New System.Drawing.Size(49, 17)
        Me.MRP.TabIndex = 213
        Me.MRP.Text = "MRP"
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label10.Location = New System.Drawing.Point(4, 53)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(64, 17)
        Me.Label10.TabIndex = 136
        Me.Label10.Text = "Curr Rate"
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label13.Location = New System.Drawing.Point(605, 53)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(108, 17)
        Me.Label13.TabIndex = 135
        Me.Label13.Text = "Godown"
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label16.Location = New System.Drawing.Point(68, 53)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(100, 17)
        Me.Label16.TabIndex = 134
        Me.Label16.Text = "      Amount"
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label36.Location = New System.Drawing.Point(288, 53)
        Me.Label36.Name = "Label36"
        Me.Label36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label36.Size = New System.Drawing.Size(61, 17)
        Me.Label36.TabIndex = 133
        Me.Label36.Text = "Discount"
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label35.Location = New System.Drawing.Point(437, 53)
        Me.Label35.Name = "Label35"
        Me.Label35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label35.Size = New System.Drawing.Size(61, 17)
        Me.Label35.TabIndex = 132
        Me.Label35.Text = "Tax Amt"
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label30.Location = New System.Drawing.Point(356, 53)
        Me.Label30.Name = "Label30"
        Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label30.Size = New System.Drawing.Size(70, 17)
        Me.Label30.TabIndex = 131
        Me.Label30.Text = "Tax Plan"
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label12.Location = New System.Drawing.Point(505, 53)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(93, 17)
        Me.Label12.TabIndex = 130
        Me.Label12.Text = "Batch to Print"
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label14.Location = New System.Drawing.Point(240, 53)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(48, 17)
        Me.Label14.TabIndex = 129
        Me.Label14.Text = "Dis%"
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label9.Location = New System.Drawing.Point(632, 13)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(47, 17)
        Me.Label9.TabIndex = 128
        Me.Label9.Text = "Free"
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label11.Location = New System.Drawing.Point(680, 13)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(59, 17)
        Me.Label11.TabIndex = 127
        Me.Label11.Text = "Scheme"
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label7.Location = New System.Drawing.Point(176, 53)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(57, 17)
        Me.Label7.TabIndex = 126
        Me.Label7.Text = "Inv Rate"
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label34.Location = New System.Drawing.Point(4, 12)
        Me.Label34.Name = "Label34"
        Me.Label34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label34.Size = New System.Drawing.Size(105, 17)
        Me.Label34.TabIndex = 125
        Me.Label34.Text = "Status"
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label15.Location = New System.Drawing.Point(456, 13)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(70, 17)
        Me.Label15.TabIndex = 124
        Me.Label15.Text = "Exp Date"
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label8.Location = New System.Drawing.Point(584, 13)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(46, 17)
        Me.Label8.TabIndex = 123
        Me.Label8.Text = "Qty"
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label6.Location = New System.Drawing.Point(524, 13)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(59, 17)
        Me.Label6.TabIndex = 122
        Me.Label6.Text = "M.R.P."
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label2.Location = New System.Drawing.Point(287, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(69, 17)
        Me.Label2.TabIndex = 121
        Me.Label2.Text = "Batch No"
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1.Location = New System.Drawing.Point(112, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(85, 17)
        Me.Label1.TabIndex = 120
        Me.Label1.Text = "Description"
        Me.Frame4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame4.Controls.Add(Frame15)
        Me.Frame4.Controls.Add(PmsUCMultiUnit1)
        Me.Frame4.Controls.Add(MSHFlexGrid1)
        Me.Frame4.Location = New System.Drawing.Point(12, 262)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(827, 105)
        Me.Frame4.TabIndex = 2
        Me.Frame4.TabStop = False
        Me.Frame15.Controls.Add(Me.txtPrdDisc)
        Me.Frame15.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.Frame15.Location = New System.Drawing.Point(485, 27)
        Me.Frame15.Name = "Frame15"
        Me.Frame15.Size = New System.Drawing.Size(172, 63)
        Me.Frame15.TabIndex = 120
        Me.Frame15.TabStop = False
        Me.Frame15.Text = "Product Description"
        Me.Frame15.Visible = False
        Me.txtPrdDisc.AcceptsReturn = True
        Me.txtPrdDisc.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.txtPrdDisc.Location = New System.Drawing.Point(7, 16)
        Me.txtPrdDisc.Multiline = True
        Me.txtPrdDisc.Name = "txtPrdDisc"
        Me.txtPrdDisc.Size = New System.Drawing.Size(158, 40)
        Me.txtPrdDisc.TabIndex = 119
        Me.PmsUCMultiUnit1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PmsUCMultiUnit1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PmsUCMultiUnit1.Location = New System.Drawing.Point(5, -253)
        Me.PmsUCMultiUnit1.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.PmsUCMultiUnit1.Name = "DorlelioUCMultiUnit1"
        Me.PmsUCMultiUnit1.Size = New System.Drawing.Size(460, 110)
        Me.PmsUCMultiUnit1.TabIndex = 26
        Me.PmsUCMultiUnit1.Visible = False
        Me.MSHFlexGrid1.DataSource = Nothing
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(1, 13)
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.OcxState = CType(resources.GetObject("MSHFlexGrid1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(777, 89)
        Me.MSHFlexGrid1.TabIndex = 118
        Me.Picture2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Picture2.Controls.Add(Me.lblTotalqty)
        Me.Picture2.Controls.Add(Me.Label95)
        Me.Picture2.Controls.Add(Me.Label26)
        Me.Picture2.Controls.Add(Me.Label27)
        Me.Picture2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture2.Location = New System.Drawing.Point(16, 366)
        Me.Picture2.Name = "Picture2"
        Me.Picture2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture2.Size = New System.Drawing.Size(798, 13)
        Me.Picture2.TabIndex = 114
        Me.lblTotalqty.BackColor = System.Drawing.Color.Transparent
        Me.lblTotalqty.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotalqty.Font = New System.Drawing.Font("Courier New", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalqty.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblTotalqty.Location = New System.Drawing.Point(682, -1)
        Me.lblTotalqty.Name = "lblTotalqty"
        Me.lblTotalqty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotalqty.Size = New System.Drawing.Size(75, 17)
        Me.lblTotalqty.TabIndex = 237
        Me.lblTotalqty.Text = "0"
        Me.lblTotalqty.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblTotalqty.Visible = False
        Me.Label95.BackColor = System.Drawing.Color.Transparent
        Me.Label95.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label95.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label95.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label95.Location = New System.Drawing.Point(552, -2)
        Me.Label95.Name = "Label95"
        Me.Label95.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label95.Size = New System.Drawing.Size(154, 19)
        Me.Label95.TabIndex = 236
        Me.Label95.Text = "Total Bal Qty:"
        Me.Label95.Visible = False
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.Font = New System.Drawing.Font("Courier New", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label26.Location = New System.Drawing.Point(4, 1)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(130, 17)
        Me.Label26.TabIndex = 116
        Me.Label26.Text = "No. Of Items: "
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.Font = New System.Drawing.Font("Courier New", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label27.Location = New System.Drawing.Point(136, 1)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(45, 17)
        Me.Label27.TabIndex = 115
        Me.Label27.Text = "0"
        Me.Frame5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame5.Controls.Add(Check7)
        Me.Frame5.Controls.Add(Text20)
        Me.Frame5.Controls.Add(Text19)
        Me.Frame5.Controls.Add(Text18)
        Me.Frame5.Controls.Add(Text17)
        Me.Frame5.Controls.Add(Text16)
        Me.Frame5.Controls.Add(Text15)
        Me.Frame5.Controls.Add(Text14)
        Me.Frame5.Controls.Add(Text13)
        Me.Frame5.Controls.Add(Text12)
        Me.Frame5.Controls.Add(Label24)
        Me.Frame5.Controls.Add(Label25)
        Me.Frame5.Controls.Add(Label19)
        Me.Frame5.Controls.Add(Label18)
        Me.Frame5.Controls.Add(Label20)
        Me.Frame5.Controls.Add(Label21)
        Me.Frame5.Controls.Add(Label22)
        Me.Frame5.Controls.Add(Label23)
        Me.Frame5.Controls.Add(Label17)
        Me.Frame5.Location = New System.Drawing.Point(9, 384)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(802, 57)
        Me.Frame5.TabIndex = 3
        Me.Frame5.TabStop = False
        Me.Check7.BackColor = System.Drawing.SystemColors.Control
        Me.Check7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check7.Location = New System.Drawing.Point(340, 101)
        Me.Check7.Name = "Check7"
        Me.Check7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check7.Size = New System.Drawing.Size(121, 17)
        Me.Check7.TabIndex = 218
        Me.Check7.TabStop = False
        Me.Check7.Text = "Check7"
        Me.Check7.UseVisualStyleBackColor = False
        Me.Check7.Visible = False
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label24.Location = New System.Drawing.Point(264, 13)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(89, 17)
        Me.Label24.TabIndex = 113
        Me.Label24.Text = "Cash Disc On"
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label25.Location = New System.Drawing.Point(352, 13)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(85, 17)
        Me.Label25.TabIndex = 112
        Me.Label25.Text = "Cash Disc%"
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label19.Location = New System.Drawing.Point(173, 13)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(95, 17)
        Me.Label19.TabIndex = 111
        Me.Label19.Text = "Prod Discount"
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label18.Location = New System.Drawing.Point(96, 13)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(77, 17)
        Me.Label18.TabIndex = 110
        Me.Label18.Text = "Prod Tax"
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label20.Location = New System.Drawing.Point(433, 13)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(94, 17)
        Me.Label20.TabIndex = 109
        Me.Label20.Text = "Cash Discount"
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label21.Location = New System.Drawing.Point(528, 13)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(73, 17)
        Me.Label21.TabIndex = 108
        Me.Label21.Text = "Other Adj."
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label22.Location = New System.Drawing.Point(600, 13)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(88, 17)
        Me.Label22.TabIndex = 107
        Me.Label22.Text = "Rounded Off"
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label23.Location = New System.Drawing.Point(688, 13)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(85, 17)
        Me.Label23.TabIndex = 106
        Me.Label23.Text = "Gross"
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label17.Location = New System.Drawing.Point(4, 13)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(81, 14)
        Me.Label17.TabIndex = 105
        Me.Label17.Text = "Total"
        Me.Frame3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame3.CausesValidation = False
        Me.Frame3.Controls.Add(Command1)
        Me.Frame3.Controls.Add(Button1)
        Me.Frame3.Controls.Add(Command3)
        Me.Frame3.Controls.Add(Command2)
        Me.Frame3.Controls.Add(Command7)
        Me.Frame3.Location = New System.Drawing.Point(9, 438)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(805, 38)
        Me.Frame3.TabIndex = 4
        Me.Frame3.TabStop = False
        Me._SSTab1_TabPage1.Controls.Add(Picture3)
        Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
        Me._SSTab1_TabPage1.Size = New System.Drawing.Size(790, 499)
        Me._SSTab1_TabPage1.TabIndex = 1
        Me._SSTab1_TabPage1.Text = "REPLACE OUT"
        Me.Picture3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Picture3.Controls.Add(Frame11)
    End Sub
#End Region
End Class
