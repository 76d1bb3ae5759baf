Partial Class Form3
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Me.MSComm1 = New AxMSCommLib.AxMSComm
        Me.MSComm1.Location = New System.Drawing.Point(1240, 680)
        Me.MSComm1.Name = "MSComm1"
        Me.Controls.Add(Me.MSComm1)
        '
        '_LabelShow_7
        '
        Me._LabelShow_7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._LabelShow_7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LabelShow.SetIndex(Me._LabelShow_7, CType(7, Short))
        Me._LabelShow_7.Location = New System.Drawing.Point(800, 69)
        Me._LabelShow_7.Name = "_LabelShow_7"
        Me._LabelShow_7.Size = New System.Drawing.Size(97, 18)
        Me._LabelShow_7.TabIndex = 195
        Me._LabelShow_7.Text = "Amount"
        '
        '_LabelShow_6
        '
        Me._LabelShow_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LabelShow_6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._LabelShow_6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._LabelShow_6.Location = New System.Drawing.Point(696, 69)
        Me._LabelShow_6.Name = "_LabelShow_6"
        Me._LabelShow_6.Size = New System.Drawing.Size(50, 18)
        Me._LabelShow_6.TabIndex = 196
        Me._LabelShow_6.Text = "Repl."
        Me.LabelShow.SetIndex(Me._LabelShow_6, CType(6, Short))
        '
        '_LabelShow_4
        '
        Me._LabelShow_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LabelShow_4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._LabelShow_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._LabelShow_4.Location = New System.Drawing.Point(557, 69)
        Me._LabelShow_4.Name = "_LabelShow_4"
        Me._LabelShow_4.Size = New System.Drawing.Size(80, 18)
        Me._LabelShow_4.TabIndex = 197
        Me._LabelShow_4.Text = "Qty"
        Me.LabelShow.SetIndex(Me._LabelShow_4, CType(4, Short))
        '
        '_LabelShow_3
        '
        Me._LabelShow_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LabelShow_3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._LabelShow_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._LabelShow_3.Location = New System.Drawing.Point(385, 69)
        Me._LabelShow_3.Name = "_LabelShow_3"
        Me._LabelShow_3.Size = New System.Drawing.Size(86, 18)
        Me._LabelShow_3.TabIndex = 198
        Me._LabelShow_3.Text = "Expiry"
        Me.LabelShow.SetIndex(Me._LabelShow_3, CType(3, Short))
        '
        '_LabelShow_2
        '
        Me._LabelShow_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LabelShow_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._LabelShow_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._LabelShow_2.Location = New System.Drawing.Point(306, 69)
        Me._LabelShow_2.Name = "_LabelShow_2"
        Me._LabelShow_2.Size = New System.Drawing.Size(77, 18)
        Me._LabelShow_2.TabIndex = 199
        Me._LabelShow_2.Text = "Batch"
        Me.LabelShow.SetIndex(Me._LabelShow_2, CType(2, Short))
        '
        'Label49
        '
        Me.Label49.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.Location = New System.Drawing.Point(306, 224)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(165, 18)
        Me.Label49.TabIndex = 200
        Me.Label49.Text = ""
        '
        'Label31
        '
        Me.Label31.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(401, 342)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(55, 15)
        Me.Label31.TabIndex = 201
        Me.Label31.Text = "Dis(Amt)"
        Me.Label31.Visible = False
        '
        'Label30
        '
        Me.Label30.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(4, 224)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(70, 18)
        Me.Label30.TabIndex = 202
        Me.Label30.Text = ""
        Me.Label30.Visible = False
        '
        'Label64
        '
        Me.Label64.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.Location = New System.Drawing.Point(76, 224)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(70, 18)
        Me.Label64.TabIndex = 203
        Me.Label64.Text = ""
        Me.Label64.Visible = False
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(150, 224)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(72, 16)
        Me.Label14.TabIndex = 204
        Me.Label14.Text = ""
        Me.Label14.Visible = False
        '
        'Label69
        '
        Me.Label69.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.Location = New System.Drawing.Point(476, 224)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(120, 18)
        Me.Label69.TabIndex = 205
        Me.Label69.Text = "Box(Unit)"
        '
        'Label87
        '
        Me.Label87.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.Location = New System.Drawing.Point(598, 224)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(60, 18)
        Me.Label87.TabIndex = 206
        Me.Label87.Text = "Company"
        Me.Label87.Visible = False
        '
        'Label84
        '
        Me.Label84.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label84.Location = New System.Drawing.Point(660, 224)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(60, 18)
        Me.Label84.TabIndex = 207
        Me.Label84.Text = "Margin%"
        Me.Label84.Visible = False
        '
        'Label33
        '
        Me.Label33.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(722, 224)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(50, 18)
        Me.Label33.TabIndex = 208
        Me.Label33.Text = ""
        Me.Label33.Visible = False
        '
        'Label29
        '
        Me.Label29.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(774, 224)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(50, 18)
        Me.Label29.TabIndex = 209
        Me.Label29.Text = ""
        Me.Label29.Visible = False
        '
        'Label47
        '
        Me.Label47.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(5, 342)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(43, 15)
        Me.Label47.TabIndex = 210
        Me.Label47.Text = "B Print"
        Me.Label47.Visible = False
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(880, 296)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(17, 16)
        Me.Label9.TabIndex = 211
        Me.Label9.Text = "%"
        Me.Label9.Visible = False
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(826, 342)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(53, 16)
        Me.Label23.TabIndex = 212
        Me.Label23.Text = "Amount"
        Me.Label23.Visible = False
        '
        'Label39
        '
        Me.Label39.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(8, 327)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(33, 16)
        Me.Label39.TabIndex = 213
        Me.Label39.Text = "Disc."
        Me.Label39.Visible = False
        '
        'Shape4
        '
        Me.Shape4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Shape4.Location = New System.Drawing.Point(0, 107)
        Me.Shape4.Name = "Shape4"
        Me.Shape4.Size = New System.Drawing.Size(903, 1)
        Me.Shape4.TabIndex = 214
        '
        '_LabelShow_1
        '
        Me._LabelShow_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LabelShow_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._LabelShow_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._LabelShow_1.Location = New System.Drawing.Point(2, 69)
        Me._LabelShow_1.Name = "_LabelShow_1"
        Me._LabelShow_1.Size = New System.Drawing.Size(301, 18)
        Me._LabelShow_1.TabIndex = 215
        Me._LabelShow_1.Text = "Product"
        Me.LabelShow.SetIndex(Me._LabelShow_1, CType(1, Short))
        '
        'txtFakeFocus
        '
        Me.txtFakeFocus.AcceptsReturn = True
        Me.txtFakeFocus.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFakeFocus.Location = New System.Drawing.Point(903, -100)
        Me.txtFakeFocus.Name = "txtFakeFocus"
        Me.txtFakeFocus.Size = New System.Drawing.Size(1, 1)
        Me.txtFakeFocus.TabIndex = 216
        '
        'PmsSaleQuantityF2F3
        '
        Me.PmsSaleQuantityF2F3.Location = New System.Drawing.Point(788, 338)
        Me.PmsSaleQuantityF2F3.Name = "PmsSaleQuantityF2F3"
        Me.PmsSaleQuantityF2F3.Size = New System.Drawing.Size(454, 125)
        Me.PmsSaleQuantityF2F3.TabIndex = 217
        Me.PmsSaleQuantityF2F3.Visible = False
        '
        'Combo19
        '
        Me.Combo19.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo19.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo19.Location = New System.Drawing.Point(912, 80)
        Me.Combo19.Name = "Combo19"
        Me.Combo19.Size = New System.Drawing.Size(180, 24)
        Me.Combo19.TabIndex = 218
        Me.Combo19.Visible = False
        '
        '_FLX1_0
        '
        Me._FLX1_0.Location = New System.Drawing.Point(912, 108)
        Me._FLX1_0.Name = "_FLX1_0"
        Me._FLX1_0.Size = New System.Drawing.Size(370, 200)
        Me._FLX1_0.TabIndex = 219
        Me._FLX1_0.Visible = False
        Me.FLX1.SetIndex(Me._FLX1_0, CType(0, Short))
        '
        'topInvMenu
        '
        Me.topInvMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.ToolStripMenuItem3})
        Me.topInvMenu.Name = "topInvMenu"
        Me.topInvMenu.Size = New System.Drawing.Size(185, 70)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(184, 22)
        Me.ToolStripMenuItem1.Text = "Modify"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(184, 22)
        Me.ToolStripMenuItem2.Text = "Copy Items"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(184, 22)
        Me.ToolStripMenuItem3.Text = "Modify In New Wnd"
        '
        'FLX2
        '
        Me.FLX2.Location = New System.Drawing.Point(912, 108)
        Me.FLX2.Name = "FLX2"
        Me.FLX2.Size = New System.Drawing.Size(370, 200)
        Me.FLX2.TabIndex = 220
        Me.FLX2.Visible = False
        '
        '_FLX1_1
        '
        Me._FLX1_1.Location = New System.Drawing.Point(912, 310)
        Me._FLX1_1.Name = "_FLX1_1"
        Me._FLX1_1.Size = New System.Drawing.Size(370, 150)
        Me._FLX1_1.TabIndex = 221
        Me._FLX1_1.Visible = False
        Me.FLX1.SetIndex(Me._FLX1_1, CType(1, Short))
        '
        '_FLX1_2
        '
        Me._FLX1_2.Location = New System.Drawing.Point(912, 108)
        Me._FLX1_2.Name = "_FLX1_2"
        Me._FLX1_2.Size = New System.Drawing.Size(370, 200)
        Me._FLX1_2.TabIndex = 222
        Me._FLX1_2.Visible = False
        Me.FLX1.SetIndex(Me._FLX1_2, CType(2, Short))
        '
        '_FLX1_3
        '
        Me._FLX1_3.Location = New System.Drawing.Point(912, 310)
        Me._FLX1_3.Name = "_FLX1_3"
        Me._FLX1_3.Size = New System.Drawing.Size(370, 150)
        Me._FLX1_3.TabIndex = 223
        Me._FLX1_3.Visible = False
        Me.FLX1.SetIndex(Me._FLX1_3, CType(3, Short))
        '
        '_FLX1_5
        '
        Me._FLX1_5.Location = New System.Drawing.Point(912, 108)
        Me._FLX1_5.Name = "_FLX1_5"
        Me._FLX1_5.Size = New System.Drawing.Size(370, 200)
        Me._FLX1_5.TabIndex = 224
        Me._FLX1_5.Visible = False
        Me.FLX1.SetIndex(Me._FLX1_5, CType(5, Short))
        '
        'Frame9
        '
        Me.Frame9.BackColor = System.Drawing.SystemColors.Control
        Me.Frame9.Controls.Add(Me.Combo17)
        Me.Frame9.Controls.Add(Me.Command5)
        Me.Frame9.Controls.Add(Me.Label4)
        Me.Frame9.Controls.Add(Me.Text5)
        Me.Frame9.Controls.Add(Me.Label5)
        Me.Frame9.Controls.Add(Me.Text6)
        Me.Frame9.Controls.Add(Me.lblTime)
        Me.Frame9.Controls.Add(Me.txtTime)
        Me.Frame9.Controls.Add(Me.Text707)
        Me.Frame9.Controls.Add(Me.Text56)
        Me.Frame9.Controls.Add(Me.lblSno)
        Me.Frame9.Controls.Add(Me.txtTmpInv)
        Me.Frame9.Controls.Add(Me.ListBox1)
        Me.Frame9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame9.Location = New System.Drawing.Point(4, -6)
        Me.Frame9.Name = "Frame9"
        Me.Frame9.Size = New System.Drawing.Size(905, 36)
        Me.Frame9.TabIndex = 0
        '
        'txtTmpInv
        '
        Me.txtTmpInv.AcceptsReturn = True
        Me.txtTmpInv.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTmpInv.Location = New System.Drawing.Point(640, 10)
        Me.txtTmpInv.Name = "txtTmpInv"
        Me.txtTmpInv.Size = New System.Drawing.Size(60, 20)
        Me.txtTmpInv.TabIndex = 226
        Me.txtTmpInv.Visible = False
        '
        'ListBox1
        '
        Me.ListBox1.Location = New System.Drawing.Point(704, 10)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(20, 20)
        Me.ListBox1.TabIndex = 227
        Me.ListBox1.Visible = False
        '
        'lblSno
        '
        Me.lblSno.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSno.Location = New System.Drawing.Point(610, 12)
        Me.lblSno.Name = "lblSno"
        Me.lblSno.Size = New System.Drawing.Size(120, 18)
        Me.lblSno.TabIndex = 228
        Me.lblSno.Text = ""
        '
        'lblTime
        '
        Me.lblTime.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTime.Location = New System.Drawing.Point(345, 12)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(36, 18)
        Me.lblTime.TabIndex = 229
        Me.lblTime.Text = "Time"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(205, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 18)
        Me.Label5.TabIndex = 230
        Me.Label5.Text = "Date"
        '
        '_FLX1_6
        '
        Me._FLX1_6.Location = New System.Drawing.Point(912, 310)
        Me._FLX1_6.Name = "_FLX1_6"
        Me._FLX1_6.Size = New System.Drawing.Size(370, 150)
        Me._FLX1_6.TabIndex = 231
        Me._FLX1_6.Visible = False
        Me.FLX1.SetIndex(Me._FLX1_6, CType(6, Short))
        '
        '_FLX1_7
        '
        Me._FLX1_7.Location = New System.Drawing.Point(912, 310)
        Me._FLX1_7.Name = "_FLX1_7"
        Me._FLX1_7.Size = New System.Drawing.Size(370, 150)
        Me._FLX1_7.TabIndex = 232
        Me._FLX1_7.Visible = False
        Me.FLX1.SetIndex(Me._FLX1_7, CType(7, Short))
        '
        '_LabelShow_49
        '
        Me._LabelShow_49.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LabelShow_49.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._LabelShow_49.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._LabelShow_49.Location = New System.Drawing.Point(912, 8)
        Me._LabelShow_49.Name = "_LabelShow_49"
        Me._LabelShow_49.Size = New System.Drawing.Size(50, 20)
        Me._LabelShow_49.TabIndex = 233
        Me._LabelShow_49.Text = ""
        Me.LabelShow.SetIndex(Me._LabelShow_49, CType(49, Short))
        '
        '_LabelShow_38
        '
        Me._LabelShow_38.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LabelShow_38.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._LabelShow_38.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._LabelShow_38.Location = New System.Drawing.Point(964, 8)
        Me._LabelShow_38.Name = "_LabelShow_38"
        Me._LabelShow_38.Size = New System.Drawing.Size(60, 20)
        Me._LabelShow_38.TabIndex = 234
        Me._LabelShow_38.Text = ""
        Me._LabelShow_38.Visible = False
        Me.LabelShow.SetIndex(Me._LabelShow_38, CType(38, Short))
        '
        '_LabelShow_39
        '
        Me._LabelShow_39.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LabelShow_39.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._LabelShow_39.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._LabelShow_39.Location = New System.Drawing.Point(1026, 8)
        Me._LabelShow_39.Name = "_LabelShow_39"
        Me._LabelShow_39.Size = New System.Drawing.Size(58, 20)
        Me._LabelShow_39.TabIndex = 235
        Me._LabelShow_39.Text = ""
        Me._LabelShow_39.Visible = False
        Me.LabelShow.SetIndex(Me._LabelShow_39, CType(39, Short))
        '
        '_LabelShow_37
        '
        Me._LabelShow_37.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LabelShow_37.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._LabelShow_37.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._LabelShow_37.Location = New System.Drawing.Point(1086, 8)
        Me._LabelShow_37.Name = "_LabelShow_37"
        Me._LabelShow_37.Size = New System.Drawing.Size(60, 20)
        Me._LabelShow_37.TabIndex = 236
        Me._LabelShow_37.Text = ""
        Me._LabelShow_37.Visible = False
        Me.LabelShow.SetIndex(Me._LabelShow_37, CType(37, Short))
        '
        '_LabelShow_29
        '
        Me._LabelShow_29.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LabelShow_29.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._LabelShow_29.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._LabelShow_29.Location = New System.Drawing.Point(912, 30)
        Me._LabelShow_29.Name = "_LabelShow_29"
        Me._LabelShow_29.Size = New System.Drawing.Size(120, 20)
        Me._LabelShow_29.TabIndex = 237
        Me._LabelShow_29.Text = "Items:0"
        Me.LabelShow.SetIndex(Me._LabelShow_29, CType(29, Short))
        '
        '_LabelShow_27
        '
        Me._LabelShow_27.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LabelShow_27.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._LabelShow_27.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._LabelShow_27.Location = New System.Drawing.Point(1034, 30)
        Me._LabelShow_27.Name = "_LabelShow_27"
        Me._LabelShow_27.Size = New System.Drawing.Size(120, 20)
        Me._LabelShow_27.TabIndex = 238
        Me._LabelShow_27.Text = ""
        Me._LabelShow_27.Visible = False
        Me.LabelShow.SetIndex(Me._LabelShow_27, CType(27, Short))
        '
        '_LabelShow_19
        '
        Me._LabelShow_19.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LabelShow_19.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._LabelShow_19.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._LabelShow_19.Location = New System.Drawing.Point(912, 52)
        Me._LabelShow_19.Name = "_LabelShow_19"
        Me._LabelShow_19.Size = New System.Drawing.Size(90, 20)
        Me._LabelShow_19.TabIndex = 239
        Me._LabelShow_19.Text = "Cur. Rate"
        Me.LabelShow.SetIndex(Me._LabelShow_19, CType(19, Short))
        '
        'lblPackConversion
        '
        Me.lblPackConversion.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPackConversion.Location = New System.Drawing.Point(3, 705)
        Me.lblPackConversion.Name = "lblPackConversion"
        Me.lblPackConversion.Size = New System.Drawing.Size(94, 15)
        Me.lblPackConversion.TabIndex = 240
        Me.lblPackConversion.Text = "0"
        Me.lblPackConversion.Visible = False
        '
        'Label333
        '
        Me.Label333.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label333.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label333.Location = New System.Drawing.Point(320, 476)
        Me.Label333.Name = "Label333"
        Me.Label333.Size = New System.Drawing.Size(280, 60)
        Me.Label333.TabIndex = 241
        Me.Label333.Text = ""
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(912, 472)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(200, 24)
        Me.Label22.TabIndex = 242
        Me.Label22.Text = ""
        Me.Label22.Visible = False
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label19.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(4, 476)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(310, 60)
        Me.Label19.TabIndex = 243
        Me.Label19.Text = ""
        '
        '_lblCurRate_19
        '
        Me._lblCurRate_19.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblCurRate_19.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblCurRate.SetIndex(Me._lblCurRate_19, CType(19, Short))
        Me._lblCurRate_19.Location = New System.Drawing.Point(1004, 52)
        Me._lblCurRate_19.Name = "_lblCurRate_19"
        Me._lblCurRate_19.Size = New System.Drawing.Size(80, 20)
        Me._lblCurRate_19.TabIndex = 244
        Me._lblCurRate_19.Text = "0.00"
        '
        'lblScheme1
        '
        Me.lblScheme1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScheme1.Location = New System.Drawing.Point(912, 74)
        Me.lblScheme1.Name = "lblScheme1"
        Me.lblScheme1.Size = New System.Drawing.Size(180, 18)
        Me.lblScheme1.TabIndex = 245
        Me.lblScheme1.Text = ""
        Me.lblScheme1.Visible = False
        '
        'lblGeneralDiscount
        '
        Me.lblGeneralDiscount.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGeneralDiscount.Location = New System.Drawing.Point(1094, 74)
        Me.lblGeneralDiscount.Name = "lblGeneralDiscount"
        Me.lblGeneralDiscount.Size = New System.Drawing.Size(70, 15)
        Me.lblGeneralDiscount.TabIndex = 246
        Me.lblGeneralDiscount.Text = ""
        Me.lblGeneralDiscount.Visible = False
        '
        '_LabelShow_0
        '
        Me._LabelShow_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LabelShow_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._LabelShow_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._LabelShow_0.Location = New System.Drawing.Point(1166, 8)
        Me._LabelShow_0.Name = "_LabelShow_0"
        Me._LabelShow_0.Size = New System.Drawing.Size(110, 20)
        Me._LabelShow_0.TabIndex = 247
        Me._LabelShow_0.Text = ""
        Me._LabelShow_0.Visible = False
        Me.LabelShow.SetIndex(Me._LabelShow_0, CType(0, Short))
        '
        'Label34
        '
        Me.Label34.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(1114, 472)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(161, 23)
        Me.Label34.TabIndex = 248
        Me.Label34.Text = ""
        Me.Label34.Visible = False
        '
        'LabelAdj
        '
        Me.LabelAdj.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAdj.Location = New System.Drawing.Point(1166, 52)
        Me.LabelAdj.Name = "LabelAdj"
        Me.LabelAdj.Size = New System.Drawing.Size(49, 20)
        Me.LabelAdj.TabIndex = 249
        Me.LabelAdj.Text = ""
        Me.LabelAdj.Visible = False
        '
        '_FLX1_4
        '
        Me._FLX1_4.Location = New System.Drawing.Point(912, 108)
        Me._FLX1_4.Name = "_FLX1_4"
        Me._FLX1_4.Size = New System.Drawing.Size(370, 200)
        Me._FLX1_4.TabIndex = 250
        Me._FLX1_4.Visible = False
        Me.FLX1.SetIndex(Me._FLX1_4, CType(4, Short))
        '
        'CntxMenuParameter
        '
        Me.CntxMenuParameter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmCustInfo, Me.ParametersToolStripMenuItem})
        Me.CntxMenuParameter.Name = "CntxMenuParameter"
        Me.CntxMenuParameter.Size = New System.Drawing.Size(200, 48)
        '
        'tsmCustInfo
        '
        Me.tsmCustInfo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmCustInfoTopInv, Me.tsmCustInfoPrdLifting, Me.tsmCustInfoSimilarPrd})
        Me.tsmCustInfo.Name = "tsmCustInfo"
        Me.tsmCustInfo.Size = New System.Drawing.Size(199, 22)
        Me.tsmCustInfo.Text = "Customer Info"
        '
        'tsmCustInfoTopInv
        '
        Me.tsmCustInfoTopInv.CheckOnClick = True
        Me.tsmCustInfoTopInv.Name = "tsmCustInfoTopInv"
        Me.tsmCustInfoTopInv.Size = New System.Drawing.Size(300, 22)
        Me.tsmCustInfoTopInv.Text = "Top Invoice List   (Ctrl+Shift+K)"
        '
        'tsmCustInfoPrdLifting
        '
        Me.tsmCustInfoPrdLifting.CheckOnClick = True
        Me.tsmCustInfoPrdLifting.Name = "tsmCustInfoPrdLifting"
        Me.tsmCustInfoPrdLifting.Size = New System.Drawing.Size(300, 22)
        Me.tsmCustInfoPrdLifting.Text = "Most Frequent Product List   (Ctrl+Shift+L)"
        '
        'tsmCustInfoSimilarPrd
        '
        Me.tsmCustInfoSimilarPrd.CheckOnClick = True
        Me.tsmCustInfoSimilarPrd.Name = "tsmCustInfoSimilarPrd"
        Me.tsmCustInfoSimilarPrd.Size = New System.Drawing.Size(300, 22)
        Me.tsmCustInfoSimilarPrd.Text = "Similar Product List   (Ctrl+Shift+J)"
        '
        'ParametersToolStripMenuItem
        '
        Me.ParametersToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DoNotClearSalesmanNameToolStripMenuItem, Me.FirstFocusOnConv1MultiDiscountToolStripMenuItem, Me.DoNotResetInvoiceDateAfterAcceptToolStripMenuItem})
        Me.ParametersToolStripMenuItem.Name = "ParametersToolStripMenuItem"
        Me.ParametersToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.ParametersToolStripMenuItem.Text = "Parameters"
        '
        'DoNotClearSalesmanNameToolStripMenuItem
        '
        Me.DoNotClearSalesmanNameToolStripMenuItem.CheckOnClick = True
        Me.DoNotClearSalesmanNameToolStripMenuItem.Name = "DoNotClearSalesmanNameToolStripMenuItem"
        Me.DoNotClearSalesmanNameToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.DoNotClearSalesmanNameToolStripMenuItem.Text = "Do Not Clear Salesman Name"
        '
        'FirstFocusOnConv1MultiDiscountToolStripMenuItem
        '
        Me.FirstFocusOnConv1MultiDiscountToolStripMenuItem.CheckOnClick = True
        Me.FirstFocusOnConv1MultiDiscountToolStripMenuItem.Name = "FirstFocusOnConv1MultiDiscountToolStripMenuItem"
        Me.FirstFocusOnConv1MultiDiscountToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.FirstFocusOnConv1MultiDiscountToolStripMenuItem.Text = "First Focus On Conv-1 (Multi Discount)"
        '
        'DoNotResetInvoiceDateAfterAcceptToolStripMenuItem
        '
        Me.DoNotResetInvoiceDateAfterAcceptToolStripMenuItem.CheckOnClick = True
        Me.DoNotResetInvoiceDateAfterAcceptToolStripMenuItem.Name = "DoNotResetInvoiceDateAfterAcceptToolStripMenuItem"
        Me.DoNotResetInvoiceDateAfterAcceptToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.DoNotResetInvoiceDateAfterAcceptToolStripMenuItem.Text = "Do Not Reset Invoice Date After Accept"
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Text = "Customer Info"
        '
        'bgwParty
        '
        Me.bgwParty.WorkerSupportsCancellation = True
        '
        'bgwProduct
        '
        Me.bgwProduct.WorkerSupportsCancellation = True
        '
        'BGPartyChangeWorker1
        '
        Me.BGPartyChangeWorker1.WorkerSupportsCancellation = True
        '
        'bgwParty2
        '
        Me.bgwParty2.WorkerSupportsCancellation = True
        '
        'txtQuotNo
        '
        Me.txtQuotNo.AcceptsReturn = True
        Me.txtQuotNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQuotNo.Location = New System.Drawing.Point(1094, 30)
        Me.txtQuotNo.Name = "txtQuotNo"
        Me.txtQuotNo.Size = New System.Drawing.Size(90, 20)
        Me.txtQuotNo.TabIndex = 251
        Me.txtQuotNo.Visible = False
        '
        'txtQuotNoDe
        '
        Me.txtQuotNoDe.AcceptsReturn = True
        Me.txtQuotNoDe.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQuotNoDe.Location = New System.Drawing.Point(1186, 30)
        Me.txtQuotNoDe.Name = "txtQuotNoDe"
        Me.txtQuotNoDe.Size = New System.Drawing.Size(90, 20)
        Me.txtQuotNoDe.TabIndex = 252
        Me.txtQuotNoDe.Visible = False
        '
        'pnlFeaturesInfo
        '
        Me.pnlFeaturesInfo.Controls.Add(Me.dgInfo)
        Me.pnlFeaturesInfo.Controls.Add(Me.Label10)
        Me.pnlFeaturesInfo.Location = New System.Drawing.Point(912, 472)
        Me.pnlFeaturesInfo.Name = "pnlFeaturesInfo"
        Me.pnlFeaturesInfo.Size = New System.Drawing.Size(370, 200)
        Me.pnlFeaturesInfo.TabIndex = 253
        Me.pnlFeaturesInfo.Visible = False
        '
        'dgInfo
        '
        Me.dgInfo.AllowUserToAddRows = False
        Me.dgInfo.AllowUserToDeleteRows = False
        Me.dgInfo.AllowUserToResizeRows = False
        Me.dgInfo.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgInfo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgInfo.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgInfo.GridColor = System.Drawing.Color.Silver
        Me.dgInfo.Location = New System.Drawing.Point(2, 19)
        Me.dgInfo.MultiSelect = False
        Me.dgInfo.Name = "dgInfo"
        Me.dgInfo.ReadOnly = True
        Me.dgInfo.RowHeadersVisible = False
        Me.dgInfo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgInfo.Size = New System.Drawing.Size(366, 179)
        Me.dgInfo.TabIndex = 1
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.HotTrack
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(0, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(370, 16)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "        FEATURES INFO"
        '
        'tmrMFP
        '
        Me.tmrMFP.Interval = 1000
        '
        'bgwMFP
        '
        Me.bgwMFP.WorkerSupportsCancellation = True
        '
        'pnlTopInv
        '
        Me.pnlTopInv.Controls.Add(Me.Label46)
        Me.pnlTopInv.Controls.Add(Me.dgTopInv)
        Me.pnlTopInv.Controls.Add(Me.Label35)
        Me.pnlTopInv.Controls.Add(Me.Label11)
        Me.pnlTopInv.Location = New System.Drawing.Point(1, 535)
        Me.pnlTopInv.Name = "pnlTopInv"
        Me.pnlTopInv.Size = New System.Drawing.Size(284, 125)
        Me.pnlTopInv.TabIndex = 254
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.BackColor = System.Drawing.SystemColors.HotTrack
        Me.Label46.Font = New System.Drawing.Font("Wingdings", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.White
        Me.Label46.Location = New System.Drawing.Point(3, 0)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(20, 17)
        Me.Label46.TabIndex = 270
        Me.Label46.Text = "1"
        '
        'dgTopInv
        '
        Me.dgTopInv.AllowUserToAddRows = False
        Me.dgTopInv.AllowUserToDeleteRows = False
        Me.dgTopInv.AllowUserToResizeRows = False
        Me.dgTopInv.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgTopInv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgTopInv.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn9, Me.DataGridViewTextBoxColumn10, Me.Column6, Me.Column7, Me.Column8, Me.Column9, Me.Column10})
        Me.dgTopInv.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgTopInv.GridColor = System.Drawing.Color.Silver
        Me.dgTopInv.Location = New System.Drawing.Point(2, 19)
        Me.dgTopInv.MultiSelect = False
        Me.dgTopInv.Name = "dgTopInv"
        Me.dgTopInv.ReadOnly = True
        Me.dgTopInv.RowHeadersVisible = False
        Me.dgTopInv.ContextMenuStrip = Me.topInvMenu
        Me.dgTopInv.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.dgTopInv.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgTopInv.Size = New System.Drawing.Size(280, 104)
        Me.dgTopInv.TabIndex = 1
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "invno"
        Me.DataGridViewTextBoxColumn6.HeaderText = "INV.NO"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Width = 60
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "idate"
        Me.DataGridViewTextBoxColumn7.HeaderText = "DATE"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Width = 60
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.DataPropertyName = "grs"
        Me.DataGridViewTextBoxColumn8.HeaderText = "AMOUNT"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.Width = 70
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.DataPropertyName = "noitem"
        Me.DataGridViewTextBoxColumn9.HeaderText = "ITEMS"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.Width = 45
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.DataPropertyName = "STax"
        Me.DataGridViewTextBoxColumn10.HeaderText = "TAX"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        Me.DataGridViewTextBoxColumn10.Width = 60
        '
        'Column6
        '
        Me.Column6.DataPropertyName = "SDisc"
        Me.Column6.HeaderText = "DISC"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Width = 60
        '
        'Column7
        '
        Me.Column7.DataPropertyName = "ITYPE"
        Me.Column7.HeaderText = "TYPE"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        Me.Column7.Width = 55
        '
        'Column8
        '
        Me.Column8.DataPropertyName = ""
        Me.Column8.HeaderText = "Modify"
        Me.Column8.Name = "Column8"
        Me.Column8.ReadOnly = True
        Me.Column8.Width = 50
        Me.Column8.Text = "Modify"
        Me.Column8.UseColumnTextForLinkValue = True
        '
        'Column9
        '
        Me.Column9.DataPropertyName = ""
        Me.Column9.HeaderText = "Copy Items"
        Me.Column9.Name = "Column9"
        Me.Column9.ReadOnly = True
        Me.Column9.Width = 70
        Me.Column9.Text = "Copy Items"
        Me.Column9.UseColumnTextForLinkValue = True
        '
        'Column10
        '
        Me.Column10.DataPropertyName = ""
        Me.Column10.HeaderText = "Modify In New Wnd"
        Me.Column10.Name = "Column10"
        Me.Column10.ReadOnly = True
        Me.Column10.Width = 110
        Me.Column10.Text = "Modify In New Wnd"
        Me.Column10.UseColumnTextForLinkValue = True
        '
        'pnlMostFreqPrd
        '
        Me.pnlMostFreqPrd.Controls.Add(Me.Label48)
        Me.pnlMostFreqPrd.Controls.Add(Me.dgMFP)
        Me.pnlMostFreqPrd.Controls.Add(Me.lblMfpWhatsapp)
        Me.pnlMostFreqPrd.Controls.Add(Me.lblMfpCommunityUpload)
        Me.pnlMostFreqPrd.Controls.Add(Me.Label37)
        Me.pnlMostFreqPrd.Controls.Add(Me.Label12)
        Me.pnlMostFreqPrd.Location = New System.Drawing.Point(287, 535)
        Me.pnlMostFreqPrd.Name = "pnlMostFreqPrd"
        Me.pnlMostFreqPrd.Size = New System.Drawing.Size(345, 125)
        Me.pnlMostFreqPrd.TabIndex = 255
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.BackColor = System.Drawing.SystemColors.HotTrack
        Me.Label48.Font = New System.Drawing.Font("Wingdings", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label48.ForeColor = System.Drawing.Color.White
        Me.Label48.Location = New System.Drawing.Point(3, 0)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(20, 17)
        Me.Label48.TabIndex = 270
        Me.Label48.Text = "2"
        '
        'dgMFP
        '
        Me.dgMFP.AllowUserToAddRows = False
        Me.dgMFP.AllowUserToDeleteRows = False
        Me.dgMFP.AllowUserToResizeRows = False
        Me.dgMFP.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgMFP.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMFP.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5})
        Me.dgMFP.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgMFP.GridColor = System.Drawing.Color.Silver
        Me.dgMFP.Location = New System.Drawing.Point(2, 19)
        Me.dgMFP.MultiSelect = False
        Me.dgMFP.Name = "dgMFP"
        Me.dgMFP.ReadOnly = True
        Me.dgMFP.RowHeadersVisible = False
    End Sub

End Class
