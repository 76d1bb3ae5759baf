Partial Class Form16
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form16))
        Me.TxtPartyRange.Location = New System.Drawing.Point(81, 21)
        Me.TxtPartyRange.Name = "TxtPartyRange"
        Me.TxtPartyRange.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPartyRange.Size = New System.Drawing.Size(111, 22)
        Me.TxtPartyRange.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.TxtPartyRange, "Please Enter Party Range.")
        '
        'Label52
        '
        Me.Label52.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label52.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label52.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label52.Location = New System.Drawing.Point(1, 21)
        Me.Label52.Name = "Label52"
        Me.Label52.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label52.Size = New System.Drawing.Size(80, 16)
        Me.Label52.TabIndex = 158
        Me.Label52.Text = "Party Range"
        '
        'Label43
        '
        Me.Label43.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label43.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label43.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label43.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label43.Location = New System.Drawing.Point(-9, -1)
        Me.Label43.Name = "Label43"
        Me.Label43.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Label43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label43.Size = New System.Drawing.Size(431, 20)
        Me.Label43.TabIndex = 148
        Me.Label43.Text = "Account Detail"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtSaleTypeNo
        '
        Me.TxtSaleTypeNo.Location = New System.Drawing.Point(303, 21)
        Me.TxtSaleTypeNo.Name = "TxtSaleTypeNo"
        Me.TxtSaleTypeNo.Size = New System.Drawing.Size(42, 21)
        Me.TxtSaleTypeNo.TabIndex = 171
        Me.TxtSaleTypeNo.TabStop = False
        Me.TxtSaleTypeNo.Visible = False
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.Command4)
        Me.Panel6.Controls.Add(Me.txtmonthlygross)
        Me.Panel6.Controls.Add(Me.Label46)
        Me.Panel6.Controls.Add(Me.Text33)
        Me.Panel6.Controls.Add(Me.Label39)
        Me.Panel6.Controls.Add(Me.Text35)
        Me.Panel6.Controls.Add(Me.Label41)
        Me.Panel6.Controls.Add(Me.Text28)
        Me.Panel6.Controls.Add(Me.Label29)
        Me.Panel6.Controls.Add(Me.Text27)
        Me.Panel6.Controls.Add(Me.Label28)
        Me.Panel6.Controls.Add(Me.Label20)
        Me.Panel6.Location = New System.Drawing.Point(305, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(353, 101)
        Me.Panel6.TabIndex = 1
        '
        'Command4
        '
        Me.Command4.BackColor = System.Drawing.Color.Transparent
        Me.Command4.BackgroundImage = CType(resources.GetObject("Command4.BackgroundImage"), System.Drawing.Image)
        Me.Command4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Command4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Command4.FlatAppearance.BorderSize = 0
        Me.Command4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Command4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command4.Location = New System.Drawing.Point(220, 67)
        Me.Command4.Name = "Command4"
        Me.Command4.Size = New System.Drawing.Size(125, 30)
        Me.Command4.TabIndex = 158
        Me.Command4.TabStop = False
        Me.Command4.Text = "More &Options"
        Me.ToolTip1.SetToolTip(Me.Command4, "Press Alt+O For More Options.")
        Me.Command4.UseVisualStyleBackColor = False
        '
        'txtmonthlygross
        '
        Me.txtmonthlygross.AcceptsReturn = True
        Me.txtmonthlygross.BackColor = System.Drawing.SystemColors.Window
        Me.txtmonthlygross.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtmonthlygross.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtmonthlygross.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtmonthlygross.Location = New System.Drawing.Point(138, 68)
        Me.txtmonthlygross.MaxLength = 8
        Me.txtmonthlygross.Name = "txtmonthlygross"
        Me.txtmonthlygross.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtmonthlygross.Size = New System.Drawing.Size(74, 21)
        Me.txtmonthlygross.TabIndex = 13
        Me.txtmonthlygross.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtmonthlygross, "Please Enter Monthly Gross Limits.")
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label46.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label46.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label46.Location = New System.Drawing.Point(3, 68)
        Me.Label46.Name = "Label46"
        Me.Label46.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label46.Size = New System.Drawing.Size(132, 16)
        Me.Label46.TabIndex = 157
        Me.Label46.Text = "Monthly Gross Limits"
        '
        'Text33
        '
        Me.Text33.AcceptsReturn = True
        Me.Text33.BackColor = System.Drawing.SystemColors.Window
        Me.Text33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text33.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text33.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text33.Location = New System.Drawing.Point(285, 44)
        Me.Text33.MaxLength = 4
        Me.Text33.Name = "Text33"
        Me.Text33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text33.Size = New System.Drawing.Size(61, 21)
        Me.Text33.TabIndex = 3
        Me.Text33.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text33, "Please Enter Bills Lock.")
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label39.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label39.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label39.Location = New System.Drawing.Point(192, 46)
        Me.Label39.Name = "Label39"
        Me.Label39.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label39.Size = New System.Drawing.Size(65, 16)
        Me.Label39.TabIndex = 155
        Me.Label39.Text = "Bills Lock"
        '
        'Text35
        '
        Me.Text35.AcceptsReturn = True
        Me.Text35.BackColor = System.Drawing.SystemColors.Window
        Me.Text35.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text35.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text35.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text35.Location = New System.Drawing.Point(285, 22)
        Me.Text35.MaxLength = 4
        Me.Text35.Name = "Text35"
        Me.Text35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text35.Size = New System.Drawing.Size(60, 21)
        Me.Text35.TabIndex = 1
        Me.Text35.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text35, "Please Enter Locking Days.")
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label41.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label41.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label41.Location = New System.Drawing.Point(192, 22)
        Me.Label41.Name = "Label41"
        Me.Label41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label41.Size = New System.Drawing.Size(87, 16)
        Me.Label41.TabIndex = 153
        Me.Label41.Text = "Locking Days"
        '
        'Text28
        '
        Me.Text28.AcceptsReturn = True
        Me.Text28.BackColor = System.Drawing.SystemColors.Window
        Me.Text28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text28.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text28.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text28.Location = New System.Drawing.Point(96, 44)
        Me.Text28.MaxLength = 4
        Me.Text28.Name = "Text28"
        Me.Text28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text28.Size = New System.Drawing.Size(90, 21)
        Me.Text28.TabIndex = 2
        Me.Text28.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text28, "Please Enter Credit Days.")
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.Location = New System.Drawing.Point(3, 44)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label29.Size = New System.Drawing.Size(76, 16)
        Me.Label29.TabIndex = 151
        Me.Label29.Text = "Credit Days"
        '
        'Text27
        '
        Me.Text27.AcceptsReturn = True
        Me.Text27.BackColor = System.Drawing.SystemColors.Window
        Me.Text27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text27.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text27.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text27.Location = New System.Drawing.Point(96, 22)
        Me.Text27.MaxLength = 8
        Me.Text27.Name = "Text27"
        Me.Text27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text27.Size = New System.Drawing.Size(90, 21)
        Me.Text27.TabIndex = 0
        Me.Text27.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text27, "Please Enter Credit Limit.")
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label28.Location = New System.Drawing.Point(3, 22)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(74, 16)
        Me.Label28.TabIndex = 149
        Me.Label28.Text = "Credit Limit"
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(-9, -1)
        Me.Label20.Name = "Label20"
        Me.Label20.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(420, 20)
        Me.Label20.TabIndex = 147
        Me.Label20.Text = "Invoice Limitations"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.TxtBankPinCode)
        Me.Panel5.Controls.Add(Me.Label19)
        Me.Panel5.Controls.Add(Me.Label24)
        Me.Panel5.Controls.Add(Me.Text19)
        Me.Panel5.Controls.Add(Me.TxtBankCity)
        Me.Panel5.Controls.Add(Me.TxtIfscode)
        Me.Panel5.Controls.Add(Me.Label22)
        Me.Panel5.Controls.Add(Me.Label49)
        Me.Panel5.Controls.Add(Me.TxtBankAddress2)
        Me.Panel5.Controls.Add(Me.TxtBranchCode)
        Me.Panel5.Controls.Add(Me.Label21)
        Me.Panel5.Controls.Add(Me.Label48)
        Me.Panel5.Controls.Add(Me.TxtBankAddress1)
        Me.Panel5.Controls.Add(Me.TxtBranchName)
        Me.Panel5.Controls.Add(Me.Label65)
        Me.Panel5.Controls.Add(Me.Label72)
        Me.Panel5.Controls.Add(Me.TxtAcNo)
        Me.Panel5.Controls.Add(Me.Label73)
        Me.Panel5.Controls.Add(Me.LblPartyBankInfo)
        Me.Panel5.Location = New System.Drawing.Point(3, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(300, 228)
        Me.Panel5.TabIndex = 0
        '
        'TxtBankPinCode
        '
        Me.TxtBankPinCode.AcceptsReturn = True
        Me.TxtBankPinCode.BackColor = System.Drawing.SystemColors.Window
        Me.TxtBankPinCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtBankPinCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtBankPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBankPinCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtBankPinCode.Location = New System.Drawing.Point(109, 202)
        Me.TxtBankPinCode.MaxLength = 6
        Me.TxtBankPinCode.Name = "TxtBankPinCode"
        Me.TxtBankPinCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtBankPinCode.Size = New System.Drawing.Size(87, 22)
        Me.TxtBankPinCode.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.TxtBankPinCode, "Please Enter Bank Pin Code.")
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(5, 21)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(76, 16)
        Me.Label19.TabIndex = 160
        Me.Label19.Text = "Bank Name"
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(3, 203)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(97, 16)
        Me.Label24.TabIndex = 157
        Me.Label24.Text = "Bank Pin Code"
        '
        'Text19
        '
        Me.Text19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text19.Location = New System.Drawing.Point(109, 20)
        Me.Text19.Name = "Text19"
        Me.Text19.Size = New System.Drawing.Size(188, 21)
        Me.Text19.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.Text19, "Please Enter Bank Name.")
        '
        'TxtBankCity
        '
        Me.TxtBankCity.AcceptsReturn = True
        Me.TxtBankCity.BackColor = System.Drawing.SystemColors.Window
        Me.TxtBankCity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtBankCity.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtBankCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBankCity.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtBankCity.Location = New System.Drawing.Point(109, 178)
        Me.TxtBankCity.Name = "TxtBankCity"
        Me.TxtBankCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtBankCity.Size = New System.Drawing.Size(188, 22)
        Me.TxtBankCity.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.TxtBankCity, "Please Enter Bank City.")
        '
        'TxtIfscode
        '
        Me.TxtIfscode.AcceptsReturn = True
        Me.TxtIfscode.BackColor = System.Drawing.SystemColors.Window
        Me.TxtIfscode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIfscode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtIfscode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtIfscode.Location = New System.Drawing.Point(109, 108)
        Me.TxtIfscode.MaxLength = 20
        Me.TxtIfscode.Name = "TxtIfscode"
        Me.TxtIfscode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtIfscode.Size = New System.Drawing.Size(188, 21)
        Me.TxtIfscode.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.TxtIfscode, "Please Enter IFSC Code.")
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(3, 180)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(64, 16)
        Me.Label22.TabIndex = 155
        Me.Label22.Text = "Bank City"
        '
        'Label49
        '
        Me.Label49.BackColor = System.Drawing.Color.Transparent
        Me.Label49.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label49.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label49.Location = New System.Drawing.Point(5, 108)
        Me.Label49.Name = "Label49"
        Me.Label49.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label49.Size = New System.Drawing.Size(71, 16)
        Me.Label49.TabIndex = 154
        Me.Label49.Text = "IFSC Code"
        '
        'TxtBankAddress2
        '
        Me.TxtBankAddress2.AcceptsReturn = True
        Me.TxtBankAddress2.BackColor = System.Drawing.SystemColors.Window
        Me.TxtBankAddress2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtBankAddress2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtBankAddress2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBankAddress2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtBankAddress2.Location = New System.Drawing.Point(109, 154)
        Me.TxtBankAddress2.Name = "TxtBankAddress2"
        Me.TxtBankAddress2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtBankAddress2.Size = New System.Drawing.Size(188, 22)
        Me.TxtBankAddress2.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.TxtBankAddress2, "Please Enter Bank Address 2.")
        '
        'TxtBranchCode
        '
        Me.TxtBranchCode.AcceptsReturn = True
        Me.TxtBranchCode.BackColor = System.Drawing.SystemColors.Window
        Me.TxtBranchCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtBranchCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtBranchCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtBranchCode.Location = New System.Drawing.Point(109, 86)
        Me.TxtBranchCode.MaxLength = 10
        Me.TxtBranchCode.Name = "TxtBranchCode"
        Me.TxtBranchCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtBranchCode.Size = New System.Drawing.Size(188, 21)
        Me.TxtBranchCode.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.TxtBranchCode, "Please Enter Branch Code.")
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(3, 155)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(103, 16)
        Me.Label21.TabIndex = 153
        Me.Label21.Text = "Bank Address 2"
        '
        'Label48
        '
        Me.Label48.BackColor = System.Drawing.Color.Transparent
        Me.Label48.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label48.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label48.Location = New System.Drawing.Point(5, 86)
        Me.Label48.Name = "Label48"
        Me.Label48.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label48.Size = New System.Drawing.Size(83, 16)
        Me.Label48.TabIndex = 152
        Me.Label48.Text = "Branch Code"
        '
        'TxtBankAddress1
        '
        Me.TxtBankAddress1.AcceptsReturn = True
        Me.TxtBankAddress1.BackColor = System.Drawing.SystemColors.Window
        Me.TxtBankAddress1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtBankAddress1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtBankAddress1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBankAddress1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtBankAddress1.Location = New System.Drawing.Point(109, 130)
        Me.TxtBankAddress1.Name = "TxtBankAddress1"
        Me.TxtBankAddress1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtBankAddress1.Size = New System.Drawing.Size(188, 22)
        Me.TxtBankAddress1.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.TxtBankAddress1, "Please Enter Bank Address 1.")
        '
        'TxtBranchName
        '
        Me.TxtBranchName.AcceptsReturn = True
        Me.TxtBranchName.BackColor = System.Drawing.SystemColors.Window
        Me.TxtBranchName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtBranchName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtBranchName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtBranchName.Location = New System.Drawing.Point(109, 64)
        Me.TxtBranchName.MaxLength = 80
        Me.TxtBranchName.Name = "TxtBranchName"
        Me.TxtBranchName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtBranchName.Size = New System.Drawing.Size(188, 21)
        Me.TxtBranchName.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.TxtBranchName, "Please Enter Branch Name.")
        '
        'Label65
        '
        Me.Label65.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label65.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label65.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label65.Location = New System.Drawing.Point(3, 131)
        Me.Label65.Name = "Label65"
        Me.Label65.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label65.Size = New System.Drawing.Size(103, 16)
        Me.Label65.TabIndex = 151
        Me.Label65.Text = "Bank Address 1"
        '
        'Label72
        '
        Me.Label72.BackColor = System.Drawing.Color.Transparent
        Me.Label72.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label72.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label72.Location = New System.Drawing.Point(5, 64)
        Me.Label72.Name = "Label72"
        Me.Label72.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label72.Size = New System.Drawing.Size(87, 16)
        Me.Label72.TabIndex = 150
        Me.Label72.Text = "Branch Name"
        '
        'TxtAcNo
        '
        Me.TxtAcNo.AcceptsReturn = True
        Me.TxtAcNo.BackColor = System.Drawing.SystemColors.Window
        Me.TxtAcNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAcNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAcNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAcNo.Location = New System.Drawing.Point(109, 42)
        Me.TxtAcNo.MaxLength = 20
        Me.TxtAcNo.Name = "TxtAcNo"
        Me.TxtAcNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAcNo.Size = New System.Drawing.Size(188, 21)
        Me.TxtAcNo.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.TxtAcNo, "Please Enter Account Number.")
        '
        'Label73
        '
        Me.Label73.BackColor = System.Drawing.Color.Transparent
        Me.Label73.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label73.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label73.Location = New System.Drawing.Point(5, 42)
        Me.Label73.Name = "Label73"
        Me.Label73.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label73.Size = New System.Drawing.Size(76, 16)
        Me.Label73.TabIndex = 148
        Me.Label73.Text = "Account No"
        '
        'LblPartyBankInfo
        '
        Me.LblPartyBankInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LblPartyBankInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblPartyBankInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblPartyBankInfo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPartyBankInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblPartyBankInfo.Location = New System.Drawing.Point(-9, -2)
        Me.LblPartyBankInfo.Name = "LblPartyBankInfo"
        Me.LblPartyBankInfo.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.LblPartyBankInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblPartyBankInfo.Size = New System.Drawing.Size(420, 20)
        Me.LblPartyBankInfo.TabIndex = 146
        Me.LblPartyBankInfo.Text = "Bank Information"
        Me.LblPartyBankInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TabPage3.Controls.Add(Me.txtShowDealingWithParty)
        Me.TabPage3.Controls.Add(Me.cbShowWhileDealingWithParty)
        Me.TabPage3.Controls.Add(Me.Panel16)
        Me.TabPage3.Controls.Add(Me.Panel15)
        Me.TabPage3.Controls.Add(Me.Panel14)
        Me.TabPage3.Controls.Add(Me.Panel13)
        Me.TabPage3.Controls.Add(Me.Panel12)
        Me.TabPage3.ImageIndex = 2
        Me.TabPage3.Location = New System.Drawing.Point(4, 24)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(959, 550)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "     Billing Info     "
        '
        'txtShowDealingWithParty
        '
        Me.txtShowDealingWithParty.AcceptsReturn = True
        Me.txtShowDealingWithParty.BackColor = System.Drawing.SystemColors.Window
        Me.txtShowDealingWithParty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtShowDealingWithParty.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtShowDealingWithParty.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtShowDealingWithParty.Location = New System.Drawing.Point(406, 368)
        Me.txtShowDealingWithParty.MaxLength = 32767
        Me.txtShowDealingWithParty.Multiline = True
        Me.txtShowDealingWithParty.Name = "txtShowDealingWithParty"
        Me.txtShowDealingWithParty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtShowDealingWithParty.Size = New System.Drawing.Size(336, 113)
        Me.txtShowDealingWithParty.TabIndex = 46
        Me.txtShowDealingWithParty.Tag = ""
        Me.ToolTip1.SetToolTip(Me.txtShowDealingWithParty, "Show this Message While Dealing with Party")
        '
        'cbShowWhileDealingWithParty
        '
        Me.cbShowWhileDealingWithParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cbShowWhileDealingWithParty.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbShowWhileDealingWithParty.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbShowWhileDealingWithParty.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbShowWhileDealingWithParty.Location = New System.Drawing.Point(411, 346)
        Me.cbShowWhileDealingWithParty.Name = "cbShowWhileDealingWithParty"
        Me.cbShowWhileDealingWithParty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbShowWhileDealingWithParty.Size = New System.Drawing.Size(250, 20)
        Me.cbShowWhileDealingWithParty.TabIndex = 45
        Me.cbShowWhileDealingWithParty.Text = "Show While Dealing With Party"
        Me.ToolTip1.SetToolTip(Me.cbShowWhileDealingWithParty, "Show this Message While Dealing with Party")
        Me.cbShowWhileDealingWithParty.UseVisualStyleBackColor = False
        '
        'Panel16
        '
        Me.Panel16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel16.Controls.Add(Me.txtcindexparticularA)
        Me.Panel16.Controls.Add(Me.DgoperatorWiseCreditLimit)
        Me.Panel16.Controls.Add(Me.TxtOperatorNo)
        Me.Panel16.Controls.Add(Me.TxtCreditLimit)
        Me.Panel16.Controls.Add(Me.TxtOperatorName)
        Me.Panel16.Controls.Add(Me.Label88)
        Me.Panel16.Controls.Add(Me.Label89)
        Me.Panel16.Controls.Add(Me.Label87)
        Me.Panel16.Location = New System.Drawing.Point(406, 163)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(339, 158)
        Me.Panel16.TabIndex = 4
        '
        'txtcindexparticularA
        '
        Me.txtcindexparticularA.Location = New System.Drawing.Point(153, 17)
        Me.txtcindexparticularA.Name = "txtcindexparticularA"
        Me.txtcindexparticularA.Size = New System.Drawing.Size(21, 21)
        Me.txtcindexparticularA.TabIndex = 167
        Me.txtcindexparticularA.Visible = False
        '
        'DgoperatorWiseCreditLimit
        '
        Me.DgoperatorWiseCreditLimit.AllowUserToAddRows = False
        Me.DgoperatorWiseCreditLimit.BackgroundColor = System.Drawing.Color.White
        Me.DgoperatorWiseCreditLimit.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgoperatorWiseCreditLimit.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column7, Me.Column2})
        Me.DgoperatorWiseCreditLimit.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DgoperatorWiseCreditLimit.Location = New System.Drawing.Point(2, 64)
        Me.DgoperatorWiseCreditLimit.Name = "DgoperatorWiseCreditLimit"
        Me.DgoperatorWiseCreditLimit.RowHeadersVisible = False
        Me.DgoperatorWiseCreditLimit.Size = New System.Drawing.Size(334, 90)
        Me.DgoperatorWiseCreditLimit.TabIndex = 161
        '
        'Column1
        '
        Me.Column1.HeaderText = "Operator Name"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 205
        '
        'Column7
        '
        Me.Column7.HeaderText = "operatorNo"
        Me.Column7.Name = "Column7"
        Me.Column7.Visible = False
        Me.Column7.Width = 50
        '
        'Column2
        '
        Me.Column2.HeaderText = "Credit Limit"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 126
        '
        'TxtOperatorNo
        '
        Me.TxtOperatorNo.AcceptsReturn = True
        Me.TxtOperatorNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtOperatorNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtOperatorNo.Location = New System.Drawing.Point(245, -3)
        Me.TxtOperatorNo.Name = "TxtOperatorNo"
        Me.TxtOperatorNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtOperatorNo.Size = New System.Drawing.Size(31, 21)
        Me.TxtOperatorNo.TabIndex = 160
        Me.TxtOperatorNo.Visible = False
        '
        'TxtCreditLimit
        '
        Me.TxtCreditLimit.AcceptsReturn = True
        Me.TxtCreditLimit.BackColor = System.Drawing.SystemColors.Window
        Me.TxtCreditLimit.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCreditLimit.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCreditLimit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCreditLimit.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCreditLimit.Location = New System.Drawing.Point(210, 41)
        Me.TxtCreditLimit.Name = "TxtCreditLimit"
        Me.TxtCreditLimit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCreditLimit.Size = New System.Drawing.Size(125, 22)
        Me.TxtCreditLimit.TabIndex = 10
        Me.TxtCreditLimit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtCreditLimit, "Please Enter Credit Limit.")
        '
        'TxtOperatorName
        '
        Me.TxtOperatorName.AcceptsReturn = True
        Me.TxtOperatorName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtOperatorName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtOperatorName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtOperatorName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOperatorName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtOperatorName.Location = New System.Drawing.Point(2, 41)
        Me.TxtOperatorName.Name = "TxtOperatorName"
        Me.TxtOperatorName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtOperatorName.Size = New System.Drawing.Size(207, 22)
        Me.TxtOperatorName.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.TxtOperatorName, "Press Enter/Dubble Click To Select Operator Name.")
        '
        'Label88
        '
        Me.Label88.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label88.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label88.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label88.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label88.Location = New System.Drawing.Point(2, 22)
        Me.Label88.Name = "Label88"
        Me.Label88.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label88.Size = New System.Drawing.Size(101, 16)
        Me.Label88.TabIndex = 159
        Me.Label88.Text = "Operator Name"
        '
        'Label89
        '
        Me.Label89.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label89.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label89.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label89.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label89.Location = New System.Drawing.Point(210, 22)
        Me.Label89.Name = "Label89"
        Me.Label89.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label89.Size = New System.Drawing.Size(73, 16)
        Me.Label89.TabIndex = 158
        Me.Label89.Text = "Credit Limit"
        '
        'Label87
        '
        Me.Label87.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label87.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label87.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label87.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label87.Location = New System.Drawing.Point(-9, -1)
        Me.Label87.Name = "Label87"
        Me.Label87.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Label87.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label87.Size = New System.Drawing.Size(427, 20)
        Me.Label87.TabIndex = 154
        Me.Label87.Text = "Operator Wise Credit Limit"
        Me.Label87.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel15
        '
        Me.Panel15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel15.Controls.Add(Me.txtcindexparticularP)
        Me.Panel15.Controls.Add(Me.DgCompanyForProduct)
        Me.Panel15.Controls.Add(Me.TxtCompanyForProductNo)
        Me.Panel15.Controls.Add(Me.TxtCompanyForporduct)
        Me.Panel15.Controls.Add(Me.Label86)
        Me.Panel15.Controls.Add(Me.Label85)
        Me.Panel15.Location = New System.Drawing.Point(2, 324)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(400, 160)
        Me.Panel15.TabIndex = 2
        '
        'txtcindexparticularP
        '
        Me.txtcindexparticularP.Location = New System.Drawing.Point(208, 16)
        Me.txtcindexparticularP.Name = "txtcindexparticularP"
        Me.txtcindexparticularP.Size = New System.Drawing.Size(21, 21)
        Me.txtcindexparticularP.TabIndex = 167
        Me.txtcindexparticularP.Visible = False
        '
        'DgCompanyForProduct
        '
        Me.DgCompanyForProduct.AllowUserToAddRows = False
        Me.DgCompanyForProduct.BackgroundColor = System.Drawing.Color.White
        Me.DgCompanyForProduct.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DgCompanyForProduct.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgCompanyForProduct.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Company, Me.Column6})
        Me.DgCompanyForProduct.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DgCompanyForProduct.Location = New System.Drawing.Point(3, 66)
        Me.DgCompanyForProduct.Name = "DgCompanyForProduct"
        Me.DgCompanyForProduct.RowHeadersVisible = False
        Me.DgCompanyForProduct.Size = New System.Drawing.Size(394, 90)
        Me.DgCompanyForProduct.TabIndex = 161
        '
        'Company
        '
        Me.Company.HeaderText = "Company Name"
        Me.Company.Name = "Company"
        Me.Company.Width = 390
        '
        'Column6
        '
        Me.Column6.HeaderText = "Companyno"
        Me.Column6.Name = "Column6"
        Me.Column6.Visible = False
        Me.Column6.Width = 50
        '
        'TxtCompanyForProductNo
        '
        Me.TxtCompanyForProductNo.AcceptsReturn = True
        Me.TxtCompanyForProductNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCompanyForProductNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCompanyForProductNo.Location = New System.Drawing.Point(239, 22)
        Me.TxtCompanyForProductNo.Name = "TxtCompanyForProductNo"
        Me.TxtCompanyForProductNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCompanyForProductNo.Size = New System.Drawing.Size(144, 21)
        Me.TxtCompanyForProductNo.TabIndex = 156
        Me.TxtCompanyForProductNo.Visible = False
        '
        'TxtCompanyForporduct
        '
        Me.TxtCompanyForporduct.AcceptsReturn = True
        Me.TxtCompanyForporduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtCompanyForporduct.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCompanyForporduct.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCompanyForporduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCompanyForporduct.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCompanyForporduct.Location = New System.Drawing.Point(3, 43)
        Me.TxtCompanyForporduct.Name = "TxtCompanyForporduct"
        Me.TxtCompanyForporduct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCompanyForporduct.Size = New System.Drawing.Size(394, 22)
        Me.TxtCompanyForporduct.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.TxtCompanyForporduct, "Press Enter/Dubble Click To Select Company Name.")
        '
        'Label86
        '
        Me.Label86.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label86.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label86.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label86.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label86.Location = New System.Drawing.Point(3, 22)
        Me.Label86.Name = "Label86"
        Me.Label86.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label86.Size = New System.Drawing.Size(106, 16)
        Me.Label86.TabIndex = 155
        Me.Label86.Text = "Company Name"
        '
        'Label85
        '
        Me.Label85.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label85.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label85.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label85.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label85.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label85.Location = New System.Drawing.Point(-8, -1)
        Me.Label85.Name = "Label85"
        Me.Label85.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Label85.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label85.Size = New System.Drawing.Size(427, 20)
        Me.Label85.TabIndex = 153
        Me.Label85.Text = "Company For Product"
        Me.Label85.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel14
        '
        Me.Panel14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel14.Controls.Add(Me.txtcindexparticularS)
        Me.Panel14.Controls.Add(Me.TxtAccountno)
        Me.Panel14.Controls.Add(Me.DgExtraAdjDetail)
        Me.Panel14.Controls.Add(Me.Command15)
        Me.Panel14.Controls.Add(Me.Txtdisc)
        Me.Panel14.Controls.Add(Me.TxtAmount)
        Me.Panel14.Controls.Add(Me.Label82)
        Me.Panel14.Controls.Add(Me.Label83)
        Me.Panel14.Controls.Add(Me.Label84)
        Me.Panel14.Controls.Add(Me.TxtAccount)
        Me.Panel14.Controls.Add(Me.Label81)
        Me.Panel14.Location = New System.Drawing.Point(406, 2)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(339, 158)
        Me.Panel14.TabIndex = 3
        '
        'txtcindexparticularS
        '
        Me.txtcindexparticularS.Location = New System.Drawing.Point(149, 22)
        Me.txtcindexparticularS.Name = "txtcindexparticularS"
        Me.txtcindexparticularS.Size = New System.Drawing.Size(21, 21)
        Me.txtcindexparticularS.TabIndex = 167
        Me.txtcindexparticularS.Visible = False
        '
        'TxtAccountno
        '
        Me.TxtAccountno.Location = New System.Drawing.Point(88, 17)
        Me.TxtAccountno.Name = "TxtAccountno"
        Me.TxtAccountno.Size = New System.Drawing.Size(37, 21)
        Me.TxtAccountno.TabIndex = 165
        Me.TxtAccountno.Visible = False
        '
        'DgExtraAdjDetail
        '
        Me.DgExtraAdjDetail.AllowUserToAddRows = False
        Me.DgExtraAdjDetail.BackgroundColor = System.Drawing.Color.White
        Me.DgExtraAdjDetail.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgExtraAdjDetail.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Account, Me.Column5, Me.Dis, Me.Amount})
        Me.DgExtraAdjDetail.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DgExtraAdjDetail.Location = New System.Drawing.Point(2, 64)
        Me.DgExtraAdjDetail.Name = "DgExtraAdjDetail"
        Me.DgExtraAdjDetail.RowHeadersVisible = False
        Me.DgExtraAdjDetail.Size = New System.Drawing.Size(334, 90)
        Me.DgExtraAdjDetail.TabIndex = 160
        '
        'Account
        '
        Me.Account.FillWeight = 120.0!
        Me.Account.HeaderText = "Account Name"
        Me.Account.Name = "Account"
        Me.Account.Width = 185
        '
        'Column5
        '
        Me.Column5.HeaderText = "AccountNo"
        Me.Column5.Name = "Column5"
        Me.Column5.Visible = False
        Me.Column5.Width = 50
        '
        'Dis
        '
        Me.Dis.HeaderText = "Disc%"
        Me.Dis.Name = "Dis"
        Me.Dis.Width = 50
        '
        'Amount
        '
        Me.Amount.HeaderText = "Amount"
        Me.Amount.Name = "Amount"
        Me.Amount.Width = 95
        '
        'Command15
        '
        Me.Command15.BackColor = System.Drawing.Color.Lime
        Me.Command15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command15.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command15.Font = New System.Drawing.Font("Webdings", 9.0!)
        Me.Command15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command15.Location = New System.Drawing.Point(166, 41)
        Me.Command15.Name = "Command15"
        Me.Command15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command15.Size = New System.Drawing.Size(21, 22)
        Me.Command15.TabIndex = 154
        Me.Command15.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command15, "Click Here To Create Account.")
        Me.Command15.UseVisualStyleBackColor = False
        '
        'Txtdisc
        '
        Me.Txtdisc.AcceptsReturn = True
        Me.Txtdisc.BackColor = System.Drawing.SystemColors.Window
        Me.Txtdisc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Txtdisc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txtdisc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txtdisc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txtdisc.Location = New System.Drawing.Point(188, 41)
        Me.Txtdisc.Name = "Txtdisc"
        Me.Txtdisc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txtdisc.Size = New System.Drawing.Size(50, 22)
        Me.Txtdisc.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.Txtdisc, "Please Enter Disc%.")
        '
        'TxtAmount
        '
        Me.TxtAmount.AcceptsReturn = True
        Me.TxtAmount.BackColor = System.Drawing.SystemColors.Window
        Me.TxtAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAmount.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAmount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAmount.Location = New System.Drawing.Point(239, 41)
        Me.TxtAmount.MaxLength = 8
        Me.TxtAmount.Name = "TxtAmount"
        Me.TxtAmount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAmount.Size = New System.Drawing.Size(96, 22)
        Me.TxtAmount.TabIndex = 8
        Me.TxtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtAmount, "Please Enter Amount.")
        '
        'Label82
        '
        Me.Label82.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label82.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label82.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label82.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label82.Location = New System.Drawing.Point(5, 22)
        Me.Label82.Name = "Label82"
        Me.Label82.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label82.Size = New System.Drawing.Size(56, 16)
        Me.Label82.TabIndex = 158
        Me.Label82.Text = "Account"
        '
        'Label83
        '
        Me.Label83.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label83.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label83.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label83.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label83.Location = New System.Drawing.Point(188, 22)
        Me.Label83.Name = "Label83"
        Me.Label83.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label83.Size = New System.Drawing.Size(50, 16)
        Me.Label83.TabIndex = 156
        Me.Label83.Text = "Disc %"
        '
        'Label84
        '
        Me.Label84.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label84.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label84.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label84.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label84.Location = New System.Drawing.Point(239, 22)
        Me.Label84.Name = "Label84"
        Me.Label84.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label84.Size = New System.Drawing.Size(53, 16)
        Me.Label84.TabIndex = 159
        Me.Label84.Text = "Amount"
        '
        'TxtAccount
        '
        Me.TxtAccount.AcceptsReturn = True
        Me.TxtAccount.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtAccount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAccount.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAccount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAccount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAccount.Location = New System.Drawing.Point(2, 41)
        Me.TxtAccount.Name = "TxtAccount"
        Me.TxtAccount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAccount.Size = New System.Drawing.Size(163, 22)
        Me.TxtAccount.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.TxtAccount, "Press Enter/Dubble Click To Select Account.")
        '
        'Label81
        '
        Me.Label81.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label81.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label81.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label81.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label81.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label81.Location = New System.Drawing.Point(-9, -1)
        Me.Label81.Name = "Label81"
        Me.Label81.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Label81.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label81.Size = New System.Drawing.Size(350, 20)
        Me.Label81.TabIndex = 152
        Me.Label81.Text = "Extra Adjustment Details"
        Me.Label81.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel13
        '
        Me.Panel13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel13.Controls.Add(Me.txtcindexparticulark)
        Me.Panel13.Controls.Add(Me.Texttaxno)
        Me.Panel13.Controls.Add(Me.Textproductno)
        Me.Panel13.Controls.Add(Me.Textgpno)
        Me.Panel13.Controls.Add(Me.DgProductWiseTaxPlan)
        Me.Panel13.Controls.Add(Me.TxtTaxPlan)
        Me.Panel13.Controls.Add(Me.TxtProduct)
        Me.Panel13.Controls.Add(Me.TxtGroup)
        Me.Panel13.Controls.Add(Me.Command14)
        Me.Panel13.Controls.Add(Me.Command13)
        Me.Panel13.Controls.Add(Me.Command12)
        Me.Panel13.Controls.Add(Me.Label78)
        Me.Panel13.Controls.Add(Me.Label79)
        Me.Panel13.Controls.Add(Me.Label80)
        Me.Panel13.Controls.Add(Me.Label77)
        Me.Panel13.Location = New System.Drawing.Point(2, 163)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(400, 158)
        Me.Panel13.TabIndex = 1
        '
        'txtcindexparticulark
        '
        Me.txtcindexparticulark.Location = New System.Drawing.Point(201, 18)
        Me.txtcindexparticulark.Name = "txtcindexparticulark"
        Me.txtcindexparticulark.Size = New System.Drawing.Size(21, 21)
        Me.txtcindexparticulark.TabIndex = 166
        Me.txtcindexparticulark.Visible = False
        '
        'Texttaxno
        '
        Me.Texttaxno.Location = New System.Drawing.Point(341, 15)
        Me.Texttaxno.Name = "Texttaxno"
        Me.Texttaxno.Size = New System.Drawing.Size(37, 21)
        Me.Texttaxno.TabIndex = 165
        Me.Texttaxno.Visible = False
        '
        'Textproductno
        '
        Me.Textproductno.Location = New System.Drawing.Point(239, 15)
        Me.Textproductno.Name = "Textproductno"
        Me.Textproductno.Size = New System.Drawing.Size(37, 21)
        Me.Textproductno.TabIndex = 164
        Me.Textproductno.Visible = False
        '
        'Textgpno
        '
        Me.Textgpno.Location = New System.Drawing.Point(50, 18)
        Me.Textgpno.Name = "Textgpno"
        Me.Textgpno.Size = New System.Drawing.Size(37, 21)
        Me.Textgpno.TabIndex = 163
        Me.Textgpno.Visible = False
        '
        'DgProductWiseTaxPlan
        '
        Me.DgProductWiseTaxPlan.AllowUserToAddRows = False
        Me.DgProductWiseTaxPlan.BackgroundColor = System.Drawing.Color.White
        Me.DgProductWiseTaxPlan.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgProductWiseTaxPlan.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Group, Me.txtgpno, Me.product, Me.Column3, Me.Tax, Me.Column4})
        Me.DgProductWiseTaxPlan.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DgProductWiseTaxPlan.Location = New System.Drawing.Point(3, 64)
        Me.DgProductWiseTaxPlan.Name = "DgProductWiseTaxPlan"
        Me.DgProductWiseTaxPlan.RowHeadersVisible = False
        Me.DgProductWiseTaxPlan.Size = New System.Drawing.Size(394, 90)
        Me.DgProductWiseTaxPlan.TabIndex = 162
        '
        'Group
        '
        Me.Group.HeaderText = "Group Name"
        Me.Group.Name = "Group"
        Me.Group.Width = 120
        '
        'txtgpno
        '
        Me.txtgpno.HeaderText = "GpNo"
        Me.txtgpno.Name = "txtgpno"
        Me.txtgpno.Visible = False
        Me.txtgpno.Width = 50
        '
        'product
        '
        Me.product.HeaderText = "Product Name"
        Me.product.Name = "product"
        Me.product.Width = 175
        '
        'Column3
        '
        Me.Column3.HeaderText = "productpno"
        Me.Column3.Name = "Column3"
        Me.Column3.Visible = False
        Me.Column3.Width = 50
        '
        'Tax
        '
        Me.Tax.HeaderText = "Tax Plan"
        Me.Tax.Name = "Tax"
        Me.Tax.Width = 95
        '
        'Column4
        '
        Me.Column4.HeaderText = "taxno"
        Me.Column4.Name = "Column4"
        Me.Column4.Visible = False
        Me.Column4.Width = 50
        '
        'TxtTaxPlan
        '
        Me.TxtTaxPlan.AcceptsReturn = True
        Me.TxtTaxPlan.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtTaxPlan.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTaxPlan.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtTaxPlan.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTaxPlan.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtTaxPlan.Location = New System.Drawing.Point(300, 41)
        Me.TxtTaxPlan.MaxLength = 50
        Me.TxtTaxPlan.Name = "TxtTaxPlan"
        Me.TxtTaxPlan.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtTaxPlan.Size = New System.Drawing.Size(75, 22)
        Me.TxtTaxPlan.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.TxtTaxPlan, "Press Enter/Dubble Click To Select Tax.")
        '
        'TxtProduct
        '
        Me.TxtProduct.AcceptsReturn = True
        Me.TxtProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtProduct.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtProduct.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtProduct.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtProduct.Location = New System.Drawing.Point(120, 41)
        Me.TxtProduct.Name = "TxtProduct"
        Me.TxtProduct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtProduct.Size = New System.Drawing.Size(157, 22)
        Me.TxtProduct.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.TxtProduct, "Press Enter/Dubble Click To Select Product.")
        '
        'TxtGroup
        '
        Me.TxtGroup.AcceptsReturn = True
        Me.TxtGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtGroup.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtGroup.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtGroup.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtGroup.Location = New System.Drawing.Point(3, 41)
        Me.TxtGroup.Name = "TxtGroup"
        Me.TxtGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtGroup.Size = New System.Drawing.Size(94, 22)
        Me.TxtGroup.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.TxtGroup, "Press Enter/Dubble Click To Select Group.")
        '
        'Command14
        '
        Me.Command14.BackColor = System.Drawing.Color.Lime
        Me.Command14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command14.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command14.Font = New System.Drawing.Font("Webdings", 9.0!)
        Me.Command14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command14.Location = New System.Drawing.Point(376, 41)
        Me.Command14.Name = "Command14"
        Me.Command14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command14.Size = New System.Drawing.Size(21, 22)
        Me.Command14.TabIndex = 161
        Me.Command14.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command14, "Click Here To Create Tax.")
        Me.Command14.UseVisualStyleBackColor = False
        '
        'Command13
        '
        Me.Command13.BackColor = System.Drawing.Color.Lime
        Me.Command13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command13.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command13.Font = New System.Drawing.Font("Webdings", 9.0!)
        Me.Command13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command13.Location = New System.Drawing.Point(278, 41)
        Me.Command13.Name = "Command13"
        Me.Command13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command13.Size = New System.Drawing.Size(21, 22)
        Me.Command13.TabIndex = 159
        Me.Command13.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command13, "Click Here To Create Product.")
        Me.Command13.UseVisualStyleBackColor = False
        '
        'Command12
        '
        Me.Command12.BackColor = System.Drawing.Color.Lime
    End Sub
End Class
