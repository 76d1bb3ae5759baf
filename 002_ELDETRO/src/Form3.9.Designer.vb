Partial Class Form3
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form3))
        Check3.BackColor = System.Drawing.SystemColors.Control
        Check3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Check3.ForeColor = System.Drawing.SystemColors.ControlText
        Check3.Location = New System.Drawing.Point(990, 484)
        Check3.Name = "Check3"
        Check3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Check3.Size = New System.Drawing.Size(104, 18)
        Check3.TabIndex = 179
        Check3.Text = "Rs Collection"
        Check3.UseVisualStyleBackColor = False
        Check3.Visible = False
        ConvGrid.DataSource = Nothing
        ConvGrid.Location = New System.Drawing.Point(923, 38)
        ConvGrid.Name = "ConvGrid"
        ConvGrid.OcxState = CType(resources.GetObject("ConvGrid.OcxState"), System.Windows.Forms.AxHost.State)
        ConvGrid.Size = New System.Drawing.Size(161, 81)
        ConvGrid.TabIndex = 175
        ConvGrid.Visible = False
        Check2.BackColor = System.Drawing.SystemColors.Control
        Check2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Check2.ForeColor = System.Drawing.SystemColors.ControlText
        Check2.Location = New System.Drawing.Point(923, 9)
        Check2.Name = "Check2"
        Check2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Check2.Size = New System.Drawing.Size(189, 18)
        Check2.TabIndex = 174
        Check2.Text = "Check2"
        Check2.UseVisualStyleBackColor = False
        Check2.Visible = False
        Frame2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Frame2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Frame2.Controls.Add(Label16)
        Frame2.Controls.Add(Label54)
        Frame2.Controls.Add(Label40)
        Frame2.Controls.Add(Label25)
        Frame2.Controls.Add(Label21)
        Frame2.Controls.Add(Label76)
        Frame2.Controls.Add(Label18)
        Frame2.Controls.Add(Label17)
        Frame2.Controls.Add(Label15)
        Frame2.Controls.Add(Label13)
        Frame2.Controls.Add(Label36)
        Frame2.Controls.Add(Label63)
        Frame2.Controls.Add(_Label73_0)
        Frame2.Controls.Add(_Label73_1)
        Frame2.Controls.Add(Label57)
        Frame2.Controls.Add(Label60)
        Frame2.Controls.Add(Label56)
        Frame2.Controls.Add(Label44)
        Frame2.Controls.Add(Label26)
        Frame2.Controls.Add(Label24)
        Frame2.Controls.Add(Label7)
        Frame2.Controls.Add(Label20)
        Frame2.Controls.Add(Label59)
        Frame2.Controls.Add(Label61)
        Frame2.Controls.Add(Label70)
        Frame2.Controls.Add(_Label72_0)
        Frame2.Controls.Add(_Label72_1)
        Frame2.Controls.Add(_lblTotCases_1)
        Frame2.Location = New System.Drawing.Point(11, 279)
        Frame2.Name = "Frame2"
        Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Frame2.Size = New System.Drawing.Size(886, 69)
        Frame2.TabIndex = 125
        Frame2.Text = "V.V.I."
        Frame2.Visible = False
        Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Label16.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Label16.Location = New System.Drawing.Point(215, 21)
        Label16.Name = "Label16"
        Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label16.Size = New System.Drawing.Size(184, 18)
        Label16.TabIndex = 129
        Label16.Text = "Scheme   P. Dis.            P. Net Dis"
        Label16.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Label16.Visible = False
        Label54.BackColor = System.Drawing.SystemColors.Control
        Label54.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label54.ForeColor = System.Drawing.SystemColors.ControlText
        Label54.Location = New System.Drawing.Point(575, 41)
        Label54.Name = "Label54"
        Label54.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label54.Size = New System.Drawing.Size(48, 18)
        Label54.TabIndex = 138
        Label54.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Label54.Visible = False
        Label40.BackColor = System.Drawing.SystemColors.Control
        Label40.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label40.ForeColor = System.Drawing.SystemColors.ControlText
        Label40.Location = New System.Drawing.Point(517, 42)
        Label40.Name = "Label40"
        Label40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label40.Size = New System.Drawing.Size(57, 18)
        Label40.TabIndex = 136
        Label40.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Label40.Visible = False
        Label25.BackColor = System.Drawing.SystemColors.Control
        Label25.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Label25.Location = New System.Drawing.Point(452, 42)
        Label25.Name = "Label25"
        Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label25.Size = New System.Drawing.Size(62, 18)
        Label25.TabIndex = 134
        Label25.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Label25.Visible = False
        Label21.BackColor = System.Drawing.SystemColors.Control
        Label21.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Label21.Location = New System.Drawing.Point(403, 42)
        Label21.Name = "Label21"
        Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label21.Size = New System.Drawing.Size(47, 18)
        Label21.TabIndex = 132
        Label21.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Label21.Visible = False
        Label76.BackColor = System.Drawing.SystemColors.Control
        Label76.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label76.ForeColor = System.Drawing.SystemColors.ControlText
        Label76.Location = New System.Drawing.Point(344, 42)
        Label76.Name = "Label76"
        Label76.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label76.Size = New System.Drawing.Size(55, 18)
        Label76.TabIndex = 148
        Label76.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Label76.Visible = False
        Label18.BackColor = System.Drawing.SystemColors.Control
        Label18.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Label18.Location = New System.Drawing.Point(272, 42)
        Label18.Name = "Label18"
        Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label18.Size = New System.Drawing.Size(68, 18)
        Label18.TabIndex = 131
        Label18.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Label18.Visible = False
        Label17.BackColor = System.Drawing.SystemColors.Control
        Label17.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Label17.Location = New System.Drawing.Point(213, 42)
        Label17.Name = "Label17"
        Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label17.Size = New System.Drawing.Size(56, 18)
        Label17.TabIndex = 130
        Label17.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Label17.Visible = False
        Label15.BackColor = System.Drawing.SystemColors.Control
        Label15.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Label15.Location = New System.Drawing.Point(59, 42)
        Label15.Name = "Label15"
        Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label15.Size = New System.Drawing.Size(97, 19)
        Label15.TabIndex = 128
        Label15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Label15.Visible = False
        Label13.BackColor = System.Drawing.SystemColors.Control
        Label13.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Label13.Location = New System.Drawing.Point(3, 42)
        Label13.Name = "Label13"
        Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label13.Size = New System.Drawing.Size(55, 18)
        Label13.TabIndex = 127
        Label13.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Label13.Visible = False
        Label36.BackColor = System.Drawing.SystemColors.Control
        Label36.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label36.ForeColor = System.Drawing.SystemColors.ControlText
        Label36.Location = New System.Drawing.Point(160, 42)
        Label36.Name = "Label36"
        Label36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label36.Size = New System.Drawing.Size(51, 18)
        Label36.TabIndex = 158
        Label36.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Label36.Visible = False
        Label63.BackColor = System.Drawing.SystemColors.Control
        Label63.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label63.ForeColor = System.Drawing.SystemColors.ControlText
        Label63.Location = New System.Drawing.Point(732, 42)
        Label63.Name = "Label63"
        Label63.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label63.Size = New System.Drawing.Size(64, 18)
        Label63.TabIndex = 144
        Label63.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Label63.Visible = False
        _Label73_0.BackColor = System.Drawing.SystemColors.Control
        _Label73_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _Label73_0.ForeColor = System.Drawing.SystemColors.ControlText
        Label73.SetIndex(_Label73_0, CType(0, Short))
        _Label73_0.Location = New System.Drawing.Point(799, 42)
        _Label73_0.Name = "_Label73_0"
        _Label73_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        _Label73_0.Size = New System.Drawing.Size(46, 18)
        _Label73_0.TabIndex = 147
        _Label73_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        _Label73_0.Visible = False
        _Label73_1.BackColor = System.Drawing.SystemColors.Control
        _Label73_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _Label73_1.ForeColor = System.Drawing.SystemColors.ControlText
        Label73.SetIndex(_Label73_1, CType(1, Short))
        _Label73_1.Location = New System.Drawing.Point(847, 41)
        _Label73_1.Name = "_Label73_1"
        _Label73_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        _Label73_1.Size = New System.Drawing.Size(36, 18)
        _Label73_1.TabIndex = 195
        _Label73_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        _Label73_1.Visible = False
        Label57.BackColor = System.Drawing.SystemColors.Control
        Label57.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label57.ForeColor = System.Drawing.SystemColors.ControlText
        Label57.Location = New System.Drawing.Point(624, 42)
        Label57.Name = "Label57"
        Label57.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label57.Size = New System.Drawing.Size(61, 18)
        Label57.TabIndex = 140
        Label57.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Label57.Visible = False
        Label60.BackColor = System.Drawing.SystemColors.Control
        Label60.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label60.ForeColor = System.Drawing.SystemColors.ControlText
        Label60.Location = New System.Drawing.Point(683, 42)
        Label60.Name = "Label60"
        Label60.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label60.Size = New System.Drawing.Size(48, 18)
        Label60.TabIndex = 142
        Label60.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Label60.Visible = False
        Label56.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Label56.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label56.ForeColor = System.Drawing.SystemColors.ControlText
        Label56.Location = New System.Drawing.Point(572, 21)
        Label56.Name = "Label56"
        Label56.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label56.Size = New System.Drawing.Size(48, 18)
        Label56.TabIndex = 139
        Label56.Text = "Mrp-Sale"
        Label56.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Label56.Visible = False
        Label44.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Label44.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label44.ForeColor = System.Drawing.SystemColors.ControlText
        Label44.Location = New System.Drawing.Point(515, 21)
        Label44.Name = "Label44"
        Label44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label44.Size = New System.Drawing.Size(57, 18)
        Label44.TabIndex = 137
        Label44.Text = "Mrp-Trade"
        Label44.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Label44.Visible = False
        Label26.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Label26.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Label26.Location = New System.Drawing.Point(451, 21)
        Label26.Name = "Label26"
        Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label26.Size = New System.Drawing.Size(63, 18)
        Label26.TabIndex = 135
        Label26.Text = "Margin Amt."
        Label26.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Label26.Visible = False
        Label24.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Label24.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Label24.Location = New System.Drawing.Point(401, 21)
        Label24.Name = "Label24"
        Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label24.Size = New System.Drawing.Size(49, 18)
        Label24.TabIndex = 133
        Label24.Text = "Margin%"
        Label24.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Label24.Visible = False
        Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Label7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Label7.Location = New System.Drawing.Point(1, 21)
        Label7.Name = "Label7"
        Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label7.Size = New System.Drawing.Size(155, 18)
        Label7.TabIndex = 126
        Label7.Text = "P. Net      P.Rate (A. Rate)"
        Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Label7.Visible = False
        Label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Label20.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Label20.Location = New System.Drawing.Point(159, 21)
        Label20.Name = "Label20"
        Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label20.Size = New System.Drawing.Size(55, 18)
        Label20.TabIndex = 157
        Label20.Text = "F Scheme"
        Label20.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Label20.Visible = False
        Label59.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Label59.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label59.ForeColor = System.Drawing.SystemColors.ControlText
        Label59.Location = New System.Drawing.Point(622, 21)
        Label59.Name = "Label59"
        Label59.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label59.Size = New System.Drawing.Size(61, 18)
        Label59.TabIndex = 141
        Label59.Text = "Trade-Sale"
        Label59.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Label59.Visible = False
        Label61.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Label61.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label61.ForeColor = System.Drawing.SystemColors.ControlText
        Label61.Location = New System.Drawing.Point(683, 21)
        Label61.Name = "Label61"
        Label61.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label61.Size = New System.Drawing.Size(48, 18)
        Label61.TabIndex = 143
        Label61.Text = "Sale-Pur."
        Label61.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Label61.Visible = False
        Label70.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Label70.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label70.ForeColor = System.Drawing.SystemColors.ControlText
        Label70.Location = New System.Drawing.Point(732, 21)
        Label70.Name = "Label70"
        Label70.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label70.Size = New System.Drawing.Size(64, 18)
        Label70.TabIndex = 145
        Label70.Text = "S. Net-P.Net"
        Label70.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Label70.Visible = False
        _Label72_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        _Label72_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _Label72_0.ForeColor = System.Drawing.SystemColors.ControlText
        Label72.SetIndex(_Label72_0, CType(0, Short))
        _Label72_0.Location = New System.Drawing.Point(798, 21)
        _Label72_0.Name = "_Label72_0"
        _Label72_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        _Label72_0.Size = New System.Drawing.Size(47, 18)
        _Label72_0.TabIndex = 146
        _Label72_0.Text = "S. Net"
        _Label72_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        _Label72_0.Visible = False
        _Label72_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        _Label72_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _Label72_1.ForeColor = System.Drawing.SystemColors.ControlText
        Label72.SetIndex(_Label72_1, CType(1, Short))
        _Label72_1.Location = New System.Drawing.Point(846, 21)
        _Label72_1.Name = "_Label72_1"
        _Label72_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        _Label72_1.Size = New System.Drawing.Size(37, 18)
        _Label72_1.TabIndex = 196
        _Label72_1.Text = "I Rate"
        _Label72_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        _Label72_1.Visible = False
        _lblTotCases_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        _lblTotCases_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _lblTotCases_1.ForeColor = System.Drawing.SystemColors.WindowText
        lblTotCases.SetIndex(_lblTotCases_1, CType(1, Short))
        _lblTotCases_1.Location = New System.Drawing.Point(3, 3)
        _lblTotCases_1.Name = "_lblTotCases_1"
        _lblTotCases_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        _lblTotCases_1.Size = New System.Drawing.Size(68, 17)
        _lblTotCases_1.TabIndex = 259
        _lblTotCases_1.Text = "V.V.I."
        Frame6.BackColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(214, Byte), Integer))
        Frame6.CausesValidation = False
        Frame6.Controls.Add(Command10)
        Frame6.Controls.Add(Command7)
        Frame6.Controls.Add(Command17)
        Frame6.Controls.Add(Command18)
        Frame6.Controls.Add(Command3)
        Frame6.Controls.Add(Command4)
        Frame6.Controls.Add(Command2)
        Frame6.Controls.Add(btnViewCurrencyBox)
        Frame6.Location = New System.Drawing.Point(605, 476)
        Frame6.Name = "Frame6"
        Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Frame6.Size = New System.Drawing.Size(303, 53)
        Frame6.TabIndex = 109
        Timer1.Enabled = True
        Timer1.Interval = FlotingReportDispatchDebounceMs
        Frame5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Frame5.Controls.Add(txtExpPrint)
        Frame5.Controls.Add(lblExpPrint)
        Frame5.Controls.Add(PmsUCMultiUnit1)
        Frame5.Controls.Add(txtStripBoxLocation)
        Frame5.Controls.Add(Frame8)
        Frame5.Controls.Add(Command8)
        Frame5.Controls.Add(txtSalePlan)
        Frame5.Controls.Add(Text21)
        Frame5.Controls.Add(Label32)
        Frame5.Controls.Add(Text22)
        Frame5.Controls.Add(Text28)
        Frame5.Controls.Add(Command6)
        Frame5.Controls.Add(_Label80_5)
        Frame5.Controls.Add(Text35)
        Frame5.Controls.Add(Text41)
        Frame5.Controls.Add(Text33)
        Frame5.Controls.Add(pnlLoading)
        Frame5.Controls.Add(Text42)
        Frame5.Controls.Add(_Label1_0)
        Frame5.Controls.Add(Text55)
        Frame5.Controls.Add(_txtRatelabel_0)
        Frame5.Controls.Add(_Label80_7)
        Frame5.Controls.Add(Combo25)
        Frame5.Controls.Add(Combo14)
        Frame5.Controls.Add(_Frame1_0)
        Frame5.Controls.Add(txtDoInclusiveDiscount)
        Frame5.Controls.Add(Text57)
        Frame5.Controls.Add(Text18)
        Frame5.Controls.Add(_LabelShow_31)
        Frame5.Controls.Add(txtBatchToPrint2)
        Frame5.Controls.Add(Text37)
        Frame5.Controls.Add(ListGrid)
        Frame5.Controls.Add(Command21)
        Frame5.Controls.Add(Command20)
        Frame5.Controls.Add(Combo9)
        Frame5.Controls.Add(Command19)
        Frame5.Controls.Add(_Label80_4)
        Frame5.Controls.Add(_LabelShow_20)
        Frame5.Controls.Add(Text27)
        Frame5.Controls.Add(ExAText)
        Frame5.Controls.Add(_Label80_6)
        Frame5.Controls.Add(Text34)
        Frame5.Controls.Add(_Label1_1)
        Frame5.Controls.Add(_LabelShow_30)
        Frame5.Controls.Add(Check8)
        Frame5.Controls.Add(Text79)
        Frame5.Controls.Add(Text70)
        Frame5.Controls.Add(Text53)
        Frame5.Controls.Add(Text44)
        Frame5.Controls.Add(Text24)
        Frame5.Controls.Add(Text17)
        Frame5.Controls.Add(Text16)
        Frame5.Controls.Add(Combo16)
        Frame5.Controls.Add(Text59)
        Frame5.Controls.Add(Text8)
        Frame5.Controls.Add(Text7)
        Frame5.Controls.Add(Text20)
        Frame5.Controls.Add(Text1)
        Frame5.Controls.Add(Combo10)
        Frame5.Controls.Add(Text40)
        Frame5.Controls.Add(Text52)
        Frame5.Controls.Add(Text51)
        Frame5.Controls.Add(Text14)
        Frame5.Controls.Add(Text10)
        Frame5.Controls.Add(Text11)
        Frame5.Controls.Add(Text31)
        Frame5.Controls.Add(Text4)
        Frame5.Controls.Add(Text12)
        Frame5.Controls.Add(Text9)
        Frame5.Controls.Add(Text32)
        Frame5.Controls.Add(Text45)
        Frame5.Controls.Add(Label38)
        Frame5.Controls.Add(Text43)
        Frame5.Controls.Add(Text19)
        Frame5.Controls.Add(Text13)
        Frame5.Controls.Add(Text23)
        Frame5.Controls.Add(Text54)
        Frame5.Controls.Add(Text15)
        Frame5.Controls.Add(_txtMaskBox_0)
        Frame5.Controls.Add(Label300)
        Frame5.Controls.Add(_LabelShow_5)
        Frame5.Controls.Add(_Shape6_1)
        Frame5.Controls.Add(_Shape6_0)
        Frame5.Controls.Add(_LabelShow_28)
        Frame5.Controls.Add(_LabelShow_26)
        Frame5.Controls.Add(_LabelShow_25)
        Frame5.Controls.Add(_LabelShow_24)
        Frame5.Controls.Add(_LabelShow_22)
        Frame5.Controls.Add(_LabelShow_21)
        Frame5.Controls.Add(_LabelShow_23)
        Frame5.Controls.Add(lblWeight)
        Frame5.Controls.Add(_lblTotCases_0)
        Frame5.Controls.Add(_lblTotCases_2)
        Frame5.Controls.Add(Label86)
        Frame5.Controls.Add(_LabelShow_8)
        Frame5.Controls.Add(_LabelShow_7)
        Frame5.Controls.Add(_LabelShow_6)
        Frame5.Controls.Add(_LabelShow_4)
        Frame5.Controls.Add(_LabelShow_3)
        Frame5.Controls.Add(_LabelShow_2)
        Frame5.Controls.Add(Label8)
        Frame5.Controls.Add(Label49)
        Frame5.Controls.Add(Label31)
        Frame5.Controls.Add(Label30)
        Frame5.Controls.Add(Label64)
        Frame5.Controls.Add(Label14)
        Frame5.Controls.Add(Label69)
        Frame5.Controls.Add(Label87)
        Frame5.Controls.Add(Label84)
        Frame5.Controls.Add(Label33)
        Frame5.Controls.Add(Label29)
        Frame5.Controls.Add(Label47)
        Frame5.Controls.Add(Label9)
        Frame5.Controls.Add(Label23)
        Frame5.Controls.Add(Label39)
        Frame5.Controls.Add(Shape4)
        Frame5.Controls.Add(_LabelShow_1)
        Frame5.Controls.Add(TextPrd)
        Frame5.Controls.Add(txtFakeFocus)
        Frame5.Controls.Add(Command1)
        Frame5.Controls.Add(Combo18)
        Frame5.Location = New System.Drawing.Point(4, 107)
        Frame5.Name = "Frame5"
        Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Frame5.Size = New System.Drawing.Size(906, 363)
        Frame5.TabIndex = 3
        Frame5.TabStop = False
        lblExpPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        lblExpPrint.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblExpPrint.ForeColor = System.Drawing.SystemColors.ControlText
        lblExpPrint.Location = New System.Drawing.Point(175, 246)
        lblExpPrint.Name = "lblExpPrint"
        lblExpPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        lblExpPrint.Size = New System.Drawing.Size(66, 19)
        lblExpPrint.TabIndex = 3904
        lblExpPrint.Text = "Exp. Print"
        PmsUCMultiUnit1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        PmsUCMultiUnit1.Location = New System.Drawing.Point(264, 120)
        PmsUCMultiUnit1.Name = "PmsUCMultiUnit1"
        PmsUCMultiUnit1.Size = New System.Drawing.Size(227, 79)
        PmsUCMultiUnit1.TabIndex = 32
        PmsUCMultiUnit1.Visible = False
        Frame8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Frame8.Controls.Add(Textprddetail)
        Frame8.Location = New System.Drawing.Point(162, 291)
        Frame8.Name = "Frame8"
        Frame8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Frame8.Size = New System.Drawing.Size(212, 60)
        Frame8.TabIndex = 293
        Frame8.TabStop = False
        Frame8.Text = "Product Information"
        Frame8.Visible = False
        Label32.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Label32.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label32.ForeColor = System.Drawing.Color.Black
        Label32.Location = New System.Drawing.Point(637, 35)
        Label32.Name = "Label32"
        Label32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label32.Size = New System.Drawing.Size(77, 21)
        Label32.TabIndex = 290
        Label32.Text = "Sales Exe."
        Label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Label32.Visible = False
        Text22.AcceptsReturn = True
        Text22.BackColor = System.Drawing.SystemColors.Window
        Text22.Cursor = System.Windows.Forms.Cursors.IBeam
        Text22.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Text22.ForeColor = System.Drawing.SystemColors.WindowText
        Text22.Location = New System.Drawing.Point(458, 35)
        Text22.MaxLength = 14
        Text22.Name = "Text22"
        Text22.ReadOnly = True
        Text22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Text22.Size = New System.Drawing.Size(50, 22)
        Text22.TabIndex = 177
        Text22.TabStop = False
        Text22.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        _Label80_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _Label80_5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _Label80_5.ForeColor = System.Drawing.SystemColors.ControlText
        Label80.SetIndex(_Label80_5, CType(5, Short))
        _Label80_5.Location = New System.Drawing.Point(511, 36)
        _Label80_5.Name = "_Label80_5"
        _Label80_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        _Label80_5.Size = New System.Drawing.Size(68, 21)
        _Label80_5.TabIndex = 289
        _Label80_5.Text = "Fl.Rate"
        _Label80_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        pnlLoading.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        pnlLoading.BackColor = System.Drawing.Color.SteelBlue
        pnlLoading.Controls.Add(Label3)
        pnlLoading.Location = New System.Drawing.Point(243, 120)
        pnlLoading.Name = "pnlLoading"
        pnlLoading.Size = New System.Drawing.Size(0, 88)
        pnlLoading.TabIndex = 502
        pnlLoading.Visible = False
        Label3.AutoSize = True
        Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Label3.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Label3.Location = New System.Drawing.Point(0, 0)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(465, 29)
        Label3.TabIndex = 0
        Label3.Text = "Please wait, Configuration is Loading..."
        _Label1_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _Label1_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Label1.SetIndex(_Label1_0, CType(0, Short))
        _Label1_0.Location = New System.Drawing.Point(331, 36)
        _Label1_0.Name = "_Label1_0"
        _Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        _Label1_0.Size = New System.Drawing.Size(66, 20)
        _Label1_0.TabIndex = 114
        _Label1_0.Text = "Act. Rate"
        _Label1_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        _txtRatelabel_0.AcceptsReturn = True
        _txtRatelabel_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _txtRatelabel_0.BorderStyle = System.Windows.Forms.BorderStyle.None
        _txtRatelabel_0.Cursor = System.Windows.Forms.Cursors.IBeam
        _txtRatelabel_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _txtRatelabel_0.ForeColor = System.Drawing.SystemColors.WindowText
        txtRatelabel.SetIndex(_txtRatelabel_0, CType(0, Short))
        _txtRatelabel_0.Location = New System.Drawing.Point(473, 72)
        _txtRatelabel_0.MaxLength = 15
        _txtRatelabel_0.Name = "_txtRatelabel_0"
        _txtRatelabel_0.ReadOnly = True
        _txtRatelabel_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        _txtRatelabel_0.Size = New System.Drawing.Size(83, 15)
        _txtRatelabel_0.TabIndex = 188
        _txtRatelabel_0.TabStop = False
        _txtRatelabel_0.Tag = "Rate"
        _txtRatelabel_0.Text = "Rate"
        _txtRatelabel_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        _Label80_7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _Label80_7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _Label80_7.ForeColor = System.Drawing.SystemColors.ControlText
        Label80.SetIndex(_Label80_7, CType(7, Short))
        _Label80_7.Location = New System.Drawing.Point(180, 36)
        _Label80_7.Name = "_Label80_7"
        _Label80_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        _Label80_7.Size = New System.Drawing.Size(63, 20)
        _Label80_7.TabIndex = 292
        _Label80_7.Text = "Scheme"
        _Label80_7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        _Frame1_0.BackColor = System.Drawing.SystemColors.Control
        _Frame1_0.Controls.Add(_txtDiscCommon_15)
        _Frame1_0.Controls.Add(_txtDiscCommon_14)
        _Frame1_0.Controls.Add(_txtDiscCommon_13)
        _Frame1_0.Controls.Add(_txtDiscCommon_12)
        _Frame1_0.Controls.Add(_txtDiscCommon_11)
        _Frame1_0.Controls.Add(_txtDiscCommon_10)
        _Frame1_0.Controls.Add(_txtDiscCommon_9)
        _Frame1_0.Controls.Add(_txtDiscCommon_8)
        Frame1.SetIndex(_Frame1_0, CType(0, Short))
        _Frame1_0.Location = New System.Drawing.Point(583, 116)
        _Frame1_0.Name = "_Frame1_0"
        _Frame1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        _Frame1_0.Size = New System.Drawing.Size(231, 64)
        _Frame1_0.TabIndex = 314
        _Frame1_0.TabStop = False
        _Frame1_0.Visible = False
        _LabelShow_31.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _LabelShow_31.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _LabelShow_31.ForeColor = System.Drawing.SystemColors.ControlText
        LabelShow.SetIndex(_LabelShow_31, CType(31, Short))
        _LabelShow_31.Location = New System.Drawing.Point(3, 35)
        _LabelShow_31.Name = "_LabelShow_31"
        _LabelShow_31.RightToLeft = System.Windows.Forms.RightToLeft.No
        _LabelShow_31.Size = New System.Drawing.Size(64, 21)
        _LabelShow_31.TabIndex = 302
        _LabelShow_31.Text = "Dis In %"
        _LabelShow_31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ListGrid.CausesValidation = False
        ListGrid.DataSource = Nothing
        ListGrid.Location = New System.Drawing.Point(4, 108)
        ListGrid.Name = "ListGrid"
        ListGrid.OcxState = CType(resources.GetObject("ListGrid.OcxState"), System.Windows.Forms.AxHost.State)
        ListGrid.Size = New System.Drawing.Size(894, 134)
        ListGrid.TabIndex = 500
        ListGrid.TabStop = False
        _Label80_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _Label80_4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _Label80_4.ForeColor = System.Drawing.SystemColors.ControlText
        Label80.SetIndex(_Label80_4, CType(4, Short))
        _Label80_4.Location = New System.Drawing.Point(511, 12)
        _Label80_4.Name = "_Label80_4"
        _Label80_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        _Label80_4.Size = New System.Drawing.Size(68, 21)
        _Label80_4.TabIndex = 288
        _Label80_4.Text = "Remarks         "
        _Label80_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        _LabelShow_20.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _LabelShow_20.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _LabelShow_20.ForeColor = System.Drawing.SystemColors.ControlText
        LabelShow.SetIndex(_LabelShow_20, CType(20, Short))
        _LabelShow_20.Location = New System.Drawing.Point(753, 12)
        _LabelShow_20.Name = "_LabelShow_20"
        _LabelShow_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        _LabelShow_20.Size = New System.Drawing.Size(48, 21)
        _LabelShow_20.TabIndex = 269
        _LabelShow_20.Text = "S Plan"
        _LabelShow_20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        _LabelShow_20.Visible = False
        _Label80_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _Label80_6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _Label80_6.ForeColor = System.Drawing.SystemColors.ControlText
        Label80.SetIndex(_Label80_6, CType(6, Short))
        _Label80_6.Location = New System.Drawing.Point(175, 11)
        _Label80_6.Name = "_Label80_6"
        _Label80_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        _Label80_6.Size = New System.Drawing.Size(58, 22)
        _Label80_6.TabIndex = 291
        _Label80_6.Text = "Inv.Type"
        _Label80_6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        _Label1_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _Label1_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        _Label1_1.Location = New System.Drawing.Point(331, 12)
        _Label1_1.Name = "_Label1_1"
        _Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        _Label1_1.Size = New System.Drawing.Size(67, 21)
        _Label1_1.TabIndex = 211
        _Label1_1.Text = "Due Date"
        _Label1_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        _LabelShow_30.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _LabelShow_30.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _LabelShow_30.ForeColor = System.Drawing.SystemColors.ControlText
        LabelShow.SetIndex(_LabelShow_30, CType(30, Short))
        _LabelShow_30.Location = New System.Drawing.Point(4, 10)
        _LabelShow_30.Name = "_LabelShow_30"
        _LabelShow_30.RightToLeft = System.Windows.Forms.RightToLeft.No
        _LabelShow_30.Size = New System.Drawing.Size(64, 22)
        _LabelShow_30.TabIndex = 301
        _LabelShow_30.Text = "Billing On"
        _LabelShow_30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Check8.BackColor = System.Drawing.SystemColors.Control
        Check8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Check8.ForeColor = System.Drawing.SystemColors.ControlText
        Check8.Location = New System.Drawing.Point(0, 60)
        Check8.Name = "Check8"
        Check8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Check8.Size = New System.Drawing.Size(76, 14)
        Check8.TabIndex = 168
        Check8.Text = "Check8"
        Check8.UseVisualStyleBackColor = False
        Check8.Visible = False
        Text70.AcceptsReturn = True
        Text70.BackColor = System.Drawing.SystemColors.Window
        Text70.Cursor = System.Windows.Forms.Cursors.IBeam
        Text70.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Text70.ForeColor = System.Drawing.SystemColors.WindowText
        Text70.Location = New System.Drawing.Point(3, 66)
        Text70.MaxLength = 0
        Text70.Name = "Text70"
        Text70.RightToLeft = System.Windows.Forms.RightToLeft.No
        Text70.Size = New System.Drawing.Size(54, 20)
        Text70.TabIndex = 165
        Text70.Visible = False
        Label38.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Label38.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label38.ForeColor = System.Drawing.SystemColors.ControlText
        Label38.Location = New System.Drawing.Point(312, 245)
        Label38.Name = "Label38"
        Label38.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label38.Size = New System.Drawing.Size(28, 20)
        Label38.TabIndex = 117
        Label38.Text = "Tax"
        Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        _txtMaskBox_0.AllowPromptAsInput = False
        _txtMaskBox_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtMaskBox.SetIndex(_txtMaskBox_0, CType(0, Short))
        _txtMaskBox_0.Location = New System.Drawing.Point(252, 60)
        _txtMaskBox_0.Mask = "##/####"
        _txtMaskBox_0.Name = "_txtMaskBox_0"
        _txtMaskBox_0.Size = New System.Drawing.Size(70, 20)
        _txtMaskBox_0.TabIndex = 29
        _txtMaskBox_0.Visible = False
        Label300.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Label300.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label300.ForeColor = System.Drawing.SystemColors.ControlText
        Label300.Location = New System.Drawing.Point(472, 56)
        Label300.Name = "Label300"
        Label300.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label300.Size = New System.Drawing.Size(83, 16)
        Label300.TabIndex = 339
        Label300.TextAlign = System.Drawing.ContentAlignment.TopCenter
        _LabelShow_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _LabelShow_5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _LabelShow_5.ForeColor = System.Drawing.SystemColors.ControlText
        LabelShow.SetIndex(_LabelShow_5, CType(5, Short))
        _LabelShow_5.Location = New System.Drawing.Point(638, 69)
        _LabelShow_5.Name = "_LabelShow_5"
        _LabelShow_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        _LabelShow_5.Size = New System.Drawing.Size(55, 18)
        _LabelShow_5.TabIndex = 191
        _LabelShow_5.Text = "Free"
        _LabelShow_5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        _Shape6_1.BackColor = System.Drawing.Color.Transparent
        _Shape6_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Shape6.SetIndex(_Shape6_1, CType(1, Short))
        _Shape6_1.Location = New System.Drawing.Point(628, 113)
        _Shape6_1.Name = "_Shape6_1"
        _Shape6_1.Size = New System.Drawing.Size(242, 61)
        _Shape6_1.TabIndex = 340
        _Shape6_0.BackColor = System.Drawing.Color.Transparent
        _Shape6_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Shape6.SetIndex(_Shape6_0, CType(0, Short))
        _Shape6_0.Location = New System.Drawing.Point(656, 112)
        _Shape6_0.Name = "_Shape6_0"
        _Shape6_0.Size = New System.Drawing.Size(233, 57)
        _Shape6_0.TabIndex = 341
        _LabelShow_26.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _LabelShow_26.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _LabelShow_26.ForeColor = System.Drawing.SystemColors.ControlText
        LabelShow.SetIndex(_LabelShow_26, CType(26, Short))
        _LabelShow_26.Location = New System.Drawing.Point(691, 296)
        _LabelShow_26.Name = "_LabelShow_26"
        _LabelShow_26.RightToLeft = System.Windows.Forms.RightToLeft.No
        _LabelShow_26.Size = New System.Drawing.Size(119, 20)
        _LabelShow_26.TabIndex = 279
        _LabelShow_26.Text = "Other Adjustment"
        _LabelShow_26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        _LabelShow_25.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _LabelShow_25.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _LabelShow_25.ForeColor = System.Drawing.SystemColors.ControlText
        LabelShow.SetIndex(_LabelShow_25, CType(25, Short))
        _LabelShow_25.Location = New System.Drawing.Point(517, 320)
        _LabelShow_25.Name = "_LabelShow_25"
        _LabelShow_25.RightToLeft = System.Windows.Forms.RightToLeft.No
        _LabelShow_25.Size = New System.Drawing.Size(51, 21)
        _LabelShow_25.TabIndex = 278
        _LabelShow_25.Text = "Ex. Adj"
        _LabelShow_24.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _LabelShow_24.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _LabelShow_24.ForeColor = System.Drawing.SystemColors.ControlText
        LabelShow.SetIndex(_LabelShow_24, CType(24, Short))
        _LabelShow_24.Location = New System.Drawing.Point(206, 61)
        _LabelShow_24.Name = "_LabelShow_24"
        _LabelShow_24.RightToLeft = System.Windows.Forms.RightToLeft.No
        _LabelShow_24.Size = New System.Drawing.Size(47, 18)
        _LabelShow_24.TabIndex = 277
        _LabelShow_24.Text = "Exp Dt"
        _LabelShow_24.Visible = False
        _LabelShow_22.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _LabelShow_22.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _LabelShow_22.ForeColor = System.Drawing.SystemColors.ControlText
        LabelShow.SetIndex(_LabelShow_22, CType(22, Short))
        _LabelShow_22.Location = New System.Drawing.Point(290, 294)
        _LabelShow_22.Name = "_LabelShow_22"
        _LabelShow_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        _LabelShow_22.Size = New System.Drawing.Size(94, 19)
        _LabelShow_22.TabIndex = 276
        _LabelShow_22.Text = "P. Tax"
        _LabelShow_22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        _LabelShow_21.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _LabelShow_21.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _LabelShow_21.ForeColor = System.Drawing.SystemColors.ControlText
        LabelShow.SetIndex(_LabelShow_21, CType(21, Short))
        _LabelShow_21.Location = New System.Drawing.Point(5, 270)
        _LabelShow_21.Name = "_LabelShow_21"
        _LabelShow_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        _LabelShow_21.Size = New System.Drawing.Size(71, 18)
        _LabelShow_21.TabIndex = 275
        _LabelShow_21.Text = "No. of Item"
        _LabelShow_21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        _LabelShow_23.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _LabelShow_23.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _LabelShow_23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        LabelShow.SetIndex(_LabelShow_23, CType(23, Short))
        _LabelShow_23.Location = New System.Drawing.Point(651, 323)
        _LabelShow_23.Name = "_LabelShow_23"
        _LabelShow_23.RightToLeft = System.Windows.Forms.RightToLeft.No
        _LabelShow_23.Size = New System.Drawing.Size(108, 29)
        _LabelShow_23.TabIndex = 270
        _LabelShow_23.Text = "Net Amount"
        _LabelShow_23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        _lblTotCases_0.BackColor = System.Drawing.SystemColors.Window
        _lblTotCases_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        _lblTotCases_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _lblTotCases_0.ForeColor = System.Drawing.SystemColors.WindowText
        lblTotCases.SetIndex(_lblTotCases_0, CType(0, Short))
        _lblTotCases_0.Location = New System.Drawing.Point(534, 339)
        _lblTotCases_0.Name = "_lblTotCases_0"
        _lblTotCases_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        _lblTotCases_0.Size = New System.Drawing.Size(67, 20)
        _lblTotCases_0.TabIndex = 255
        _lblTotCases_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        _lblTotCases_0.Visible = False
        Label86.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Label86.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Label86.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label86.ForeColor = System.Drawing.SystemColors.WindowText
        Label86.Location = New System.Drawing.Point(77, 321)
        Label86.Name = "Label86"
        Label86.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label86.Size = New System.Drawing.Size(438, 19)
        Label86.TabIndex = 253
        _LabelShow_8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _LabelShow_8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _LabelShow_8.ForeColor = System.Drawing.SystemColors.ControlText
        LabelShow.SetIndex(_LabelShow_8, CType(8, Short))
        _LabelShow_8.Location = New System.Drawing.Point(746, 69)
        _LabelShow_8.Name = "_LabelShow_8"
        _LabelShow_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        _LabelShow_8.Size = New System.Drawing.Size(50, 18)
        _LabelShow_8.TabIndex = 194
        _LabelShow_8.Text = "Disc%"
        _LabelShow_8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        _LabelShow_7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
    End Sub

End Class
