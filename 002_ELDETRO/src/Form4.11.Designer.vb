Partial Class Form4
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        '
        'Command13
        '
        Me.Command13.BackColor = System.Drawing.Color.Lime
        Me.Command13.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command13.Font = New System.Drawing.Font("Webdings", 9.0!)
        Me.Command13.Location = New System.Drawing.Point(174, 111)
        Me.Command13.Name = "Command13"
        Me.Command13.Size = New System.Drawing.Size(18, 22)
        Me.Command13.TabIndex = 275
        Me.Command13.TabStop = False
        Me.Command13.Text = "2"
        Me.Command13.UseVisualStyleBackColor = False
        '
        'Command11
        '
        Me.Command11.BackColor = System.Drawing.Color.Lime
        Me.Command11.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command11.Font = New System.Drawing.Font("Webdings", 9.0!)
        Me.Command11.Location = New System.Drawing.Point(174, 65)
        Me.Command11.Name = "Command11"
        Me.Command11.Size = New System.Drawing.Size(18, 22)
        Me.Command11.TabIndex = 276
        Me.Command11.TabStop = False
        Me.Command11.Text = "2"
        Me.Command11.UseVisualStyleBackColor = False
        '
        'Command10
        '
        Me.Command10.BackColor = System.Drawing.Color.Lime
        Me.Command10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command10.Font = New System.Drawing.Font("Webdings", 9.0!)
        Me.Command10.Location = New System.Drawing.Point(174, 42)
        Me.Command10.Name = "Command10"
        Me.Command10.Size = New System.Drawing.Size(18, 22)
        Me.Command10.TabIndex = 277
        Me.Command10.TabStop = False
        Me.Command10.Text = "2"
        Me.Command10.UseVisualStyleBackColor = False
        '
        '_Label64_0
        '
        Me._Label64_0.AutoSize = True
        Me._Label64_0.BackColor = System.Drawing.Color.Transparent
        Me._Label64_0.Location = New System.Drawing.Point(4, 113)
        Me._Label64_0.Name = "_Label64_0"
        Me._Label64_0.Size = New System.Drawing.Size(84, 14)
        Me._Label64_0.TabIndex = 10
        Me._Label64_0.Text = "Tin Tax"
        '
        '_Label63_0
        '
        Me._Label63_0.AutoSize = True
        Me._Label63_0.BackColor = System.Drawing.Color.Transparent
        Me._Label63_0.Location = New System.Drawing.Point(4, 90)
        Me._Label63_0.Name = "_Label63_0"
        Me._Label63_0.Size = New System.Drawing.Size(84, 14)
        Me._Label63_0.TabIndex = 8
        Me._Label63_0.Text = "ToutTax"
        '
        '_Label16_0
        '
        Me._Label16_0.AutoSize = True
        Me._Label16_0.BackColor = System.Drawing.Color.Transparent
        Me._Label16_0.Location = New System.Drawing.Point(4, 44)
        Me._Label16_0.Name = "_Label16_0"
        Me._Label16_0.Size = New System.Drawing.Size(84, 14)
        Me._Label16_0.TabIndex = 4
        Me._Label16_0.Text = "PURTax"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Location = New System.Drawing.Point(4, 67)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(84, 14)
        Me.Label18.TabIndex = 6
        Me.Label18.Text = "SaleTax"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(3, 4)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(84, 14)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Tax Details"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(92, 24)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(84, 14)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Local"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(266, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 14)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Interstate"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.pnlProductSearch)
        Me.Panel1.Controls.Add(Me.lblProductShow)
        Me.Panel1.Controls.Add(Me.Text2)
        Me.Panel1.Controls.Add(Me.CheckBox1)
        Me.Panel1.Controls.Add(Me.Text34)
        Me.Panel1.Controls.Add(Me.Command18)
        Me.Panel1.Controls.Add(Me.Label41)
        Me.Panel1.Controls.Add(Me.Text31)
        Me.Panel1.Controls.Add(Me.Text32)
        Me.Panel1.Controls.Add(Me.Label37)
        Me.Panel1.Controls.Add(Me.Label38)
        Me.Panel1.Controls.Add(Me.TextBox1)
        Me.Panel1.Controls.Add(Me.Check6)
        Me.Panel1.Controls.Add(Me.txtCompany)
        Me.Panel1.Controls.Add(Me.txtCode)
        Me.Panel1.Controls.Add(Me.Command8)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.Label25)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Txtpno1)
        Me.Panel1.Controls.Add(Me.Text7)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.txtUnitNo)
        Me.Panel1.Controls.Add(Me.Text5)
        Me.Panel1.Controls.Add(Me.Text6)
        Me.Panel1.Controls.Add(Me.txtUnit)
        Me.Panel1.Controls.Add(Me.Text1)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Command6)
        Me.Panel1.Controls.Add(Me.Command7)
        Me.Panel1.Controls.Add(Me.txtgno)
        Me.Panel1.Controls.Add(Me.txtGroupName)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Text35)
        Me.Panel1.Controls.Add(Me.Combo6)
        Me.Panel1.Controls.Add(Me.Combo3)
        Me.Panel1.Location = New System.Drawing.Point(3, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(295, 269)
        Me.Panel1.TabIndex = 0
        '
        'lblProductShow
        '
        Me.lblProductShow.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductShow.ForeColor = System.Drawing.Color.Blue
        Me.lblProductShow.Location = New System.Drawing.Point(4, 248)
        Me.lblProductShow.Name = "lblProductShow"
        Me.lblProductShow.Size = New System.Drawing.Size(285, 16)
        Me.lblProductShow.TabIndex = 38
        '
        'pnlProductSearch
        '
        Me.pnlProductSearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlProductSearch.Controls.Add(Me.dgvProductSearch)
        Me.pnlProductSearch.Location = New System.Drawing.Point(90, 48)
        Me.pnlProductSearch.Name = "pnlProductSearch"
        Me.pnlProductSearch.Size = New System.Drawing.Size(200, 196)
        Me.pnlProductSearch.TabIndex = 39
        Me.pnlProductSearch.Visible = False
        '
        'dgvProductSearch
        '
        Me.dgvProductSearch.AllowUserToAddRows = False
        Me.dgvProductSearch.AllowUserToDeleteRows = False
        Me.dgvProductSearch.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvProductSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvProductSearch.Location = New System.Drawing.Point(0, 0)
        Me.dgvProductSearch.Name = "dgvProductSearch"
        Me.dgvProductSearch.ReadOnly = True
        Me.dgvProductSearch.RowHeadersVisible = False
        Me.dgvProductSearch.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvProductSearch.Size = New System.Drawing.Size(198, 194)
        Me.dgvProductSearch.TabIndex = 0
        '
        'Text2
        '
        Me.Text2.AcceptsReturn = True
        Me.Text2.Location = New System.Drawing.Point(90, 26)
        Me.Text2.Name = "Text2"
        Me.Text2.Size = New System.Drawing.Size(196, 20)
        Me.Text2.TabIndex = 2
        Me.Text2.MaxLength = 60
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(4, 226)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(100, 18)
        Me.CheckBox1.TabIndex = 36
        Me.CheckBox1.Text = "CheckBox1"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Text34
        '
        Me.Text34.AcceptsReturn = True
        Me.Text34.Location = New System.Drawing.Point(220, 158)
        Me.Text34.Name = "Text34"
        Me.Text34.Size = New System.Drawing.Size(66, 20)
        Me.Text34.TabIndex = 31
        '
        'Command18
        '
        Me.Command18.BackColor = System.Drawing.Color.Lime
        Me.Command18.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command18.Location = New System.Drawing.Point(262, 202)
        Me.Command18.Name = "Command18"
        Me.Command18.Size = New System.Drawing.Size(24, 22)
        Me.Command18.TabIndex = 37
        Me.Command18.TabStop = False
        Me.Command18.Text = "..."
        Me.Command18.UseVisualStyleBackColor = False
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Location = New System.Drawing.Point(4, 160)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(84, 14)
        Me.Label41.TabIndex = 30
        Me.Label41.Text = "Mfg./Case/Rack"
        '
        'Text31
        '
        Me.Text31.AcceptsReturn = True
        Me.Text31.Location = New System.Drawing.Point(90, 158)
        Me.Text31.Name = "Text31"
        Me.Text31.Size = New System.Drawing.Size(60, 20)
        Me.Text31.TabIndex = 32
        '
        'Text32
        '
        Me.Text32.AcceptsReturn = True
        Me.Text32.Location = New System.Drawing.Point(154, 158)
        Me.Text32.Name = "Text32"
        Me.Text32.Size = New System.Drawing.Size(62, 20)
        Me.Text32.TabIndex = 33
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.Location = New System.Drawing.Point(4, 182)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(84, 14)
        Me.Label37.TabIndex = 34
        Me.Label37.Text = "Alias"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.Location = New System.Drawing.Point(4, 204)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(84, 14)
        Me.Label38.TabIndex = 35
        Me.Label38.Text = "Company Code"
        '
        'TextBox1
        '
        Me.TextBox1.AcceptsReturn = True
        Me.TextBox1.Location = New System.Drawing.Point(90, 202)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(170, 20)
        Me.TextBox1.TabIndex = 36
        '
        'Check6
        '
        Me.Check6.AutoSize = True
        Me.Check6.Location = New System.Drawing.Point(150, 226)
        Me.Check6.Name = "Check6"
        Me.Check6.Size = New System.Drawing.Size(100, 18)
        Me.Check6.TabIndex = 37
        Me.Check6.Text = "Check6"
        Me.Check6.UseVisualStyleBackColor = True
        '
        'txtCompany
        '
        Me.txtCompany.AcceptsReturn = True
        Me.txtCompany.Location = New System.Drawing.Point(90, 48)
        Me.txtCompany.Name = "txtCompany"
        Me.txtCompany.Size = New System.Drawing.Size(170, 20)
        Me.txtCompany.TabIndex = 5
        '
        'txtCode
        '
        Me.txtCode.AcceptsReturn = True
        Me.txtCode.Location = New System.Drawing.Point(90, 4)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(60, 20)
        Me.txtCode.TabIndex = 0
        '
        'Command8
        '
        Me.Command8.BackColor = System.Drawing.Color.Lime
        Me.Command8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command8.Font = New System.Drawing.Font("Webdings", 9.0!)
        Me.Command8.Location = New System.Drawing.Point(262, 48)
        Me.Command8.Name = "Command8"
        Me.Command8.Size = New System.Drawing.Size(18, 22)
        Me.Command8.TabIndex = 6
        Me.Command8.TabStop = False
        Me.Command8.Text = "2"
        Me.Command8.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(4, 50)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(84, 14)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "Company"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Location = New System.Drawing.Point(154, 6)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(84, 14)
        Me.Label25.TabIndex = 20
        Me.Label25.Text = "No."
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(4, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 14)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Product"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(4, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(84, 14)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "Code"
        '
        'Txtpno1
        '
        Me.Txtpno1.AcceptsReturn = True
        Me.Txtpno1.Location = New System.Drawing.Point(232, 4)
        Me.Txtpno1.Name = "Txtpno1"
        Me.Txtpno1.Size = New System.Drawing.Size(56, 20)
        Me.Txtpno1.TabIndex = 21
        Me.Txtpno1.Visible = False
        '
        'Text7
        '
        Me.Text7.AcceptsReturn = True
        Me.Text7.Location = New System.Drawing.Point(180, 4)
        Me.Text7.Name = "Text7"
        Me.Text7.Size = New System.Drawing.Size(50, 20)
        Me.Text7.TabIndex = 22
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(4, 94)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 14)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Unit"
        '
        'txtUnitNo
        '
        Me.txtUnitNo.AcceptsReturn = True
        Me.txtUnitNo.Location = New System.Drawing.Point(90, 92)
        Me.txtUnitNo.Name = "txtUnitNo"
        Me.txtUnitNo.Size = New System.Drawing.Size(36, 20)
        Me.txtUnitNo.TabIndex = 11
        '
        'Text5
        '
        Me.Text5.AcceptsReturn = True
        Me.Text5.Location = New System.Drawing.Point(90, 114)
        Me.Text5.Name = "Text5"
        Me.Text5.Size = New System.Drawing.Size(50, 20)
        Me.Text5.TabIndex = 15
        '
        'Text6
        '
        Me.Text6.AcceptsReturn = True
        Me.Text6.Location = New System.Drawing.Point(160, 114)
        Me.Text6.Name = "Text6"
        Me.Text6.Size = New System.Drawing.Size(50, 20)
        Me.Text6.TabIndex = 16
        '
        'txtUnit
        '
        Me.txtUnit.AcceptsReturn = True
        Me.txtUnit.Location = New System.Drawing.Point(128, 92)
        Me.txtUnit.Name = "txtUnit"
        Me.txtUnit.Size = New System.Drawing.Size(132, 20)
        Me.txtUnit.TabIndex = 12
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.Location = New System.Drawing.Point(90, 180)
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(196, 20)
        Me.Text1.TabIndex = 18
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(4, 116)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(84, 14)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Packing"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(144, 116)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(84, 14)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "X"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(4, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 14)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Group"
        '
        'Command6
        '
        Me.Command6.BackColor = System.Drawing.Color.Lime
        Me.Command6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command6.Font = New System.Drawing.Font("Webdings", 9.0!)
        Me.Command6.Location = New System.Drawing.Point(262, 92)
        Me.Command6.Name = "Command6"
        Me.Command6.Size = New System.Drawing.Size(18, 22)
        Me.Command6.TabIndex = 13
        Me.Command6.TabStop = False
        Me.Command6.Text = "2"
        Me.Command6.UseVisualStyleBackColor = False
        '
        'Command7
        '
        Me.Command7.BackColor = System.Drawing.Color.Lime
        Me.Command7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command7.Font = New System.Drawing.Font("Webdings", 9.0!)
        Me.Command7.Location = New System.Drawing.Point(262, 70)
        Me.Command7.Name = "Command7"
        Me.Command7.Size = New System.Drawing.Size(18, 22)
        Me.Command7.TabIndex = 9
        Me.Command7.TabStop = False
        Me.Command7.Text = "2"
        Me.Command7.UseVisualStyleBackColor = False
        '
        'txtgno
        '
        Me.txtgno.AcceptsReturn = True
        Me.txtgno.Location = New System.Drawing.Point(90, 70)
        Me.txtgno.Name = "txtgno"
        Me.txtgno.Size = New System.Drawing.Size(36, 20)
        Me.txtgno.TabIndex = 8
        '
        'txtGroupName
        '
        Me.txtGroupName.AcceptsReturn = True
        Me.txtGroupName.Location = New System.Drawing.Point(128, 70)
        Me.txtGroupName.Name = "txtGroupName"
        Me.txtGroupName.Size = New System.Drawing.Size(132, 20)
        Me.txtGroupName.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(4, 138)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(84, 14)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "Label5"
        '
        'Text35
        '
        Me.Text35.AcceptsReturn = True
        Me.Text35.Location = New System.Drawing.Point(90, 136)
        Me.Text35.Name = "Text35"
        Me.Text35.Size = New System.Drawing.Size(60, 20)
        Me.Text35.TabIndex = 24
        '
        'Combo6
        '
        Me.Combo6.Location = New System.Drawing.Point(154, 136)
        Me.Combo6.Name = "Combo6"
        Me.Combo6.Size = New System.Drawing.Size(66, 22)
        Me.Combo6.TabIndex = 25
        '
        'Combo3
        '
        Me.Combo3.Location = New System.Drawing.Point(222, 136)
        Me.Combo3.Name = "Combo3"
        Me.Combo3.Size = New System.Drawing.Size(64, 22)
        Me.Combo3.TabIndex = 26
        '
        '_SSTab1_TabPage1
        '
        Me._SSTab1_TabPage1.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(253, Byte), Integer), CType(CType(215, Byte), Integer))
        Me._SSTab1_TabPage1.Controls.Add(Me.Panel9)
        Me._SSTab1_TabPage1.Controls.Add(Me.Panel8)
        Me._SSTab1_TabPage1.Controls.Add(Me.Panel7)
        Me._SSTab1_TabPage1.Controls.Add(Me.Panel6)
        Me._SSTab1_TabPage1.Controls.Add(Me.Panel5)
        Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 26)
        Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
        Me._SSTab1_TabPage1.Size = New System.Drawing.Size(900, 276)
        Me._SSTab1_TabPage1.TabIndex = 1
        Me._SSTab1_TabPage1.Text = "PRODUCT INFO.(SECONDARY)"
        '
        'Panel9
        '
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Controls.Add(Me.Text43)
        Me.Panel9.Controls.Add(Me.Label86)
        Me.Panel9.Controls.Add(Me.Text41)
        Me.Panel9.Controls.Add(Me.Label85)
        Me.Panel9.Controls.Add(Me.txtPGrading)
        Me.Panel9.Controls.Add(Me.Label62)
        Me.Panel9.Controls.Add(Me.Text42)
        Me.Panel9.Controls.Add(Me.Label70)
        Me.Panel9.Controls.Add(Me.Text13)
        Me.Panel9.Controls.Add(Me.TxtProdGetup)
        Me.Panel9.Controls.Add(Me.Label75)
        Me.Panel9.Controls.Add(Me.Label63)
        Me.Panel9.Controls.Add(Me.Text51)
        Me.Panel9.Controls.Add(Me.Label65)
        Me.Panel9.Controls.Add(Me.Label61)
        Me.Panel9.Location = New System.Drawing.Point(338, 186)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(515, 86)
        Me.Panel9.TabIndex = 4
        '
        'Text43
        '
        Me.Text43.AcceptsReturn = True
        Me.Text43.Location = New System.Drawing.Point(90, 22)
        Me.Text43.Name = "Text43"
        Me.Text43.Size = New System.Drawing.Size(80, 20)
        Me.Text43.TabIndex = 1
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.BackColor = System.Drawing.Color.Transparent
        Me.Label86.Location = New System.Drawing.Point(4, 24)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(84, 14)
        Me.Label86.TabIndex = 0
        Me.Label86.Text = "Discount 2"
        '
        'Text41
        '
        Me.Text41.AcceptsReturn = True
        Me.Text41.Location = New System.Drawing.Point(90, 44)
        Me.Text41.Name = "Text41"
        Me.Text41.Size = New System.Drawing.Size(80, 20)
        Me.Text41.TabIndex = 3
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.BackColor = System.Drawing.Color.Transparent
        Me.Label85.Location = New System.Drawing.Point(4, 46)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(84, 14)
        Me.Label85.TabIndex = 2
        Me.Label85.Text = "KOT Master"
        '
        'txtPGrading
        '
        Me.txtPGrading.AcceptsReturn = True
        Me.txtPGrading.Location = New System.Drawing.Point(260, 22)
        Me.txtPGrading.Name = "txtPGrading"
        Me.txtPGrading.Size = New System.Drawing.Size(250, 20)
        Me.txtPGrading.TabIndex = 5
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.BackColor = System.Drawing.Color.Transparent
        Me.Label62.Location = New System.Drawing.Point(176, 24)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(84, 14)
        Me.Label62.TabIndex = 4
        Me.Label62.Text = "Grading"
        '
        'Text42
        '
        Me.Text42.AcceptsReturn = True
        Me.Text42.Location = New System.Drawing.Point(90, 64)
        Me.Text42.Name = "Text42"
        Me.Text42.Size = New System.Drawing.Size(80, 20)
        Me.Text42.TabIndex = 7
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.BackColor = System.Drawing.Color.Transparent
        Me.Label70.Location = New System.Drawing.Point(4, 66)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(84, 14)
        Me.Label70.TabIndex = 6
        Me.Label70.Text = "Margin %"
        '
        'Text13
        '
        Me.Text13.AcceptsReturn = True
        Me.Text13.Location = New System.Drawing.Point(430, 64)
        Me.Text13.Name = "Text13"
        Me.Text13.Size = New System.Drawing.Size(80, 20)
        Me.Text13.TabIndex = 12
        '
        'TxtProdGetup
        '
        Me.TxtProdGetup.AcceptsReturn = True
        Me.TxtProdGetup.Location = New System.Drawing.Point(260, 44)
        Me.TxtProdGetup.Name = "TxtProdGetup"
        Me.TxtProdGetup.Size = New System.Drawing.Size(250, 20)
        Me.TxtProdGetup.TabIndex = 9
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.BackColor = System.Drawing.Color.Transparent
        Me.Label75.Location = New System.Drawing.Point(176, 46)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(84, 14)
        Me.Label75.TabIndex = 8
        Me.Label75.Text = "Getup"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.BackColor = System.Drawing.Color.Transparent
        Me.Label63.Location = New System.Drawing.Point(346, 66)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(84, 14)
        Me.Label63.TabIndex = 11
        Me.Label63.Text = "Less"
        '
        'Text51
        '
        Me.Text51.AcceptsReturn = True
        Me.Text51.Location = New System.Drawing.Point(260, 64)
        Me.Text51.Name = "Text51"
        Me.Text51.Size = New System.Drawing.Size(80, 20)
        Me.Text51.TabIndex = 11
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.BackColor = System.Drawing.Color.Transparent
        Me.Label65.Location = New System.Drawing.Point(176, 66)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(84, 14)
        Me.Label65.TabIndex = 10
        Me.Label65.Text = "Commission"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.BackColor = System.Drawing.Color.Transparent
        Me.Label61.Location = New System.Drawing.Point(3, 3)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(202, 14)
        Me.Label61.TabIndex = 13
        Me.Label61.Text = "Other Information"
        '
        'Panel8
        '
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.txtcspoint)
        Me.Panel8.Controls.Add(Me.Label87)
        Me.Panel8.Controls.Add(Me.TxtPotancil)
        Me.Panel8.Controls.Add(Me._Label78_0)
        Me.Panel8.Controls.Add(Me.Text36)
        Me.Panel8.Controls.Add(Me.Label43)
        Me.Panel8.Controls.Add(Me.Text52)
        Me.Panel8.Controls.Add(Me.Label66)
        Me.Panel8.Controls.Add(Me.Text40)
        Me.Panel8.Controls.Add(Me.Label48)
        Me.Panel8.Controls.Add(Me.Label58)
        Me.Panel8.Location = New System.Drawing.Point(338, 104)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(515, 78)
        Me.Panel8.TabIndex = 3
        '
        'txtcspoint
        '
        Me.txtcspoint.AcceptsReturn = True
        Me.txtcspoint.Location = New System.Drawing.Point(90, 22)
        Me.txtcspoint.Name = "txtcspoint"
        Me.txtcspoint.Size = New System.Drawing.Size(80, 20)
        Me.txtcspoint.TabIndex = 1
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.BackColor = System.Drawing.Color.Transparent
        Me.Label87.Location = New System.Drawing.Point(4, 24)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(84, 14)
        Me.Label87.TabIndex = 0
        Me.Label87.Text = "C&&S Point"
        '
        'TxtPotancil
        '
        Me.TxtPotancil.AcceptsReturn = True
        Me.TxtPotancil.Location = New System.Drawing.Point(260, 22)
        Me.TxtPotancil.Name = "TxtPotancil"
        Me.TxtPotancil.Size = New System.Drawing.Size(80, 20)
        Me.TxtPotancil.TabIndex = 3
        '
        '_Label78_0
        '
        Me._Label78_0.AutoSize = True
        Me._Label78_0.BackColor = System.Drawing.Color.Transparent
        Me._Label78_0.Location = New System.Drawing.Point(176, 24)
        Me._Label78_0.Name = "_Label78_0"
        Me._Label78_0.Size = New System.Drawing.Size(84, 14)
        Me._Label78_0.TabIndex = 2
        Me._Label78_0.Text = "Potency"
        '
        'Text36
        '
        Me.Text36.AcceptsReturn = True
        Me.Text36.Location = New System.Drawing.Point(430, 22)
        Me.Text36.Name = "Text36"
        Me.Text36.Size = New System.Drawing.Size(80, 20)
        Me.Text36.TabIndex = 5
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.Location = New System.Drawing.Point(346, 24)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(84, 14)
        Me.Label43.TabIndex = 4
        Me.Label43.Text = "D.Pack"
        '
        'Text52
        '
        Me.Text52.AcceptsReturn = True
        Me.Text52.Location = New System.Drawing.Point(90, 46)
        Me.Text52.Name = "Text52"
        Me.Text52.Size = New System.Drawing.Size(80, 20)
        Me.Text52.TabIndex = 7
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.BackColor = System.Drawing.Color.Transparent
        Me.Label66.Location = New System.Drawing.Point(4, 48)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(84, 14)
        Me.Label66.TabIndex = 6
        Me.Label66.Text = "Packing"
        '
        'Text40
        '
        Me.Text40.AcceptsReturn = True
        Me.Text40.Location = New System.Drawing.Point(260, 46)
        Me.Text40.Name = "Text40"
        Me.Text40.Size = New System.Drawing.Size(80, 20)
        Me.Text40.TabIndex = 9
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.BackColor = System.Drawing.Color.Transparent
        Me.Label48.Location = New System.Drawing.Point(176, 48)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(84, 14)
        Me.Label48.TabIndex = 8
        Me.Label48.Text = "Weight"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.BackColor = System.Drawing.Color.Transparent
        Me.Label58.Location = New System.Drawing.Point(3, 3)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(202, 14)
        Me.Label58.TabIndex = 10
        Me.Label58.Text = "Product Details"
        '
        'Panel7
        '
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.Text47)
        Me.Panel7.Controls.Add(Me.Text102)
        Me.Panel7.Controls.Add(Me.Text101)
        Me.Panel7.Controls.Add(Me.Label52)
        Me.Panel7.Controls.Add(Me.Label53)
        Me.Panel7.Controls.Add(Me.Label57)
        Me.Panel7.Controls.Add(Me.Text11)
        Me.Panel7.Controls.Add(Me.Text18)
        Me.Panel7.Controls.Add(Me.Text17)
        Me.Panel7.Controls.Add(Me.Label46)
        Me.Panel7.Controls.Add(Me.Label48_)
        Me.Panel7.Controls.Add(Me.Label54)
        Me.Panel7.Controls.Add(Me.Text10)
        Me.Panel7.Controls.Add(Me.Text19)
        Me.Panel7.Controls.Add(Me.Text16)
        Me.Panel7.Controls.Add(Me._Label56_8)
        Me.Panel7.Controls.Add(Me.Label55)
        Me.Panel7.Controls.Add(Me.Label56)
        Me.Panel7.Controls.Add(Me.Label43_)
        Me.Panel7.Location = New System.Drawing.Point(338, 5)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(515, 95)
        Me.Panel7.TabIndex = 2
        '
        'Text47
        '
        Me.Text47.AcceptsReturn = True
        Me.Text47.Location = New System.Drawing.Point(100, 70)
        Me.Text47.Name = "Text47"
        Me.Text47.Size = New System.Drawing.Size(81, 20)
        Me.Text47.TabIndex = 7
        '
        'Text102
        '
        Me.Text102.AllowPromptAsInput = False
        Me.Text102.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text102.Location = New System.Drawing.Point(435, 70)
        Me.Text102.Mask = "##/##/####"
        Me.Text102.Name = "Text102"
        Me.Text102.PromptChar = " "c
        Me.Text102.Size = New System.Drawing.Size(70, 21)
        Me.Text102.TabIndex = 9
        '
        'Text101
        '
        Me.Text101.AllowPromptAsInput = False
        Me.Text101.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text101.Location = New System.Drawing.Point(277, 70)
        Me.Text101.Mask = "##/##/####"
        Me.Text101.Name = "Text101"
        Me.Text101.PromptChar = " "c
        Me.Text101.Size = New System.Drawing.Size(70, 21)
        Me.Text101.TabIndex = 8
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.BackColor = System.Drawing.Color.Transparent
        Me.Label52.Location = New System.Drawing.Point(376, 71)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(57, 14)
        Me.Label52.TabIndex = 16
        Me.Label52.Text = "To Date"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.BackColor = System.Drawing.Color.Transparent
        Me.Label53.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    End Sub

End Class
