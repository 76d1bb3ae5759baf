Partial Class SK_FrmReplaceInOut
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SK_FrmReplaceInOut))
        Picture3.Controls.Add(Picture4)
        Picture3.Controls.Add(Frame7)
        Picture3.Controls.Add(Frame10)
        Picture3.Controls.Add(Frame8)
        Picture3.Controls.Add(Frame9)
        Picture3.Controls.Add(Frame12)
        Picture3.Cursor = System.Windows.Forms.Cursors.Default
        Picture3.Location = New System.Drawing.Point(-4, 2)
        Picture3.Name = "Picture3"
        Picture3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Picture3.Size = New System.Drawing.Size(798, 494)
        Picture3.TabIndex = 148
        Frame11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Frame11.Controls.Add(MSHFlexGrid4)
        Frame11.Controls.Add(Label80)
        Frame11.Location = New System.Drawing.Point(620, 268)
        Frame11.Name = "Frame11"
        Frame11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Frame11.Size = New System.Drawing.Size(33, 33)
        Frame11.TabIndex = 207
        Frame11.TabStop = False
        Frame11.Visible = False
        MSHFlexGrid4.DataSource = Nothing
        MSHFlexGrid4.Location = New System.Drawing.Point(5, 13)
        MSHFlexGrid4.Name = "MSHFlexGrid4"
        MSHFlexGrid4.OcxState = CType(resources.GetObject("MSHFlexGrid4.OcxState"), System.Windows.Forms.AxHost.State)
        MSHFlexGrid4.Size = New System.Drawing.Size(597, 349)
        MSHFlexGrid4.TabIndex = 208
        Label80.BackColor = System.Drawing.Color.Transparent
        Label80.Cursor = System.Windows.Forms.Cursors.Default
        Label80.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label80.ForeColor = System.Drawing.SystemColors.ControlText
        Label80.Location = New System.Drawing.Point(4, 361)
        Label80.Name = "Label80"
        Label80.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label80.Size = New System.Drawing.Size(441, 13)
        Label80.TabIndex = 209
        Picture4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Picture4.Controls.Add(Label93)
        Picture4.Controls.Add(Label92)
        Picture4.Controls.Add(Label89)
        Picture4.Controls.Add(Label88)
        Picture4.Controls.Add(Label69)
        Picture4.Controls.Add(Label70)
        Picture4.Cursor = System.Windows.Forms.Cursors.Default
        Picture4.Location = New System.Drawing.Point(12, 371)
        Picture4.Name = "Picture4"
        Picture4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Picture4.Size = New System.Drawing.Size(771, 13)
        Picture4.TabIndex = 176
        Label93.BackColor = System.Drawing.Color.Transparent
        Label93.Cursor = System.Windows.Forms.Cursors.Default
        Label93.Font = New System.Drawing.Font("Courier New", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label93.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Label93.Location = New System.Drawing.Point(540, 0)
        Label93.Name = "Label93"
        Label93.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label93.Size = New System.Drawing.Size(143, 17)
        Label93.TabIndex = 239
        Label93.Text = "Total Fix Rate: "
        Label92.BackColor = System.Drawing.Color.Transparent
        Label92.Cursor = System.Windows.Forms.Cursors.Default
        Label92.Font = New System.Drawing.Font("Courier New", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label92.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Label92.Location = New System.Drawing.Point(684, 0)
        Label92.Name = "Label92"
        Label92.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label92.Size = New System.Drawing.Size(72, 17)
        Label92.TabIndex = 238
        Label92.Text = "0"
        Label89.BackColor = System.Drawing.Color.Transparent
        Label89.Cursor = System.Windows.Forms.Cursors.Default
        Label89.Font = New System.Drawing.Font("Courier New", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label89.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Label89.Location = New System.Drawing.Point(456, 0)
        Label89.Name = "Label89"
        Label89.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label89.Size = New System.Drawing.Size(72, 17)
        Label89.TabIndex = 233
        Label89.Text = "0"
        Label88.BackColor = System.Drawing.Color.Transparent
        Label88.Cursor = System.Windows.Forms.Cursors.Default
        Label88.Font = New System.Drawing.Font("Courier New", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label88.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Label88.Location = New System.Drawing.Point(319, -2)
        Label88.Name = "Label88"
        Label88.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label88.Size = New System.Drawing.Size(137, 17)
        Label88.TabIndex = 232
        Label88.Text = "Total Fix Qty: "
        Label69.BackColor = System.Drawing.Color.Transparent
        Label69.Cursor = System.Windows.Forms.Cursors.Default
        Label69.Font = New System.Drawing.Font("Courier New", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label69.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Label69.Location = New System.Drawing.Point(0, 0)
        Label69.Name = "Label69"
        Label69.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label69.Size = New System.Drawing.Size(131, 17)
        Label69.TabIndex = 177
        Label69.Text = "No. Of Items: "
        Label70.BackColor = System.Drawing.Color.Transparent
        Label70.Cursor = System.Windows.Forms.Cursors.Default
        Label70.Font = New System.Drawing.Font("Courier New", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label70.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Label70.Location = New System.Drawing.Point(132, 0)
        Label70.Name = "Label70"
        Label70.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label70.Size = New System.Drawing.Size(45, 17)
        Label70.TabIndex = 178
        Label70.Text = "0"
        Frame7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Frame7.Controls.Add(txtprodposout)
        Frame7.Controls.Add(txtstriploacationout)
        Frame7.Controls.Add(lblpackout)
        Frame7.Controls.Add(lblUnitNoOut)
        Frame7.Controls.Add(PmsUCMultiUnit2)
        Frame7.Controls.Add(TextBox3)
        Frame7.Controls.Add(MstrTaxCombo1)
        Frame7.Controls.Add(txtmstrDisc1)
        Frame7.Controls.Add(Label29)
        Frame7.Controls.Add(Label33)
        Frame7.Controls.Add(CmdAdditionalInfo)
        Frame7.Controls.Add(Text79)
        Frame7.Controls.Add(txtoutbillingon)
        Frame7.Controls.Add(Text57)
        Frame7.Controls.Add(Text27)
        Frame7.Controls.Add(Text73)
        Frame7.Controls.Add(Text68)
        Frame7.Controls.Add(Text39)
        Frame7.Controls.Add(Text37)
        Frame7.Controls.Add(Text35)
        Frame7.Controls.Add(Text25)
        Frame7.Controls.Add(Text23)
        Frame7.Controls.Add(Text21)
        Frame7.Controls.Add(Command8)
        Frame7.Controls.Add(MaskEdBox6)
        Frame7.Controls.Add(MaskEdBox7)
        Frame7.Controls.Add(MaskEdBox8)
        Frame7.Controls.Add(Text36)
        Frame7.Controls.Add(_Label48_2)
        Frame7.Controls.Add(_Label48_1)
        Frame7.Controls.Add(_Label48_0)
        Frame7.Controls.Add(_Label87_1)
        Frame7.Controls.Add(_Label87_0)
        Frame7.Controls.Add(Label37)
        Frame7.Controls.Add(Label51)
        Frame7.Controls.Add(Label40)
        Frame7.Controls.Add(Label39)
        Frame7.Controls.Add(Label38)
        Frame7.Controls.Add(Label32)
        Frame7.Controls.Add(Label31)
        Frame7.Controls.Add(Label28)
        Frame7.Location = New System.Drawing.Point(8, -7)
        Frame7.Name = "Frame7"
        Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Frame7.Size = New System.Drawing.Size(781, 176)
        Frame7.TabIndex = 0
        Frame7.TabStop = False
        txtprodposout.AcceptsReturn = True
        txtprodposout.BackColor = System.Drawing.SystemColors.Window
        txtprodposout.Cursor = System.Windows.Forms.Cursors.IBeam
        txtprodposout.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtprodposout.ForeColor = System.Drawing.SystemColors.WindowText
        txtprodposout.Location = New System.Drawing.Point(348, 77)
        txtprodposout.MaxLength = 11
        txtprodposout.Name = "txtprodposout"
        txtprodposout.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtprodposout.Size = New System.Drawing.Size(84, 22)
        txtprodposout.TabIndex = 3914
        txtprodposout.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        txtprodposout.Visible = False
        lblpackout.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        lblpackout.Cursor = System.Windows.Forms.Cursors.Default
        lblpackout.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblpackout.ForeColor = System.Drawing.SystemColors.ControlText
        lblpackout.Location = New System.Drawing.Point(480, 143)
        lblpackout.Name = "lblpackout"
        lblpackout.RightToLeft = System.Windows.Forms.RightToLeft.No
        lblpackout.Size = New System.Drawing.Size(68, 17)
        lblpackout.TabIndex = 3912
        lblpackout.TextAlign = System.Drawing.ContentAlignment.TopCenter
        lblpackout.Visible = False
        lblUnitNoOut.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        lblUnitNoOut.Location = New System.Drawing.Point(328, 121)
        lblUnitNoOut.Name = "lblUnitNoOut"
        lblUnitNoOut.Size = New System.Drawing.Size(52, 15)
        lblUnitNoOut.TabIndex = 3911
        lblUnitNoOut.Text = "Unit No"
        lblUnitNoOut.Visible = False
        PmsUCMultiUnit2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        PmsUCMultiUnit2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        PmsUCMultiUnit2.Location = New System.Drawing.Point(343, 1)
        PmsUCMultiUnit2.Margin = New System.Windows.Forms.Padding(3, 7, 3, 7)
        PmsUCMultiUnit2.Name = "PmsUCMultiUnit2"
        PmsUCMultiUnit2.Size = New System.Drawing.Size(132, 135)
        PmsUCMultiUnit2.TabIndex = 74
        PmsUCMultiUnit2.Visible = False
        TextBox3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        TextBox3.Location = New System.Drawing.Point(618, 129)
        TextBox3.Name = "TextBox3"
        TextBox3.Size = New System.Drawing.Size(37, 22)
        TextBox3.TabIndex = 265
        TextBox3.Visible = False
        MstrTaxCombo1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        MstrTaxCombo1.Location = New System.Drawing.Point(602, 101)
        MstrTaxCombo1.Name = "MstrTaxCombo1"
        MstrTaxCombo1.Size = New System.Drawing.Size(108, 22)
        MstrTaxCombo1.TabIndex = 264
        Label29.AutoSize = True
        Label29.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Label29.Cursor = System.Windows.Forms.Cursors.Default
        Label29.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Label29.Location = New System.Drawing.Point(389, 104)
        Label29.Name = "Label29"
        Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label29.Size = New System.Drawing.Size(87, 17)
        Label29.TabIndex = 263
        Label29.Text = "MasterDis%"
        Label33.AutoSize = True
        Label33.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Label33.Cursor = System.Windows.Forms.Cursors.Default
        Label33.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label33.ForeColor = System.Drawing.SystemColors.ControlText
        Label33.Location = New System.Drawing.Point(523, 104)
        Label33.Name = "Label33"
        Label33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label33.Size = New System.Drawing.Size(74, 17)
        Label33.TabIndex = 262
        Label33.Text = "MasterTax"
        Label33.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Text79.AcceptsReturn = True
        Text79.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Text79.Cursor = System.Windows.Forms.Cursors.IBeam
        Text79.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Text79.ForeColor = System.Drawing.SystemColors.WindowText
        Text79.Location = New System.Drawing.Point(96, 38)
        Text79.MaxLength = 0
        Text79.Name = "Text79"
        Text79.RightToLeft = System.Windows.Forms.RightToLeft.No
        Text79.Size = New System.Drawing.Size(25, 20)
        Text79.TabIndex = 250
        Text79.Text = " "
        Text79.Visible = False
        Text57.AcceptsReturn = True
        Text57.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Text57.Cursor = System.Windows.Forms.Cursors.IBeam
        Text57.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Text57.ForeColor = System.Drawing.SystemColors.WindowText
        Text57.Location = New System.Drawing.Point(672, 69)
        Text57.MaxLength = 0
        Text57.Name = "Text57"
        Text57.ReadOnly = True
        Text57.RightToLeft = System.Windows.Forms.RightToLeft.No
        Text57.Size = New System.Drawing.Size(89, 22)
        Text57.TabIndex = 64
        Text57.TabStop = False
        Text57.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Text27.AcceptsReturn = True
        Text27.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Text27.Cursor = System.Windows.Forms.Cursors.IBeam
        Text27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Text27.ForeColor = System.Drawing.SystemColors.WindowText
        Text27.Location = New System.Drawing.Point(480, 69)
        Text27.MaxLength = 0
        Text27.Name = "Text27"
        Text27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Text27.Size = New System.Drawing.Size(105, 22)
        Text27.TabIndex = 63
        Text73.AcceptsReturn = True
        Text73.BackColor = System.Drawing.SystemColors.Window
        Text73.Cursor = System.Windows.Forms.Cursors.IBeam
        Text73.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Text73.ForeColor = System.Drawing.SystemColors.WindowText
        Text73.Location = New System.Drawing.Point(280, 12)
        Text73.MaxLength = 0
        Text73.Name = "Text73"
        Text73.RightToLeft = System.Windows.Forms.RightToLeft.No
        Text73.Size = New System.Drawing.Size(13, 20)
        Text73.TabIndex = 198
        Text73.TabStop = False
        Text73.Visible = False
        Text68.AcceptsReturn = True
        Text68.BackColor = System.Drawing.SystemColors.Window
        Text68.Cursor = System.Windows.Forms.Cursors.IBeam
        Text68.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Text68.ForeColor = System.Drawing.SystemColors.WindowText
        Text68.Location = New System.Drawing.Point(8, 124)
        Text68.MaxLength = 0
        Text68.Name = "Text68"
        Text68.RightToLeft = System.Windows.Forms.RightToLeft.No
        Text68.Size = New System.Drawing.Size(25, 20)
        Text68.TabIndex = 193
        Text68.TabStop = False
        Text68.Visible = False
        Text39.AcceptsReturn = True
        Text39.BackColor = System.Drawing.SystemColors.Window
        Text39.Cursor = System.Windows.Forms.Cursors.IBeam
        Text39.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Text39.ForeColor = System.Drawing.SystemColors.WindowText
        Text39.Location = New System.Drawing.Point(480, 13)
        Text39.MaxLength = 50
        Text39.Name = "Text39"
        Text39.RightToLeft = System.Windows.Forms.RightToLeft.No
        Text39.Size = New System.Drawing.Size(105, 22)
        Text39.TabIndex = 59
        Text23.AcceptsReturn = True
        Text23.BackColor = System.Drawing.SystemColors.Window
        Text23.Cursor = System.Windows.Forms.Cursors.IBeam
        Text23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Text23.ForeColor = System.Drawing.SystemColors.WindowText
        Text23.Location = New System.Drawing.Point(480, 41)
        Text23.MaxLength = 30
        Text23.Name = "Text23"
        Text23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Text23.Size = New System.Drawing.Size(105, 22)
        Text23.TabIndex = 61
        _Label48_2.BackColor = System.Drawing.Color.Transparent
        _Label48_2.Cursor = System.Windows.Forms.Cursors.Default
        _Label48_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _Label48_2.ForeColor = System.Drawing.SystemColors.WindowText
        _Label48_2.Location = New System.Drawing.Point(224, 17)
        _Label48_2.Name = "_Label48_2"
        _Label48_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        _Label48_2.Size = New System.Drawing.Size(61, 17)
        _Label48_2.TabIndex = 258
        _Label48_2.Text = "Out Date"
        _Label48_1.BackColor = System.Drawing.Color.Transparent
        _Label48_1.Cursor = System.Windows.Forms.Cursors.Default
        _Label48_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _Label48_1.ForeColor = System.Drawing.SystemColors.WindowText
        _Label48_1.Location = New System.Drawing.Point(4, 17)
        _Label48_1.Name = "_Label48_1"
        _Label48_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        _Label48_1.Size = New System.Drawing.Size(65, 17)
        _Label48_1.TabIndex = 257
        _Label48_1.Text = "Out No."
        _Label48_0.BackColor = System.Drawing.Color.Transparent
        _Label48_0.Cursor = System.Windows.Forms.Cursors.Default
        _Label48_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _Label48_0.ForeColor = System.Drawing.SystemColors.WindowText
        _Label48_0.Location = New System.Drawing.Point(4, 44)
        _Label48_0.Name = "_Label48_0"
        _Label48_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        _Label48_0.Size = New System.Drawing.Size(65, 17)
        _Label48_0.TabIndex = 249
        _Label48_0.Text = "Party"
        _Label87_1.BackColor = System.Drawing.Color.Transparent
        _Label87_1.Cursor = System.Windows.Forms.Cursors.Default
        _Label87_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _Label87_1.ForeColor = System.Drawing.SystemColors.WindowText
        _Label87_1.Location = New System.Drawing.Point(389, 70)
        _Label87_1.Name = "_Label87_1"
        _Label87_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        _Label87_1.Size = New System.Drawing.Size(76, 20)
        _Label87_1.TabIndex = 248
        _Label87_1.Text = "Rpl In No"
        _Label87_0.BackColor = System.Drawing.Color.Transparent
        _Label87_0.Cursor = System.Windows.Forms.Cursors.Default
        _Label87_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _Label87_0.ForeColor = System.Drawing.SystemColors.WindowText
        _Label87_0.Location = New System.Drawing.Point(5, 148)
        _Label87_0.Name = "_Label87_0"
        _Label87_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        _Label87_0.Size = New System.Drawing.Size(65, 20)
        _Label87_0.TabIndex = 231
        _Label87_0.Text = "Billing On"
        Label37.BackColor = System.Drawing.Color.Transparent
        Label37.Cursor = System.Windows.Forms.Cursors.Default
        Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label37.ForeColor = System.Drawing.SystemColors.WindowText
        Label37.Location = New System.Drawing.Point(590, 69)
        Label37.Name = "Label37"
        Label37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label37.Size = New System.Drawing.Size(83, 17)
        Label37.TabIndex = 202
        Label37.Text = "Rpl In Total"
        Label51.BackColor = System.Drawing.Color.Transparent
        Label51.Cursor = System.Windows.Forms.Cursors.Default
        Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label51.ForeColor = System.Drawing.SystemColors.WindowText
        Label51.Location = New System.Drawing.Point(389, 16)
        Label51.Name = "Label51"
        Label51.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label51.Size = New System.Drawing.Size(80, 17)
        Label51.TabIndex = 156
        Label51.Text = "LR. No. "
        Label40.BackColor = System.Drawing.Color.Transparent
        Label40.Cursor = System.Windows.Forms.Cursors.Default
        Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label40.ForeColor = System.Drawing.SystemColors.WindowText
        Label40.Location = New System.Drawing.Point(4, 102)
        Label40.Name = "Label40"
        Label40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label40.Size = New System.Drawing.Size(65, 17)
        Label40.TabIndex = 155
        Label40.Text = "Remarks"
        Label39.BackColor = System.Drawing.Color.Transparent
        Label39.Cursor = System.Windows.Forms.Cursors.Default
        Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label39.ForeColor = System.Drawing.SystemColors.WindowText
        Label39.Location = New System.Drawing.Point(590, 16)
        Label39.Name = "Label39"
        Label39.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label39.Size = New System.Drawing.Size(87, 17)
        Label39.TabIndex = 154
        Label39.Text = "LR. Date "
        Label38.BackColor = System.Drawing.Color.Transparent
        Label38.Cursor = System.Windows.Forms.Cursors.Default
        Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label38.ForeColor = System.Drawing.SystemColors.WindowText
        Label38.Location = New System.Drawing.Point(3, 71)
        Label38.Name = "Label38"
        Label38.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label38.Size = New System.Drawing.Size(68, 17)
        Label38.TabIndex = 153
        Label38.Text = "Transport"
        Label32.BackColor = System.Drawing.Color.Transparent
        Label32.Cursor = System.Windows.Forms.Cursors.Default
        Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label32.ForeColor = System.Drawing.SystemColors.WindowText
        Label32.Location = New System.Drawing.Point(389, 41)
        Label32.Name = "Label32"
        Label32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label32.Size = New System.Drawing.Size(88, 17)
        Label32.TabIndex = 152
        Label32.Text = "Challan No"
        Label31.BackColor = System.Drawing.Color.Transparent
        Label31.Cursor = System.Windows.Forms.Cursors.Default
        Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label31.ForeColor = System.Drawing.SystemColors.WindowText
        Label31.Location = New System.Drawing.Point(590, 41)
        Label31.Name = "Label31"
        Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label31.Size = New System.Drawing.Size(87, 17)
        Label31.TabIndex = 151
        Label31.Text = "Challan Date"
        Label28.BackColor = System.Drawing.Color.Transparent
        Label28.Cursor = System.Windows.Forms.Cursors.Default
        Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label28.ForeColor = System.Drawing.SystemColors.WindowText
        Label28.Location = New System.Drawing.Point(243, 73)
        Label28.Name = "Label28"
        Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label28.Size = New System.Drawing.Size(85, 17)
        Label28.TabIndex = 150
        Label28.Text = "No of Cases"
        Frame10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Frame10.Controls.Add(Text66)
        Frame10.Controls.Add(Text65)
        Frame10.Controls.Add(Text64)
        Frame10.Controls.Add(Text63)
        Frame10.Controls.Add(Text62)
        Frame10.Controls.Add(Text61)
        Frame10.Controls.Add(Text60)
        Frame10.Controls.Add(Text59)
        Frame10.Controls.Add(Text58)
        Frame10.Controls.Add(Label79)
        Frame10.Controls.Add(Label78)
        Frame10.Controls.Add(Label77)
        Frame10.Controls.Add(Label76)
        Frame10.Controls.Add(Label75)
        Frame10.Controls.Add(Label74)
        Frame10.Controls.Add(Label73)
        Frame10.Controls.Add(Label72)
        Frame10.Controls.Add(Label71)
        Frame10.Location = New System.Drawing.Point(8, 388)
        Frame10.Name = "Frame10"
        Frame10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Frame10.Size = New System.Drawing.Size(781, 57)
        Frame10.TabIndex = 3
        Frame10.TabStop = False
        Text62.AcceptsReturn = True
        Text62.BackColor = System.Drawing.SystemColors.Window
        Text62.Cursor = System.Windows.Forms.Cursors.IBeam
        Text62.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Text62.ForeColor = System.Drawing.SystemColors.WindowText
        Text62.Location = New System.Drawing.Point(351, 29)
        Text62.MaxLength = 0
        Text62.Name = "Text62"
        Text62.RightToLeft = System.Windows.Forms.RightToLeft.No
        Text62.Size = New System.Drawing.Size(79, 22)
        Text62.TabIndex = 94
        Text62.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Text61.AcceptsReturn = True
        Text61.BackColor = System.Drawing.SystemColors.Window
        Text61.Cursor = System.Windows.Forms.Cursors.IBeam
        Text61.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Text61.ForeColor = System.Drawing.SystemColors.WindowText
        Text61.Location = New System.Drawing.Point(431, 29)
        Text61.MaxLength = 0
        Text61.Name = "Text61"
        Text61.RightToLeft = System.Windows.Forms.RightToLeft.No
        Text61.Size = New System.Drawing.Size(92, 22)
        Text61.TabIndex = 95
        Text61.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Label79.BackColor = System.Drawing.Color.Transparent
        Label79.Cursor = System.Windows.Forms.Cursors.Default
        Label79.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label79.ForeColor = System.Drawing.SystemColors.WindowText
        Label79.Location = New System.Drawing.Point(4, 13)
        Label79.Name = "Label79"
        Label79.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label79.Size = New System.Drawing.Size(83, 15)
        Label79.TabIndex = 188
        Label79.Text = "Total"
        Label78.BackColor = System.Drawing.Color.Transparent
        Label78.Cursor = System.Windows.Forms.Cursors.Default
        Label78.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label78.ForeColor = System.Drawing.SystemColors.WindowText
        Label78.Location = New System.Drawing.Point(688, 13)
        Label78.Name = "Label78"
        Label78.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label78.Size = New System.Drawing.Size(85, 17)
        Label78.TabIndex = 187
        Label78.Text = "Gross"
        Label77.BackColor = System.Drawing.Color.Transparent
        Label77.Cursor = System.Windows.Forms.Cursors.Default
        Label77.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label77.ForeColor = System.Drawing.SystemColors.WindowText
        Label77.Location = New System.Drawing.Point(597, 13)
        Label77.Name = "Label77"
        Label77.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label77.Size = New System.Drawing.Size(84, 17)
        Label77.TabIndex = 186
        Label77.Text = "Rounded Off"
        Label76.BackColor = System.Drawing.Color.Transparent
        Label76.Cursor = System.Windows.Forms.Cursors.Default
        Label76.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label76.ForeColor = System.Drawing.SystemColors.WindowText
        Label76.Location = New System.Drawing.Point(524, 13)
        Label76.Name = "Label76"
        Label76.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label76.Size = New System.Drawing.Size(73, 17)
        Label76.TabIndex = 185
        Label76.Text = "Other Adj."
        Label74.BackColor = System.Drawing.Color.Transparent
        Label74.Cursor = System.Windows.Forms.Cursors.Default
        Label74.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label74.ForeColor = System.Drawing.SystemColors.WindowText
        Label74.Location = New System.Drawing.Point(95, 13)
        Label74.Name = "Label74"
        Label74.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label74.Size = New System.Drawing.Size(77, 17)
        Label74.TabIndex = 183
        Label74.Text = "Prod Tax"
        Label73.BackColor = System.Drawing.Color.Transparent
        Label73.Cursor = System.Windows.Forms.Cursors.Default
        Label73.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label73.ForeColor = System.Drawing.SystemColors.WindowText
        Label73.Location = New System.Drawing.Point(173, 13)
        Label73.Name = "Label73"
        Label73.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label73.Size = New System.Drawing.Size(93, 17)
        Label73.TabIndex = 182
        Label73.Text = "Prod Discount"
        Label72.BackColor = System.Drawing.Color.Transparent
        Label72.Cursor = System.Windows.Forms.Cursors.Default
        Label72.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label72.ForeColor = System.Drawing.SystemColors.WindowText
        Label72.Location = New System.Drawing.Point(352, 13)
        Label72.Name = "Label72"
        Label72.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label72.Size = New System.Drawing.Size(81, 17)
        Label72.TabIndex = 181
        Label72.Text = "Cash Disc%"
        Label71.BackColor = System.Drawing.Color.Transparent
        Label71.Cursor = System.Windows.Forms.Cursors.Default
        Label71.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label71.ForeColor = System.Drawing.SystemColors.WindowText
        Label71.Location = New System.Drawing.Point(264, 13)
        Label71.Name = "Label71"
        Label71.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label71.Size = New System.Drawing.Size(89, 16)
        Label71.TabIndex = 180
        Label71.Text = "Cash Disc On"
        Frame8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Frame8.Controls.Add(TextBox2)
        Frame8.Controls.Add(txtFixrate)
        Frame8.Controls.Add(TxtFixQty)
        Frame8.Controls.Add(Command18)
        Frame8.Controls.Add(Command17)
        Frame8.Controls.Add(Text78)
        Frame8.Controls.Add(Check11)
        Frame8.Controls.Add(Check10)
        Frame8.Controls.Add(Text74)
        Frame8.Controls.Add(Text69)
        Frame8.Controls.Add(Text56)
        Frame8.Controls.Add(Text55)
        Frame8.Controls.Add(Text54)
        Frame8.Controls.Add(Command10)
        Frame8.Controls.Add(Text53)
        Frame8.Controls.Add(Command9)
        Frame8.Controls.Add(Text52)
        Frame8.Controls.Add(Text51)
        Frame8.Controls.Add(Text50)
        Frame8.Controls.Add(Text49)
        Frame8.Controls.Add(Text48)
        Frame8.Controls.Add(Text47)
        Frame8.Controls.Add(Text46)
        Frame8.Controls.Add(Text45)
        Frame8.Controls.Add(Text44)
        Frame8.Controls.Add(Text42)
        Frame8.Controls.Add(Text40)
        Frame8.Controls.Add(MaskEdBox10)
        Frame8.Controls.Add(Label94)
        Frame8.Controls.Add(Label90)
        Frame8.Controls.Add(Label85)
        Frame8.Controls.Add(Label68)
        Frame8.Controls.Add(Label67)
        Frame8.Controls.Add(Label66)
        Frame8.Controls.Add(Label65)
        Frame8.Controls.Add(Label64)
        Frame8.Controls.Add(Label62)
        Frame8.Controls.Add(Label61)
        Frame8.Controls.Add(Label60)
        Frame8.Controls.Add(Label59)
        Frame8.Controls.Add(Label58)
        Frame8.Controls.Add(Label57)
        Frame8.Controls.Add(Label56)
        Frame8.Controls.Add(Label55)
        Frame8.Controls.Add(Label54)
        Frame8.Controls.Add(Label53)
        Frame8.Controls.Add(Label52)
        Frame8.Location = New System.Drawing.Point(6, 169)
        Frame8.Name = "Frame8"
        Frame8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Frame8.Size = New System.Drawing.Size(781, 97)
        Frame8.TabIndex = 1
        Frame8.TabStop = False
        TextBox2.AcceptsReturn = True
        TextBox2.BackColor = System.Drawing.SystemColors.Window
        TextBox2.Cursor = System.Windows.Forms.Cursors.IBeam
        TextBox2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TextBox2.ForeColor = System.Drawing.SystemColors.WindowText
        TextBox2.Location = New System.Drawing.Point(313, 50)
        TextBox2.MaxLength = 0
        TextBox2.Name = "TextBox2"
        TextBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextBox2.Size = New System.Drawing.Size(17, 20)
        TextBox2.TabIndex = 241
        TextBox2.Text = " "
        TextBox2.Visible = False
        Check11.BackColor = System.Drawing.SystemColors.Control
        Check11.Cursor = System.Windows.Forms.Cursors.Default
        Check11.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Check11.ForeColor = System.Drawing.SystemColors.ControlText
        Check11.Location = New System.Drawing.Point(204, 137)
        Check11.Name = "Check11"
        Check11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Check11.Size = New System.Drawing.Size(89, 17)
        Check11.TabIndex = 224
        Check11.TabStop = False
        Check11.Text = "Check11"
        Check11.UseVisualStyleBackColor = False
        Check11.Visible = False
        Check10.BackColor = System.Drawing.SystemColors.Control
        Check10.Cursor = System.Windows.Forms.Cursors.Default
        Check10.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Check10.ForeColor = System.Drawing.SystemColors.ControlText
        Check10.Location = New System.Drawing.Point(76, 137)
        Check10.Name = "Check10"
        Check10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Check10.Size = New System.Drawing.Size(109, 16)
        Check10.TabIndex = 223
        Check10.TabStop = False
        Check10.Text = "Check10"
        Check10.UseVisualStyleBackColor = False
        Check10.Visible = False
        Text74.AcceptsReturn = True
        Text74.BackColor = System.Drawing.SystemColors.Window
        Text74.Cursor = System.Windows.Forms.Cursors.IBeam
        Text74.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Text74.ForeColor = System.Drawing.SystemColors.WindowText
        Text74.Location = New System.Drawing.Point(640, 53)
        Text74.MaxLength = 0
        Text74.Name = "Text74"
        Text74.RightToLeft = System.Windows.Forms.RightToLeft.No
        Text74.Size = New System.Drawing.Size(17, 20)
        Text74.TabIndex = 199
        Text74.TabStop = False
        Text74.Visible = False
        Text69.AcceptsReturn = True
        Text69.BackColor = System.Drawing.SystemColors.Window
        Text69.Cursor = System.Windows.Forms.Cursors.IBeam
        Text69.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Text69.ForeColor = System.Drawing.SystemColors.WindowText
        Text69.Location = New System.Drawing.Point(108, 9)
        Text69.MaxLength = 0
        Text69.Name = "Text69"
        Text69.RightToLeft = System.Windows.Forms.RightToLeft.No
        Text69.Size = New System.Drawing.Size(21, 20)
        Text69.TabIndex = 194
        Text69.TabStop = False
        Text69.Visible = False
        Label94.BackColor = System.Drawing.Color.Transparent
        Label94.Cursor = System.Windows.Forms.Cursors.Default
        Label94.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label94.ForeColor = System.Drawing.SystemColors.WindowText
        Label94.Location = New System.Drawing.Point(564, 53)
        Label94.Name = "Label94"
        Label94.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label94.Size = New System.Drawing.Size(52, 17)
        Label94.TabIndex = 240
        Label94.Text = "Fix Rt"
        Label90.BackColor = System.Drawing.Color.Transparent
        Label90.Cursor = System.Windows.Forms.Cursors.Default
        Label90.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label90.ForeColor = System.Drawing.SystemColors.WindowText
        Label90.Location = New System.Drawing.Point(511, 53)
        Label90.Name = "Label90"
        Label90.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label90.Size = New System.Drawing.Size(56, 15)
        Label90.TabIndex = 234
        Label90.Text = "Fix Qty"
        Label85.BackColor = System.Drawing.Color.Transparent
        Label85.Cursor = System.Windows.Forms.Cursors.Default
        Label85.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label85.ForeColor = System.Drawing.SystemColors.WindowText
        Label85.Location = New System.Drawing.Point(304, 12)
        Label85.Name = "Label85"
        Label85.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label85.Size = New System.Drawing.Size(70, 17)
        Label85.TabIndex = 229
        Label85.Text = "Packing"
        Label68.BackColor = System.Drawing.Color.Transparent
        Label68.Cursor = System.Windows.Forms.Cursors.Default
        Label68.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label68.ForeColor = System.Drawing.SystemColors.WindowText
        Label68.Location = New System.Drawing.Point(4, 12)
        Label68.Name = "Label68"
        Label68.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label68.Size = New System.Drawing.Size(112, 15)
        Label68.TabIndex = 173
        Label68.Text = "Description"
        Label67.BackColor = System.Drawing.Color.Transparent
        Label67.Cursor = System.Windows.Forms.Cursors.Default
        Label67.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label67.ForeColor = System.Drawing.SystemColors.WindowText
        Label67.Location = New System.Drawing.Point(208, 13)
        Label67.Name = "Label67"
        Label67.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label67.Size = New System.Drawing.Size(83, 15)
        Label67.TabIndex = 172
        Label67.Text = "Batch No"
        Label66.BackColor = System.Drawing.Color.Transparent
        Label66.Cursor = System.Windows.Forms.Cursors.Default
        Label66.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label66.ForeColor = System.Drawing.SystemColors.WindowText
        Label66.Location = New System.Drawing.Point(448, 13)
        Label66.Name = "Label66"
        Label66.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label66.Size = New System.Drawing.Size(47, 17)
        Label66.TabIndex = 171
        Label66.Text = "M.R.P."
        Label65.BackColor = System.Drawing.Color.Transparent
        Label65.Cursor = System.Windows.Forms.Cursors.Default
        Label65.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label65.ForeColor = System.Drawing.SystemColors.WindowText
        Label65.Location = New System.Drawing.Point(508, 13)
        Label65.Name = "Label65"
        Label65.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label65.Size = New System.Drawing.Size(38, 17)
        Label65.TabIndex = 170
        Label65.Text = "Qty"
        Label64.BackColor = System.Drawing.Color.Transparent
        Label64.Cursor = System.Windows.Forms.Cursors.Default
        Label64.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label64.ForeColor = System.Drawing.SystemColors.WindowText
        Label64.Location = New System.Drawing.Point(377, 13)
        Label64.Name = "Label64"
        Label64.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label64.Size = New System.Drawing.Size(63, 17)
        Label64.TabIndex = 169
        Label64.Text = "Exp Date"
        Label62.BackColor = System.Drawing.Color.Transparent
        Label62.Cursor = System.Windows.Forms.Cursors.Default
        Label62.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label62.ForeColor = System.Drawing.SystemColors.WindowText
        Label62.Location = New System.Drawing.Point(91, 53)
        Label62.Name = "Label62"
        Label62.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label62.Size = New System.Drawing.Size(82, 17)
        Label62.TabIndex = 168
        Label62.Text = "Actual Rate"
        Label61.BackColor = System.Drawing.Color.Transparent
        Label61.Cursor = System.Windows.Forms.Cursors.Default
        Label61.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label61.ForeColor = System.Drawing.SystemColors.WindowText
        Label61.Location = New System.Drawing.Point(586, 13)
        Label61.Name = "Label61"
        Label61.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label61.Size = New System.Drawing.Size(59, 17)
        Label61.TabIndex = 167
        Label61.Text = "Scheme"
        Label60.BackColor = System.Drawing.Color.Transparent
        Label60.Cursor = System.Windows.Forms.Cursors.Default
        Label60.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label60.ForeColor = System.Drawing.SystemColors.WindowText
        Label60.Location = New System.Drawing.Point(548, 13)
        Label60.Name = "Label60"
        Label60.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label60.Size = New System.Drawing.Size(36, 15)
        Label60.TabIndex = 166
        Label60.Text = "Free"
        Label59.BackColor = System.Drawing.Color.Transparent
        Label59.Cursor = System.Windows.Forms.Cursors.Default
        Label59.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label59.ForeColor = System.Drawing.SystemColors.WindowText
        Label59.Location = New System.Drawing.Point(169, 53)
        Label59.Name = "Label59"
        Label59.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label59.Size = New System.Drawing.Size(48, 17)
        Label59.TabIndex = 165
        Label59.Text = "Dis%"
        Label58.BackColor = System.Drawing.Color.Transparent
        Label58.Cursor = System.Windows.Forms.Cursors.Default
        Label58.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label58.ForeColor = System.Drawing.SystemColors.WindowText
        Label58.Location = New System.Drawing.Point(429, 53)
        Label58.Name = "Label58"
        Label58.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label58.Size = New System.Drawing.Size(85, 17)
        Label58.TabIndex = 164
        Label58.Text = "Batch to Print"
        Label57.BackColor = System.Drawing.Color.Transparent
        Label57.Cursor = System.Windows.Forms.Cursors.Default
        Label57.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label57.ForeColor = System.Drawing.SystemColors.WindowText
        Label57.Location = New System.Drawing.Point(288, 53)
        Label57.Name = "Label57"
        Label57.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label57.Size = New System.Drawing.Size(65, 17)
        Label57.TabIndex = 163
        Label57.Text = "Tax Plan"
        Label56.BackColor = System.Drawing.Color.Transparent
        Label56.Cursor = System.Windows.Forms.Cursors.Default
        Label56.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label56.ForeColor = System.Drawing.SystemColors.WindowText
        Label56.Location = New System.Drawing.Point(366, 53)
        Label56.Name = "Label56"
        Label56.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label56.Size = New System.Drawing.Size(61, 17)
        Label56.TabIndex = 162
        Label56.Text = "Tax Amt"
        Label55.BackColor = System.Drawing.Color.Transparent
        Label55.Cursor = System.Windows.Forms.Cursors.Default
        Label55.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label55.ForeColor = System.Drawing.SystemColors.WindowText
        Label55.Location = New System.Drawing.Point(225, 53)
        Label55.Name = "Label55"
        Label55.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label55.Size = New System.Drawing.Size(61, 17)
        Label55.TabIndex = 161
        Label55.Text = "Discount"
        Label54.BackColor = System.Drawing.Color.Transparent
        Label54.Cursor = System.Windows.Forms.Cursors.Default
        Label54.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label54.ForeColor = System.Drawing.SystemColors.WindowText
        Label54.Location = New System.Drawing.Point(4, 53)
        Label54.Name = "Label54"
        Label54.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label54.Size = New System.Drawing.Size(53, 17)
        Label54.TabIndex = 160
        Label54.Text = "Amount"
        Label53.BackColor = System.Drawing.Color.Transparent
        Label53.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
#End Region
End Class
