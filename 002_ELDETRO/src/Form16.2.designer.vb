Partial Class Form16
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle41 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle42 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle43 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle44 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle40.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.No.DefaultCellStyle = DataGridViewCellStyle40
        Me.No.HeaderText = "No."
        Me.No.Name = "No"
        Me.No.Width = 55
        Me.Dgdate.HeaderText = "Date"
        Me.Dgdate.Name = "Dgdate"
        Me.Dgdate.Width = 98
        DataGridViewCellStyle41.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.DrAmt.DefaultCellStyle = DataGridViewCellStyle41
        Me.DrAmt.HeaderText = "Dr. Amt."
        Me.DrAmt.Name = "DrAmt"
        Me.DrAmt.Width = 75
        DataGridViewCellStyle42.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.CrAmt.DefaultCellStyle = DataGridViewCellStyle42
        Me.CrAmt.HeaderText = "Cr. Amt"
        Me.CrAmt.Name = "CrAmt"
        Me.CrAmt.Width = 75
        DataGridViewCellStyle43.Format = "dd/MM/yyyy"
        DataGridViewCellStyle43.NullValue = "NOTHING"
        Me.dgDueDate.DefaultCellStyle = DataGridViewCellStyle43
        Me.dgDueDate.HeaderText = "DueDate"
        Me.dgDueDate.Name = "dgDueDate"
        Me.dgDueDate.Width = 90
        Me.Narration.HeaderText = "Narration"
        Me.Narration.Name = "Narration"
        Me.Narration.Width = 118
        Me.SalePerson.HeaderText = "SalesPerson"
        Me.SalePerson.Name = "SalePerson"
        Me.SalePerson.Width = 110
        Me.Series.HeaderText = "Series"
        Me.Series.Name = "Series"
        Me.Series.Width = 53
        DataGridViewCellStyle44.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.salespersonno.DefaultCellStyle = DataGridViewCellStyle44
        Me.salespersonno.HeaderText = "Scode"
        Me.salespersonno.Name = "salespersonno"
        Me.salespersonno.Visible = False
        Me.TxtSalesPerson.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtSalesPerson.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSalesPerson.Location = New System.Drawing.Point(604, 41)
        Me.TxtSalesPerson.Name = "TxtSalesPerson"
        Me.TxtSalesPerson.Size = New System.Drawing.Size(109, 21)
        Me.TxtSalesPerson.TabIndex = 52
        Me.ToolTip1.SetToolTip(Me.TxtSalesPerson, "Press Enter/Dubble Click To Select Sales Person.")
        Me.TxtType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtType.Location = New System.Drawing.Point(3, 41)
        Me.TxtType.Name = "TxtType"
        Me.TxtType.Size = New System.Drawing.Size(90, 21)
        Me.TxtType.TabIndex = 45
        Me.ToolTip1.SetToolTip(Me.TxtType, "Press Enter/Dubble Click To Select Type.")
        Me.Command3.BackColor = System.Drawing.Color.Lime
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Location = New System.Drawing.Point(761, 40)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(30, 22)
        Me.Command3.TabIndex = 54
        Me.Command3.Text = "&Ok"
        Me.ToolTip1.SetToolTip(Me.Command3, "Press Alt+O To Add In Grid.")
        Me.Command3.UseVisualStyleBackColor = False
        Me.Text86.AcceptsReturn = True
        Me.Text86.BackColor = System.Drawing.SystemColors.Window
        Me.Text86.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text86.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text86.Location = New System.Drawing.Point(795, 6)
        Me.Text86.MaxLength = 0
        Me.Text86.Name = "Text86"
        Me.Text86.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text86.Size = New System.Drawing.Size(17, 21)
        Me.Text86.TabIndex = 134
        Me.Text86.Text = " "
        Me.Text86.Visible = False
        Me.Text44.AcceptsReturn = True
        Me.Text44.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text44.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text44.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text44.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text44.Location = New System.Drawing.Point(714, 41)
        Me.Text44.MaxLength = 50
        Me.Text44.Name = "Text44"
        Me.Text44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text44.Size = New System.Drawing.Size(46, 21)
        Me.Text44.TabIndex = 53
        Me.ToolTip1.SetToolTip(Me.Text44, "Press Enter/Dubble Click To Select Series.")
        Me.Text24.AllowPromptAsInput = False
        Me.Text24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text24.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text24.Location = New System.Drawing.Point(395, 41)
        Me.Text24.Mask = "##/##/####"
        Me.Text24.Name = "Text24"
        Me.Text24.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.Text24.Size = New System.Drawing.Size(90, 21)
        Me.Text24.TabIndex = 50
        Me.ToolTip1.SetToolTip(Me.Text24, "Please Enter Due Date.")
        Me.Text16.AllowPromptAsInput = False
        Me.Text16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text16.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text16.Location = New System.Drawing.Point(151, 41)
        Me.Text16.Mask = "##/##/####"
        Me.Text16.Name = "Text16"
        Me.Text16.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.Text16.Size = New System.Drawing.Size(94, 21)
        Me.Text16.TabIndex = 47
        Me.ToolTip1.SetToolTip(Me.Text16, "Please Enter Date.")
        Me.Text21.AcceptsReturn = True
        Me.Text21.BackColor = System.Drawing.SystemColors.Window
        Me.Text21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text21.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text21.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text21.Location = New System.Drawing.Point(246, 41)
        Me.Text21.MaxLength = 12
        Me.Text21.Name = "Text21"
        Me.Text21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text21.Size = New System.Drawing.Size(73, 21)
        Me.Text21.TabIndex = 48
        Me.Text21.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text21, "Please Enter Dr. Amount.")
        Me.Text22.AcceptsReturn = True
        Me.Text22.BackColor = System.Drawing.SystemColors.Window
        Me.Text22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text22.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text22.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text22.Location = New System.Drawing.Point(486, 41)
        Me.Text22.MaxLength = 100
        Me.Text22.Name = "Text22"
        Me.Text22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text22.Size = New System.Drawing.Size(117, 21)
        Me.Text22.TabIndex = 51
        Me.ToolTip1.SetToolTip(Me.Text22, "Please Enter Narration.")
        Me.Text20.AcceptsReturn = True
        Me.Text20.BackColor = System.Drawing.SystemColors.Window
        Me.Text20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text20.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text20.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text20.Location = New System.Drawing.Point(320, 41)
        Me.Text20.MaxLength = 12
        Me.Text20.Name = "Text20"
        Me.Text20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text20.Size = New System.Drawing.Size(74, 21)
        Me.Text20.TabIndex = 49
        Me.Text20.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text20, "Please Enter Cr. Amount.")
        Me.Text15.AcceptsReturn = True
        Me.Text15.BackColor = System.Drawing.SystemColors.Window
        Me.Text15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text15.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text15.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text15.Location = New System.Drawing.Point(94, 41)
        Me.Text15.MaxLength = 20
        Me.Text15.Name = "Text15"
        Me.Text15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text15.Size = New System.Drawing.Size(56, 21)
        Me.Text15.TabIndex = 46
        Me.ToolTip1.SetToolTip(Me.Text15, "Please Enter No.")
        Me.Label90.AutoSize = True
        Me.Label90.BackColor = System.Drawing.Color.Transparent
        Me.Label90.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label90.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label90.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label90.Location = New System.Drawing.Point(714, 22)
        Me.Label90.Name = "Label90"
        Me.Label90.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label90.Size = New System.Drawing.Size(45, 16)
        Me.Label90.TabIndex = 132
        Me.Label90.Text = "Series"
        Me.Label91.AutoSize = True
        Me.Label91.BackColor = System.Drawing.Color.Transparent
        Me.Label91.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label91.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label91.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label91.Location = New System.Drawing.Point(602, 22)
        Me.Label91.Name = "Label91"
        Me.Label91.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label91.Size = New System.Drawing.Size(86, 16)
        Me.Label91.TabIndex = 123
        Me.Label91.Text = "Sales Person"
        Me.Label92.AutoSize = True
        Me.Label92.BackColor = System.Drawing.Color.Transparent
        Me.Label92.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label92.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label92.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label92.Location = New System.Drawing.Point(397, 22)
        Me.Label92.Name = "Label92"
        Me.Label92.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label92.Size = New System.Drawing.Size(62, 16)
        Me.Label92.TabIndex = 102
        Me.Label92.Text = "Due Date"
        Me.Label93.AutoSize = True
        Me.Label93.BackColor = System.Drawing.Color.Transparent
        Me.Label93.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label93.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label93.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label93.Location = New System.Drawing.Point(488, 22)
        Me.Label93.Name = "Label93"
        Me.Label93.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label93.Size = New System.Drawing.Size(60, 16)
        Me.Label93.TabIndex = 95
        Me.Label93.Text = "Narration"
        Me.Label94.AutoSize = True
        Me.Label94.BackColor = System.Drawing.Color.Transparent
        Me.Label94.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label94.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label94.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label94.Location = New System.Drawing.Point(245, 22)
        Me.Label94.Name = "Label94"
        Me.Label94.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label94.Size = New System.Drawing.Size(55, 16)
        Me.Label94.TabIndex = 94
        Me.Label94.Text = "Dr. Amt."
        Me.Label95.AutoSize = True
        Me.Label95.BackColor = System.Drawing.Color.Transparent
        Me.Label95.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label95.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label95.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label95.Location = New System.Drawing.Point(320, 22)
        Me.Label95.Name = "Label95"
        Me.Label95.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label95.Size = New System.Drawing.Size(55, 16)
        Me.Label95.TabIndex = 93
        Me.Label95.Text = "Cr. Amt."
        Me.Label96.AutoSize = True
        Me.Label96.BackColor = System.Drawing.Color.Transparent
        Me.Label96.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label96.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label96.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label96.Location = New System.Drawing.Point(154, 22)
        Me.Label96.Name = "Label96"
        Me.Label96.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label96.Size = New System.Drawing.Size(35, 16)
        Me.Label96.TabIndex = 92
        Me.Label96.Text = "Date"
        Me.Label97.AutoSize = True
        Me.Label97.BackColor = System.Drawing.Color.Transparent
        Me.Label97.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label97.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label97.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label97.Location = New System.Drawing.Point(96, 22)
        Me.Label97.Name = "Label97"
        Me.Label97.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label97.Size = New System.Drawing.Size(28, 16)
        Me.Label97.TabIndex = 91
        Me.Label97.Text = "No."
        Me.Label98.AutoSize = True
        Me.Label98.BackColor = System.Drawing.Color.Transparent
        Me.Label98.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label98.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label98.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label98.Location = New System.Drawing.Point(2, 22)
        Me.Label98.Name = "Label98"
        Me.Label98.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label98.Size = New System.Drawing.Size(35, 16)
        Me.Label98.TabIndex = 90
        Me.Label98.Text = "Type"
        Me.Txtsaleperno.Location = New System.Drawing.Point(682, 35)
        Me.Txtsaleperno.Name = "Txtsaleperno"
        Me.Txtsaleperno.Size = New System.Drawing.Size(15, 21)
        Me.Txtsaleperno.TabIndex = 136
        Me.Txtsaleperno.Visible = False
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.txtSezNo)
        Me.Panel4.Controls.Add(Me.txtSez)
        Me.Panel4.Controls.Add(Me.Label56)
        Me.Panel4.Controls.Add(Me.Text13)
        Me.Panel4.Controls.Add(Me.Label12)
        Me.Panel4.Controls.Add(Me.Text14)
        Me.Panel4.Controls.Add(Me.Label13)
        Me.Panel4.Controls.Add(Me.TxtPartyType)
        Me.Panel4.Controls.Add(Me._Label55_0)
        Me.Panel4.Controls.Add(Me.Lblgstinfo)
        Me.Panel4.Controls.Add(Me.ChkUinNo)
        Me.Panel4.Controls.Add(Me.txtplacedelivery)
        Me.Panel4.Controls.Add(Me.Label51)
        Me.Panel4.Controls.Add(Me.txtplaceofsupply)
        Me.Panel4.Controls.Add(Me.Label50)
        Me.Panel4.Controls.Add(Me.txtModoftransport)
        Me.Panel4.Controls.Add(Me.Label70)
        Me.Panel4.Location = New System.Drawing.Point(362, 265)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(435, 112)
        Me.Panel4.TabIndex = 5
        Me.txtSezNo.Location = New System.Drawing.Point(45, 60)
        Me.txtSezNo.Name = "txtSezNo"
        Me.txtSezNo.Size = New System.Drawing.Size(27, 21)
        Me.txtSezNo.TabIndex = 202
        Me.txtSezNo.Visible = False
        Me.txtSez.AcceptsReturn = True
        Me.txtSez.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtSez.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSez.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSez.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSez.Location = New System.Drawing.Point(75, 65)
        Me.txtSez.MaxLength = 30
        Me.txtSez.Name = "txtSez"
        Me.txtSez.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSez.Size = New System.Drawing.Size(148, 21)
        Me.txtSez.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtSez, "Press Enter/Dubble Click To Select Sez.")
        Me.Label56.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label56.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label56.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label56.Location = New System.Drawing.Point(3, 65)
        Me.Label56.Name = "Label56"
        Me.Label56.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label56.Size = New System.Drawing.Size(49, 17)
        Me.Label56.TabIndex = 195
        Me.Label56.Text = "S.E.Z"
        Me.Text13.AcceptsReturn = True
        Me.Text13.BackColor = System.Drawing.SystemColors.Window
        Me.Text13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text13.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text13.Location = New System.Drawing.Point(302, 42)
        Me.Text13.MaxLength = 40
        Me.Text13.Name = "Text13"
        Me.Text13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text13.Size = New System.Drawing.Size(128, 21)
        Me.Text13.TabIndex = 39
        Me.Text13.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Text13, "Please Enter Cst/Tin No.")
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(230, 42)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(56, 16)
        Me.Label12.TabIndex = 163
        Me.Label12.Text = "CST/TIN"
        Me.Text14.AcceptsReturn = True
        Me.Text14.BackColor = System.Drawing.SystemColors.Window
        Me.Text14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text14.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text14.Location = New System.Drawing.Point(74, 42)
        Me.Text14.MaxLength = 15
        Me.Text14.Name = "Text14"
        Me.Text14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text14.Size = New System.Drawing.Size(147, 21)
        Me.Text14.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.Text14, "Please Enter Gst No.")
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(3, 42)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(57, 16)
        Me.Label13.TabIndex = 161
        Me.Label13.Text = "GST NO"
        Me.TxtPartyType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtPartyType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPartyType.Location = New System.Drawing.Point(147, 20)
        Me.TxtPartyType.Name = "TxtPartyType"
        Me.TxtPartyType.Size = New System.Drawing.Size(154, 21)
        Me.TxtPartyType.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.TxtPartyType, "Press Enter/Dubble Click To Select Gst Registration Type.")
        Me._Label55_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label55_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label55_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label55_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label55_0.Location = New System.Drawing.Point(3, 20)
        Me._Label55_0.Name = "_Label55_0"
        Me._Label55_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label55_0.Size = New System.Drawing.Size(138, 16)
        Me._Label55_0.TabIndex = 159
        Me._Label55_0.Text = "GST Registration Type"
        Me.Lblgstinfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Lblgstinfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lblgstinfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lblgstinfo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lblgstinfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lblgstinfo.Location = New System.Drawing.Point(-7, -1)
        Me.Lblgstinfo.Name = "Lblgstinfo"
        Me.Lblgstinfo.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Lblgstinfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lblgstinfo.Size = New System.Drawing.Size(518, 19)
        Me.Lblgstinfo.TabIndex = 147
        Me.Lblgstinfo.Text = "GST Information"
        Me.Lblgstinfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChkUinNo.AutoSize = True
        Me.ChkUinNo.Location = New System.Drawing.Point(168, 43)
        Me.ChkUinNo.Name = "ChkUinNo"
        Me.ChkUinNo.Size = New System.Drawing.Size(61, 19)
        Me.ChkUinNo.TabIndex = 196
        Me.ChkUinNo.Text = "IS UIN"
        Me.ChkUinNo.UseVisualStyleBackColor = True
        Me.ChkUinNo.Visible = False
        Me.txtplacedelivery.AcceptsReturn = True
        Me.txtplacedelivery.BackColor = System.Drawing.SystemColors.Window
        Me.txtplacedelivery.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtplacedelivery.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtplacedelivery.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtplacedelivery.Location = New System.Drawing.Point(108, 88)
        Me.txtplacedelivery.MaxLength = 60
        Me.txtplacedelivery.Name = "txtplacedelivery"
        Me.txtplacedelivery.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtplacedelivery.Size = New System.Drawing.Size(114, 21)
        Me.txtplacedelivery.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtplacedelivery, "Please Enter Place of Delivery.")
        Me.Label51.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label51.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label51.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label51.Location = New System.Drawing.Point(3, 88)
        Me.Label51.Name = "Label51"
        Me.Label51.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label51.Size = New System.Drawing.Size(104, 16)
        Me.Label51.TabIndex = 176
        Me.Label51.Text = "Place of Delivery"
        Me.txtplaceofsupply.AcceptsReturn = True
        Me.txtplaceofsupply.BackColor = System.Drawing.SystemColors.Window
        Me.txtplaceofsupply.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtplaceofsupply.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtplaceofsupply.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtplaceofsupply.Location = New System.Drawing.Point(327, 88)
        Me.txtplaceofsupply.MaxLength = 60
        Me.txtplaceofsupply.Name = "txtplaceofsupply"
        Me.txtplaceofsupply.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtplaceofsupply.Size = New System.Drawing.Size(103, 21)
        Me.txtplaceofsupply.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.txtplaceofsupply, "Please Enter Place of Supply.")
        Me.Label50.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label50.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label50.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label50.Location = New System.Drawing.Point(223, 88)
        Me.Label50.Name = "Label50"
        Me.Label50.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label50.Size = New System.Drawing.Size(99, 16)
        Me.Label50.TabIndex = 174
        Me.Label50.Text = "Place of Supply"
        Me.txtModoftransport.AcceptsReturn = True
        Me.txtModoftransport.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtModoftransport.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtModoftransport.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtModoftransport.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtModoftransport.Location = New System.Drawing.Point(340, 65)
        Me.txtModoftransport.MaxLength = 25
        Me.txtModoftransport.Name = "txtModoftransport"
        Me.txtModoftransport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtModoftransport.Size = New System.Drawing.Size(90, 21)
        Me.txtModoftransport.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtModoftransport, "Please Enter Mod Of Transport.")
        Me.Label70.BackColor = System.Drawing.Color.Transparent
        Me.Label70.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label70.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label70.Location = New System.Drawing.Point(223, 65)
        Me.Label70.Name = "Label70"
        Me.Label70.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label70.Size = New System.Drawing.Size(115, 16)
        Me.Label70.TabIndex = 156
        Me.Label70.Text = "Mode Of Transport"
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.Panel11)
        Me.Panel3.Controls.Add(Me.Command7)
        Me.Panel3.Controls.Add(Me.Label30)
        Me.Panel3.Controls.Add(Me.Command5)
        Me.Panel3.Controls.Add(Me.TxtBillingOn)
        Me.Panel3.Controls.Add(Me.Label14)
        Me.Panel3.Controls.Add(Me.Lblinvoceinfo)
        Me.Panel3.Controls.Add(Me.TxtHeadQtr)
        Me.Panel3.Controls.Add(Me.txtheadqtrNo)
        Me.Panel3.Controls.Add(Me.LblheadQtr)
        Me.Panel3.Controls.Add(Me.TxtMsrInfo)
        Me.Panel3.Controls.Add(Me.txtmsrno)
        Me.Panel3.Location = New System.Drawing.Point(3, 179)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(354, 69)
        Me.Panel3.TabIndex = 1
        Me.Panel11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel11.Controls.Add(Me.rbCash)
        Me.Panel11.Controls.Add(Me.rbNo)
        Me.Panel11.Controls.Add(Me.rbCredit)
        Me.Panel11.Location = New System.Drawing.Point(150, 21)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(182, 20)
        Me.Panel11.TabIndex = 11
        Me.rbCash.AutoSize = True
        Me.rbCash.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.rbCash.Location = New System.Drawing.Point(2, -1)
        Me.rbCash.Name = "rbCash"
        Me.rbCash.Size = New System.Drawing.Size(56, 20)
        Me.rbCash.TabIndex = 0
        Me.rbCash.TabStop = True
        Me.rbCash.Text = "Cash"
        Me.rbCash.UseVisualStyleBackColor = True
        Me.rbNo.AutoSize = True
        Me.rbNo.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.rbNo.Location = New System.Drawing.Point(126, -1)
        Me.rbNo.Name = "rbNo"
        Me.rbNo.Size = New System.Drawing.Size(42, 20)
        Me.rbNo.TabIndex = 2
        Me.rbNo.TabStop = True
        Me.rbNo.Text = "No"
        Me.rbNo.UseVisualStyleBackColor = True
        Me.rbCredit.AutoSize = True
        Me.rbCredit.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.rbCredit.ImageKey = "(none)"
        Me.rbCredit.Location = New System.Drawing.Point(60, -1)
        Me.rbCredit.Name = "rbCredit"
        Me.rbCredit.Size = New System.Drawing.Size(60, 20)
        Me.rbCredit.TabIndex = 1
        Me.rbCredit.TabStop = True
        Me.rbCredit.Text = "Credit"
        Me.rbCredit.UseVisualStyleBackColor = True
        Me.Command7.BackColor = System.Drawing.Color.Lime
        Me.Command7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command7.Font = New System.Drawing.Font("Webdings", 9.0!)
        Me.Command7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command7.Location = New System.Drawing.Point(328, 43)
        Me.Command7.Name = "Command7"
        Me.Command7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command7.Size = New System.Drawing.Size(23, 22)
        Me.Command7.TabIndex = 154
        Me.Command7.TabStop = False
        Me.Command7.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command7, "Click Here To Create Msr Info.")
        Me.Command7.UseVisualStyleBackColor = False
        Me.Label30.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label30.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label30.Location = New System.Drawing.Point(199, 46)
        Me.Label30.Name = "Label30"
        Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label30.Size = New System.Drawing.Size(37, 16)
        Me.Label30.TabIndex = 153
        Me.Label30.Text = "MSR"
        Me.Command5.BackColor = System.Drawing.Color.Lime
        Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command5.Font = New System.Drawing.Font("Webdings", 9.0!)
        Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command5.Location = New System.Drawing.Point(178, 43)
        Me.Command5.Name = "Command5"
        Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command5.Size = New System.Drawing.Size(21, 22)
        Me.Command5.TabIndex = 151
        Me.Command5.TabStop = False
        Me.Command5.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command5, "Click Here To Create Head Qtr Name.")
        Me.Command5.UseVisualStyleBackColor = False
        Me.TxtBillingOn.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtBillingOn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtBillingOn.Location = New System.Drawing.Point(65, 21)
        Me.TxtBillingOn.Name = "TxtBillingOn"
        Me.TxtBillingOn.Size = New System.Drawing.Size(75, 21)
        Me.TxtBillingOn.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.TxtBillingOn, "Press Enter/Dubble Click To Select Billing On.")
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(2, 23)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(64, 16)
        Me.Label14.TabIndex = 148
        Me.Label14.Text = "Billing On"
        Me.Lblinvoceinfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Lblinvoceinfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lblinvoceinfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lblinvoceinfo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lblinvoceinfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lblinvoceinfo.Location = New System.Drawing.Point(-8, -1)
        Me.Lblinvoceinfo.Name = "Lblinvoceinfo"
        Me.Lblinvoceinfo.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Lblinvoceinfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lblinvoceinfo.Size = New System.Drawing.Size(490, 19)
        Me.Lblinvoceinfo.TabIndex = 146
        Me.Lblinvoceinfo.Text = "Invoice Information"
        Me.Lblinvoceinfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TxtHeadQtr.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtHeadQtr.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtHeadQtr.Location = New System.Drawing.Point(65, 44)
        Me.TxtHeadQtr.Name = "TxtHeadQtr"
        Me.TxtHeadQtr.Size = New System.Drawing.Size(116, 21)
        Me.TxtHeadQtr.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.TxtHeadQtr, "Press Enter/Dubble Click To Select Head Qtr Name." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.txtheadqtrNo.Location = New System.Drawing.Point(333, 23)
        Me.txtheadqtrNo.Name = "txtheadqtrNo"
        Me.txtheadqtrNo.Size = New System.Drawing.Size(23, 21)
        Me.txtheadqtrNo.TabIndex = 167
        Me.txtheadqtrNo.Visible = False
        Me.LblheadQtr.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LblheadQtr.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblheadQtr.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblheadQtr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblheadQtr.Location = New System.Drawing.Point(2, 46)
        Me.LblheadQtr.Name = "LblheadQtr"
        Me.LblheadQtr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblheadQtr.Size = New System.Drawing.Size(63, 16)
        Me.LblheadQtr.TabIndex = 150
        Me.LblheadQtr.Text = "Head Qtr."
        Me.TxtMsrInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtMsrInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMsrInfo.Location = New System.Drawing.Point(239, 44)
        Me.TxtMsrInfo.Name = "TxtMsrInfo"
        Me.TxtMsrInfo.Size = New System.Drawing.Size(90, 21)
        Me.TxtMsrInfo.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.TxtMsrInfo, "Press Enter/Dubble Click To Select Msr Name.")
        Me.txtmsrno.Location = New System.Drawing.Point(273, 44)
        Me.txtmsrno.Name = "txtmsrno"
        Me.txtmsrno.Size = New System.Drawing.Size(23, 21)
        Me.txtmsrno.TabIndex = 166
        Me.txtmsrno.Visible = False
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Text29)
        Me.Panel2.Controls.Add(Me.Label31)
        Me.Panel2.Controls.Add(Me.Text11)
        Me.Panel2.Controls.Add(Me.Text12)
        Me.Panel2.Controls.Add(Me.Label10)
        Me.Panel2.Controls.Add(Me.Label11)
        Me.Panel2.Controls.Add(Me.Text8)
        Me.Panel2.Controls.Add(Me.Text9)
        Me.Panel2.Controls.Add(Me.Text10)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.Text7)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.txtstateno)
        Me.Panel2.Controls.Add(Me.Text5)
        Me.Panel2.Controls.Add(Me.Text6)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.LblAddress3)
        Me.Panel2.Controls.Add(Me.LblAddress2)
        Me.Panel2.Controls.Add(Me.Text37)
        Me.Panel2.Controls.Add(Me.Text3)
        Me.Panel2.Controls.Add(Me.Text4)
        Me.Panel2.Controls.Add(Me.Label27)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Location = New System.Drawing.Point(362, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(435, 174)
        Me.Panel2.TabIndex = 3
        Me.Text29.AcceptsReturn = True
        Me.Text29.BackColor = System.Drawing.SystemColors.Window
        Me.Text29.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text29.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text29.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text29.Location = New System.Drawing.Point(281, 106)
        Me.Text29.MaxLength = 60
        Me.Text29.Name = "Text29"
        Me.Text29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text29.Size = New System.Drawing.Size(149, 21)
        Me.Text29.TabIndex = 25
        Me.ToolTip1.SetToolTip(Me.Text29, "Please Enter Ref. By.")
        Me.Label31.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label31.Location = New System.Drawing.Point(225, 106)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label31.Size = New System.Drawing.Size(58, 16)
        Me.Label31.TabIndex = 170
        Me.Label31.Text = " Ref. By"
        Me.Text11.AcceptsReturn = True
        Me.Text11.BackColor = System.Drawing.SystemColors.Window
        Me.Text11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text11.Location = New System.Drawing.Point(310, 150)
        Me.Text11.MaxLength = 15
        Me.Text11.Name = "Text11"
        Me.Text11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text11.Size = New System.Drawing.Size(120, 21)
        Me.Text11.TabIndex = 30
        Me.ToolTip1.SetToolTip(Me.Text11, "Please Enter Fax No.")
        Me.Text12.AcceptsReturn = True
        Me.Text12.BackColor = System.Drawing.SystemColors.Window
        Me.Text12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text12.Location = New System.Drawing.Point(108, 150)
        Me.Text12.MaxLength = 50
        Me.Text12.Name = "Text12"
        Me.Text12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text12.Size = New System.Drawing.Size(117, 21)
        Me.Text12.TabIndex = 29
        Me.ToolTip1.SetToolTip(Me.Text12, "Please Enter E-Mail Id.")
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(242, 151)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(50, 16)
        Me.Label10.TabIndex = 168
        Me.Label10.Text = "Fax No"
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(3, 151)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(69, 16)
        Me.Label11.TabIndex = 167
        Me.Label11.Text = "E - Mail ID"
        Me.Text8.AcceptsReturn = True
        Me.Text8.BackColor = System.Drawing.SystemColors.Window
        Me.Text8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text8.Location = New System.Drawing.Point(108, 128)
        Me.Text8.MaxLength = 20
        Me.Text8.Name = "Text8"
        Me.Text8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text8.Size = New System.Drawing.Size(99, 21)
        Me.Text8.TabIndex = 26
        Me.ToolTip1.SetToolTip(Me.Text8, "Please Enter Phone1.")
        Me.Text9.AcceptsReturn = True
        Me.Text9.BackColor = System.Drawing.SystemColors.Window
        Me.Text9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text9.Location = New System.Drawing.Point(226, 128)
        Me.Text9.MaxLength = 20
        Me.Text9.Name = "Text9"
        Me.Text9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text9.Size = New System.Drawing.Size(99, 21)
        Me.Text9.TabIndex = 27
        Me.ToolTip1.SetToolTip(Me.Text9, "Please Enter Phone2.")
        Me.Text10.AcceptsReturn = True
        Me.Text10.BackColor = System.Drawing.SystemColors.Window
        Me.Text10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text10.Location = New System.Drawing.Point(340, 128)
        Me.Text10.MaxLength = 20
        Me.Text10.Name = "Text10"
        Me.Text10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text10.Size = New System.Drawing.Size(90, 21)
        Me.Text10.TabIndex = 28
        Me.ToolTip1.SetToolTip(Me.Text10, "Please Enter Phone3.")
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(3, 128)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(102, 16)
        Me.Label7.TabIndex = 164
        Me.Label7.Text = "Phone No(1/2/3)"
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(209, 131)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(14, 15)
        Me.Label8.TabIndex = 163
        Me.Label8.Text = "+"
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(328, 130)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(10, 16)
        Me.Label9.TabIndex = 162
        Me.Label9.Text = "+"
        Me.Text7.AcceptsReturn = True
        Me.Text7.BackColor = System.Drawing.SystemColors.Window
        Me.Text7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text7.Location = New System.Drawing.Point(108, 106)
        Me.Text7.MaxLength = 6
        Me.Text7.Name = "Text7"
        Me.Text7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text7.Size = New System.Drawing.Size(117, 21)
        Me.Text7.TabIndex = 24
        Me.ToolTip1.SetToolTip(Me.Text7, "Please Enter Pin Code.")
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(3, 106)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(61, 16)
        Me.Label6.TabIndex = 158
        Me.Label6.Text = "Pin Code"
        Me.txtstateno.AcceptsReturn = True
        Me.txtstateno.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtstateno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtstateno.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtstateno.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtstateno.Location = New System.Drawing.Point(401, 84)
        Me.txtstateno.MaxLength = 50
        Me.txtstateno.Multiline = True
        Me.txtstateno.Name = "txtstateno"
        Me.txtstateno.ReadOnly = True
        Me.txtstateno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtstateno.Size = New System.Drawing.Size(29, 20)
        Me.txtstateno.TabIndex = 156
        Me.txtstateno.TabStop = False
        Me.Text5.AcceptsReturn = True
        Me.Text5.BackColor = System.Drawing.SystemColors.Window
        Me.Text5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text5.Location = New System.Drawing.Point(108, 84)
        Me.Text5.MaxLength = 20
        Me.Text5.Name = "Text5"
        Me.Text5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text5.Size = New System.Drawing.Size(117, 21)
        Me.Text5.TabIndex = 22
        Me.ToolTip1.SetToolTip(Me.Text5, "Please Enter City.")
        Me.Text6.AcceptsReturn = True
        Me.Text6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text6.Location = New System.Drawing.Point(281, 84)
        Me.Text6.MaxLength = 30
        Me.Text6.Name = "Text6"
        Me.Text6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text6.Size = New System.Drawing.Size(119, 21)
        Me.Text6.TabIndex = 23
        Me.ToolTip1.SetToolTip(Me.Text6, "Press Enter/Dubble Click To Select State Name.")
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(3, 84)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(31, 16)
        Me.Label4.TabIndex = 155
        Me.Label4.Text = "City"
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(229, 86)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(43, 16)
        Me.Label5.TabIndex = 154
        Me.Label5.Text = " State"
        Me.LblAddress3.BackColor = System.Drawing.Color.Transparent
        Me.LblAddress3.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblAddress3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAddress3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblAddress3.Location = New System.Drawing.Point(3, 62)
        Me.LblAddress3.Name = "LblAddress3"
        Me.LblAddress3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblAddress3.Size = New System.Drawing.Size(67, 16)
        Me.LblAddress3.TabIndex = 151
        Me.LblAddress3.Text = "Address 3"
        Me.LblAddress2.BackColor = System.Drawing.Color.Transparent
        Me.LblAddress2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblAddress2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAddress2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblAddress2.Location = New System.Drawing.Point(3, 40)
        Me.LblAddress2.Name = "LblAddress2"
        Me.LblAddress2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblAddress2.Size = New System.Drawing.Size(67, 16)
        Me.LblAddress2.TabIndex = 150
        Me.LblAddress2.Text = "Address 2"
        Me.Text37.AcceptsReturn = True
        Me.Text37.BackColor = System.Drawing.SystemColors.Window
        Me.Text37.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text37.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text37.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text37.Location = New System.Drawing.Point(108, 62)
        Me.Text37.MaxLength = 60
        Me.Text37.Name = "Text37"
        Me.Text37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text37.Size = New System.Drawing.Size(322, 21)
        Me.Text37.TabIndex = 21
        Me.ToolTip1.SetToolTip(Me.Text37, "Please Enter Address 3.")
        Me.Text3.AcceptsReturn = True
        Me.Text3.BackColor = System.Drawing.SystemColors.Window
        Me.Text3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text3.Location = New System.Drawing.Point(108, 18)
        Me.Text3.MaxLength = 60
        Me.Text3.Name = "Text3"
        Me.Text3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text3.Size = New System.Drawing.Size(322, 21)
        Me.Text3.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.Text3, "Please Enter Address 1.")
        Me.Text4.AcceptsReturn = True
        Me.Text4.BackColor = System.Drawing.SystemColors.Window
        Me.Text4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text4.Location = New System.Drawing.Point(108, 40)
        Me.Text4.MaxLength = 60
        Me.Text4.Name = "Text4"
        Me.Text4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text4.Size = New System.Drawing.Size(322, 21)
        Me.Text4.TabIndex = 20
        Me.ToolTip1.SetToolTip(Me.Text4, "Please Enter Address 2.")
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(3, 18)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(67, 16)
        Me.Label27.TabIndex = 149
        Me.Label27.Text = "Address 1"
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(-7, -3)
        Me.Label3.Name = "Label3"
        Me.Label3.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(704, 19)
        Me.Label3.TabIndex = 145
        Me.Label3.Text = "Account Address "
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.PnlManagement)
        Me.Panel1.Controls.Add(Me.chkUseForOtherAdj)
        Me.Panel1.Controls.Add(Me.Text17)
        Me.Panel1.Controls.Add(Me.Text30)
        Me.Panel1.Controls.Add(Me.Label35)
        Me.Panel1.Controls.Add(Me.Label38)
        Me.Panel1.Controls.Add(Me.TxtStatus)
        Me.Panel1.Controls.Add(Me.Text18)
        Me.Panel1.Controls.Add(Me.Lblopdate)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.Command6)
        Me.Panel1.Controls.Add(Me.checkSupplier)
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Controls.Add(Me.Text25)
        Me.Panel1.Controls.Add(Me.Label25)
        Me.Panel1.Controls.Add(Me.Text34)
        Me.Panel1.Controls.Add(Me.Label40)
        Me.Panel1.Controls.Add(Me.Text2)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Text1)
        Me.Panel1.Controls.Add(Me.Text39)
        Me.Panel1.Controls.Add(Me.LblPartyinfo)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.TxtgroupNo)
        Me.Panel1.Controls.Add(Me.Combo2)
        Me.Panel1.Location = New System.Drawing.Point(3, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(354, 176)
        Me.Panel1.TabIndex = 0
        Me.PnlManagement.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PnlManagement.Controls.Add(Me.RbStaffPerson)
        Me.PnlManagement.Controls.Add(Me.RbSalesPerson)
        Me.PnlManagement.Location = New System.Drawing.Point(230, 84)
        Me.PnlManagement.Name = "PnlManagement"
        Me.PnlManagement.Size = New System.Drawing.Size(119, 23)
        Me.PnlManagement.TabIndex = 4
        Me.PnlManagement.TabStop = True
        Me.PnlManagement.Visible = False
        Me.RbStaffPerson.AutoSize = True
        Me.RbStaffPerson.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RbStaffPerson.Location = New System.Drawing.Point(62, 2)
        Me.RbStaffPerson.Name = "RbStaffPerson"
        Me.RbStaffPerson.Size = New System.Drawing.Size(60, 19)
        Me.RbStaffPerson.TabIndex = 2
        Me.RbStaffPerson.TabStop = True
        Me.RbStaffPerson.Text = "Admin"
        Me.RbStaffPerson.UseVisualStyleBackColor = False
        Me.RbSalesPerson.AutoSize = True
        Me.RbSalesPerson.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RbSalesPerson.Checked = True
        Me.RbSalesPerson.Location = New System.Drawing.Point(1, 2)
        Me.RbSalesPerson.Name = "RbSalesPerson"
        Me.RbSalesPerson.Size = New System.Drawing.Size(57, 19)
        Me.RbSalesPerson.TabIndex = 1
        Me.RbSalesPerson.TabStop = True
        Me.RbSalesPerson.Text = "Sales"
        Me.RbSalesPerson.UseVisualStyleBackColor = False
        Me.chkUseForOtherAdj.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkUseForOtherAdj.Cursor = System.Windows.Forms.Cursors.Default

    End Sub

End Class
