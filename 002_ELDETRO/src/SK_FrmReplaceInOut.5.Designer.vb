Partial Class SK_FrmReplaceInOut
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SK_FrmReplaceInOut))
        Me.Text18.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text18.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text18.Location = New System.Drawing.Point(527, 29)
        Me.Text18.MaxLength = 0
        Me.Text18.Name = "Text18"
        Me.Text18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text18.Size = New System.Drawing.Size(74, 22)
        Me.Text18.TabIndex = 46
        Me.Text18.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text18, "Other Adjustment.")
        Me.Text17.AcceptsReturn = True
        Me.Text17.BackColor = System.Drawing.SystemColors.Window
        Me.Text17.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text17.Location = New System.Drawing.Point(432, 29)
        Me.Text17.MaxLength = 0
        Me.Text17.Name = "Text17"
        Me.Text17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text17.Size = New System.Drawing.Size(94, 22)
        Me.Text17.TabIndex = 45
        Me.Text17.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text17, "Cash Discount.")
        Me.Text16.AcceptsReturn = True
        Me.Text16.BackColor = System.Drawing.SystemColors.Window
        Me.Text16.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text16.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text16.Location = New System.Drawing.Point(352, 29)
        Me.Text16.MaxLength = 0
        Me.Text16.Name = "Text16"
        Me.Text16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text16.Size = New System.Drawing.Size(79, 22)
        Me.Text16.TabIndex = 44
        Me.Text16.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text16, "Cash Discount Percent.")
        Me.Text15.AcceptsReturn = True
        Me.Text15.BackColor = System.Drawing.SystemColors.Window
        Me.Text15.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text15.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text15.Location = New System.Drawing.Point(263, 29)
        Me.Text15.MaxLength = 0
        Me.Text15.Name = "Text15"
        Me.Text15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text15.Size = New System.Drawing.Size(88, 22)
        Me.Text15.TabIndex = 43
        Me.Text15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text15, "Cash Disc On.")
        Me.Text14.AcceptsReturn = True
        Me.Text14.BackColor = System.Drawing.SystemColors.Window
        Me.Text14.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text14.Location = New System.Drawing.Point(175, 29)
        Me.Text14.MaxLength = 0
        Me.Text14.Name = "Text14"
        Me.Text14.ReadOnly = True
        Me.Text14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text14.Size = New System.Drawing.Size(87, 22)
        Me.Text14.TabIndex = 42
        Me.Text14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text14, "Product Discount.")
        Me.Text13.AcceptsReturn = True
        Me.Text13.BackColor = System.Drawing.SystemColors.Window
        Me.Text13.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text13.Location = New System.Drawing.Point(96, 29)
        Me.Text13.MaxLength = 0
        Me.Text13.Name = "Text13"
        Me.Text13.ReadOnly = True
        Me.Text13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text13.Size = New System.Drawing.Size(78, 22)
        Me.Text13.TabIndex = 41
        Me.Text13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text13, "Product Tax Amount.")
        Me.Text12.AcceptsReturn = True
        Me.Text12.BackColor = System.Drawing.SystemColors.Window
        Me.Text12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text12.Location = New System.Drawing.Point(4, 29)
        Me.Text12.MaxLength = 0
        Me.Text12.Name = "Text12"
        Me.Text12.ReadOnly = True
        Me.Text12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text12.Size = New System.Drawing.Size(90, 22)
        Me.Text12.TabIndex = 40
        Me.Text12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text12, "Total.")
        Me.Command3.BackColor = System.Drawing.Color.Lime
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Location = New System.Drawing.Point(229, 11)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(149, 25)
        Me.Command3.TabIndex = 50
        Me.Command3.Text = "&Delete"
        Me.ToolTip1.SetToolTip(Me.Command3, "Press Alt+D For Delete & Mouse Click." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.Command3.UseVisualStyleBackColor = False
        Me.Command2.BackColor = System.Drawing.Color.Lime
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(26, 11)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(149, 25)
        Me.Command2.TabIndex = 49
        Me.Command2.Text = "&Accept"
        Me.ToolTip1.SetToolTip(Me.Command2, "Press Alt+A For Accept & Mouse Click." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press Alt+M For Modify & Mouse C" & _
                "lick.")
        Me.Command2.UseVisualStyleBackColor = False
        Me.Command1.BackColor = System.Drawing.Color.Lime
        Me.Command1.CausesValidation = False
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(623, 11)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(149, 25)
        Me.Command1.TabIndex = 52
        Me.Command1.Text = "&Close"
        Me.ToolTip1.SetToolTip(Me.Command1, "Press Alt+C/R  or Click " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To Close Form .")
        Me.Command1.UseVisualStyleBackColor = False
        Me.Command7.BackColor = System.Drawing.Color.Lime
        Me.Command7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command7.Location = New System.Drawing.Point(433, 11)
        Me.Command7.Name = "Command7"
        Me.Command7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command7.Size = New System.Drawing.Size(149, 25)
        Me.Command7.TabIndex = 51
        Me.Command7.Text = "&Print Preview"
        Me.ToolTip1.SetToolTip(Me.Command7, "Press Alt+P For Print Preview & Mouse Click." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.Command7.UseVisualStyleBackColor = False
        Me.txtoutbillingon.AcceptsReturn = True
        Me.txtoutbillingon.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtoutbillingon.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtoutbillingon.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtoutbillingon.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtoutbillingon.Location = New System.Drawing.Point(71, 146)
        Me.txtoutbillingon.MaxLength = 0
        Me.txtoutbillingon.Name = "txtoutbillingon"
        Me.txtoutbillingon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtoutbillingon.Size = New System.Drawing.Size(314, 22)
        Me.txtoutbillingon.TabIndex = 66
        Me.ToolTip1.SetToolTip(Me.txtoutbillingon, "Enter Or Double Click Open " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To List of The Billing On.")
        Me.Text37.AcceptsReturn = True
        Me.Text37.BackColor = System.Drawing.SystemColors.Window
        Me.Text37.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text37.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text37.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text37.Location = New System.Drawing.Point(72, 14)
        Me.Text37.MaxLength = 0
        Me.Text37.Name = "Text37"
        Me.Text37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text37.Size = New System.Drawing.Size(145, 22)
        Me.Text37.TabIndex = 53
        Me.ToolTip1.SetToolTip(Me.Text37, "Serial No.[Numeric only]. Press - F2." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Existing Records, Insert: New Record." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Pg Down: Next Record, Pg Up." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Previous Record.")
        Me.Text35.AcceptsReturn = True
        Me.Text35.BackColor = System.Drawing.SystemColors.Window
        Me.Text35.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text35.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text35.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text35.Location = New System.Drawing.Point(72, 70)
        Me.Text35.MaxLength = 50
        Me.Text35.Name = "Text35"
        Me.Text35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text35.Size = New System.Drawing.Size(169, 22)
        Me.Text35.TabIndex = 57
        Me.ToolTip1.SetToolTip(Me.Text35, "Please Enter The Transport.")
        Me.Text25.AcceptsReturn = True
        Me.Text25.BackColor = System.Drawing.SystemColors.Window
        Me.Text25.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text25.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text25.Location = New System.Drawing.Point(328, 71)
        Me.Text25.MaxLength = 0
        Me.Text25.Name = "Text25"
        Me.Text25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text25.Size = New System.Drawing.Size(57, 22)
        Me.Text25.TabIndex = 58
        Me.Text25.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text25, "Please Enter The No of Cases.")
        Me.Text21.AcceptsReturn = True
        Me.Text21.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text21.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text21.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text21.Location = New System.Drawing.Point(72, 41)
        Me.Text21.MaxLength = 0
        Me.Text21.Name = "Text21"
        Me.Text21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text21.Size = New System.Drawing.Size(291, 22)
        Me.Text21.TabIndex = 55
        Me.ToolTip1.SetToolTip(Me.Text21, "1.Enter Or Double click Open To List of Party Name." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2. Press CTRL+D to view the selected Part" & _
                "y's outstandings." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3. Press CTRL+E for selected Party's Ledger." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.Command8.BackColor = System.Drawing.Color.Lime
        Me.Command8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Command8.Font = New System.Drawing.Font("Webdings", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command8.Location = New System.Drawing.Point(363, 39)
        Me.Command8.Name = "Command8"
        Me.Command8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command8.Size = New System.Drawing.Size(20, 26)
        Me.Command8.TabIndex = 56
        Me.Command8.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command8, "Create New Party.")
        Me.Command8.UseVisualStyleBackColor = False
        Me.Command17.BackColor = System.Drawing.Color.Lime
        Me.Command17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command17.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Command17.Font = New System.Drawing.Font("Webdings", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command17.Location = New System.Drawing.Point(345, 67)
        Me.Command17.Name = "Command17"
        Me.Command17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command17.Size = New System.Drawing.Size(20, 26)
        Me.Command17.TabIndex = 82
        Me.Command17.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command17, "Create New Taxplan.")
        Me.Command17.UseVisualStyleBackColor = False
        Me.Text78.AcceptsReturn = True
        Me.Text78.BackColor = System.Drawing.SystemColors.Window
        Me.Text78.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text78.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text78.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text78.Location = New System.Drawing.Point(296, 29)
        Me.Text78.MaxLength = 0
        Me.Text78.Name = "Text78"
        Me.Text78.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text78.Size = New System.Drawing.Size(66, 22)
        Me.Text78.TabIndex = 70
        Me.Text78.TabStop = False
        Me.Text78.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text78, "Please Enter The Packing.")
        Me.Text56.AcceptsReturn = True
        Me.Text56.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text56.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text56.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text56.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text56.Location = New System.Drawing.Point(208, 29)
        Me.Text56.MaxLength = 0
        Me.Text56.Name = "Text56"
        Me.Text56.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text56.Size = New System.Drawing.Size(88, 22)
        Me.Text56.TabIndex = 69
        Me.ToolTip1.SetToolTip(Me.Text56, "Enter Or Double Click Open " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To List Of Product Batch Name.")
        Me.Text55.AcceptsReturn = True
        Me.Text55.BackColor = System.Drawing.SystemColors.Window
        Me.Text55.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text55.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text55.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text55.Location = New System.Drawing.Point(447, 29)
        Me.Text55.MaxLength = 0
        Me.Text55.Name = "Text55"
        Me.Text55.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text55.Size = New System.Drawing.Size(58, 22)
        Me.Text55.TabIndex = 72
        Me.Text55.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text55, "Please Enter The M.R.P.")
        Me.Text54.AcceptsReturn = True
        Me.Text54.BackColor = System.Drawing.SystemColors.Window
        Me.Text54.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text54.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text54.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text54.Location = New System.Drawing.Point(505, 29)
        Me.Text54.MaxLength = 0
        Me.Text54.Name = "Text54"
        Me.Text54.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text54.Size = New System.Drawing.Size(41, 22)
        Me.Text54.TabIndex = 73
        Me.Text54.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.Text54, "Please Enter The Quantity.")
        Me.Command10.BackColor = System.Drawing.Color.Lime
        Me.Command10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Command10.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command10.Location = New System.Drawing.Point(740, 13)
        Me.Command10.Name = "Command10"
        Me.Command10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command10.Size = New System.Drawing.Size(37, 81)
        Me.Command10.TabIndex = 89
        Me.Command10.Text = "&OK"
        Me.ToolTip1.SetToolTip(Me.Command10, "Press Alt+O Or Click " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To Add.")
        Me.Command10.UseVisualStyleBackColor = False
        Me.Text53.AcceptsReturn = True
        Me.Text53.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text53.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text53.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text53.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text53.Location = New System.Drawing.Point(4, 29)
        Me.Text53.MaxLength = 0
        Me.Text53.Name = "Text53"
        Me.Text53.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text53.Size = New System.Drawing.Size(181, 22)
        Me.Text53.TabIndex = 67
        Me.ToolTip1.SetToolTip(Me.Text53, "1.Enter Or Double Click Open To List of Product Name." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3. Press CTRL+D to view the selected Pr" & _
                "oduct 's outstandings." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "4. Press CTRL+E for selected Product 's L" & _
                "edger." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.Command9.BackColor = System.Drawing.Color.Lime
        Me.Command9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Command9.Font = New System.Drawing.Font("Webdings", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command9.Location = New System.Drawing.Point(187, 27)
        Me.Command9.Name = "Command9"
        Me.Command9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command9.Size = New System.Drawing.Size(20, 26)
        Me.Command9.TabIndex = 68
        Me.Command9.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command9, "Create New Product")
        Me.Command9.UseVisualStyleBackColor = False
        Me.Text52.AcceptsReturn = True
        Me.Text52.BackColor = System.Drawing.SystemColors.Window
        Me.Text52.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text52.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text52.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text52.Location = New System.Drawing.Point(4, 69)
        Me.Text52.MaxLength = 0
        Me.Text52.Name = "Text52"
        Me.Text52.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text52.Size = New System.Drawing.Size(90, 22)
        Me.Text52.TabIndex = 77
        Me.Text52.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text52, "Please Enter The Amount.")
        Me.Text51.AcceptsReturn = True
        Me.Text51.BackColor = System.Drawing.SystemColors.Window
        Me.Text51.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text51.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text51.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text51.Location = New System.Drawing.Point(648, 29)
        Me.Text51.MaxLength = 0
        Me.Text51.Name = "Text51"
        Me.Text51.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text51.Size = New System.Drawing.Size(90, 22)
        Me.Text51.TabIndex = 76
        Me.ToolTip1.SetToolTip(Me.Text51, "Please Enter The Rate.")
        Me.Text50.AcceptsReturn = True
        Me.Text50.BackColor = System.Drawing.SystemColors.Window
        Me.Text50.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text50.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text50.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text50.Location = New System.Drawing.Point(587, 29)
        Me.Text50.MaxLength = 0
        Me.Text50.Name = "Text50"
        Me.Text50.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text50.Size = New System.Drawing.Size(61, 22)
        Me.Text50.TabIndex = 75
        Me.Text50.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text50, "Please Enter The Scheme.")
        Me.Text49.AcceptsReturn = True
        Me.Text49.BackColor = System.Drawing.SystemColors.Window
        Me.Text49.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text49.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text49.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text49.Location = New System.Drawing.Point(547, 29)
        Me.Text49.MaxLength = 0
        Me.Text49.Name = "Text49"
        Me.Text49.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text49.Size = New System.Drawing.Size(40, 22)
        Me.Text49.TabIndex = 74
        Me.Text49.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.Text49, "Please Enter The Free Quantity.")
        Me.Text48.AcceptsReturn = True
        Me.Text48.BackColor = System.Drawing.SystemColors.Window
        Me.Text48.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text48.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text48.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text48.Location = New System.Drawing.Point(169, 69)
        Me.Text48.MaxLength = 0
        Me.Text48.Name = "Text48"
        Me.Text48.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text48.Size = New System.Drawing.Size(55, 22)
        Me.Text48.TabIndex = 79
        Me.Text48.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text48, "Please Enter The Discount Percent.")
        Me.Text46.AcceptsReturn = True
        Me.Text46.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text46.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text46.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text46.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text46.Location = New System.Drawing.Point(288, 69)
        Me.Text46.MaxLength = 0
        Me.Text46.Name = "Text46"
        Me.Text46.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text46.Size = New System.Drawing.Size(57, 22)
        Me.Text46.TabIndex = 81
        Me.ToolTip1.SetToolTip(Me.Text46, "Enter Or Double click Open To List of The Taxpalan Name.")
        Me.Text44.AcceptsReturn = True
        Me.Text44.BackColor = System.Drawing.SystemColors.Window
        Me.Text44.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text44.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text44.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text44.Location = New System.Drawing.Point(224, 69)
        Me.Text44.MaxLength = 0
        Me.Text44.Name = "Text44"
        Me.Text44.ReadOnly = True
        Me.Text44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text44.Size = New System.Drawing.Size(63, 22)
        Me.Text44.TabIndex = 80
        Me.Text44.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text44, "Please Enter The Discount.")
        Me.Text42.AcceptsReturn = True
        Me.Text42.BackColor = System.Drawing.SystemColors.Window
        Me.Text42.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text42.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text42.Location = New System.Drawing.Point(94, 69)
        Me.Text42.MaxLength = 0
        Me.Text42.Name = "Text42"
        Me.Text42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text42.Size = New System.Drawing.Size(74, 22)
        Me.Text42.TabIndex = 78
        Me.Text42.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text42, "Please Enter The Actual Rate.")
        Me.Text66.AcceptsReturn = True
        Me.Text66.BackColor = System.Drawing.SystemColors.Window
        Me.Text66.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text66.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text66.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text66.Location = New System.Drawing.Point(4, 29)
        Me.Text66.MaxLength = 0
        Me.Text66.Name = "Text66"
        Me.Text66.ReadOnly = True
        Me.Text66.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text66.Size = New System.Drawing.Size(91, 22)
        Me.Text66.TabIndex = 90
        Me.Text66.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text66, "Total.")
        Me.Text65.AcceptsReturn = True
        Me.Text65.BackColor = System.Drawing.SystemColors.Window
        Me.Text65.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text65.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text65.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text65.Location = New System.Drawing.Point(96, 29)
        Me.Text65.MaxLength = 0
        Me.Text65.Name = "Text65"
        Me.Text65.ReadOnly = True
        Me.Text65.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text65.Size = New System.Drawing.Size(77, 22)
        Me.Text65.TabIndex = 91
        Me.Text65.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text65, "Product Tax.")
        Me.Text64.AcceptsReturn = True
        Me.Text64.BackColor = System.Drawing.SystemColors.Window
        Me.Text64.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text64.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text64.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text64.Location = New System.Drawing.Point(174, 29)
        Me.Text64.MaxLength = 0
        Me.Text64.Name = "Text64"
        Me.Text64.ReadOnly = True
        Me.Text64.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text64.Size = New System.Drawing.Size(89, 22)
        Me.Text64.TabIndex = 92
        Me.Text64.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text64, "Product Discount.")
        Me.Text63.AcceptsReturn = True
        Me.Text63.BackColor = System.Drawing.SystemColors.Window
        Me.Text63.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text63.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text63.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text63.Location = New System.Drawing.Point(264, 29)
        Me.Text63.MaxLength = 0
        Me.Text63.Name = "Text63"
        Me.Text63.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text63.Size = New System.Drawing.Size(86, 22)
        Me.Text63.TabIndex = 93
        Me.Text63.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text63, "Cash Discount On.")
        Me.Text60.AcceptsReturn = True
        Me.Text60.BackColor = System.Drawing.SystemColors.Window
        Me.Text60.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text60.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text60.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text60.Location = New System.Drawing.Point(524, 29)
        Me.Text60.MaxLength = 0
        Me.Text60.Name = "Text60"
        Me.Text60.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text60.Size = New System.Drawing.Size(75, 22)
        Me.Text60.TabIndex = 96
        Me.Text60.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text60, "Other Adj.")
        Me.Text59.AcceptsReturn = True
        Me.Text59.BackColor = System.Drawing.SystemColors.Window
        Me.Text59.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text59.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text59.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text59.Location = New System.Drawing.Point(600, 29)
        Me.Text59.MaxLength = 0
        Me.Text59.Name = "Text59"
        Me.Text59.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text59.Size = New System.Drawing.Size(86, 22)
        Me.Text59.TabIndex = 97
        Me.Text59.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text59, "Rounded Off")
        Me.Text58.AcceptsReturn = True
        Me.Text58.BackColor = System.Drawing.SystemColors.Window
        Me.Text58.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text58.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text58.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text58.Location = New System.Drawing.Point(687, 29)
        Me.Text58.MaxLength = 0
        Me.Text58.Name = "Text58"
        Me.Text58.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text58.Size = New System.Drawing.Size(88, 22)
        Me.Text58.TabIndex = 98
        Me.Text58.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text58, "Gross")
        Me.Label75.BackColor = System.Drawing.Color.Transparent
        Me.Label75.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label75.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label75.Location = New System.Drawing.Point(432, 13)
        Me.Label75.Name = "Label75"
        Me.Label75.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label75.Size = New System.Drawing.Size(94, 17)
        Me.Label75.TabIndex = 184
        Me.Label75.Text = "Cash Discount"
        Me.ToolTip1.SetToolTip(Me.Label75, "Cash Discount On.")
        Me.txtFixrate.AcceptsReturn = True
        Me.txtFixrate.BackColor = System.Drawing.SystemColors.Window
        Me.txtFixrate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFixrate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFixrate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFixrate.Location = New System.Drawing.Point(561, 69)
        Me.txtFixrate.MaxLength = 10
        Me.txtFixrate.Name = "txtFixrate"
        Me.txtFixrate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFixrate.Size = New System.Drawing.Size(58, 22)
        Me.txtFixrate.TabIndex = 86
        Me.txtFixrate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtFixrate, "Please Enter The Fix Rate.")
        Me.TxtFixQty.AcceptsReturn = True
        Me.TxtFixQty.BackColor = System.Drawing.SystemColors.Window
        Me.TxtFixQty.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtFixQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFixQty.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtFixQty.Location = New System.Drawing.Point(513, 69)
        Me.TxtFixQty.MaxLength = 10
        Me.TxtFixQty.Name = "TxtFixQty"
        Me.TxtFixQty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtFixQty.Size = New System.Drawing.Size(48, 22)
        Me.TxtFixQty.TabIndex = 85
        Me.TxtFixQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtFixQty, "Please Enter The Fix Qty.")
        Me.Command18.BackColor = System.Drawing.Color.Lime
        Me.Command18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command18.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Command18.Font = New System.Drawing.Font("Webdings", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command18.Location = New System.Drawing.Point(714, 67)
        Me.Command18.Name = "Command18"
        Me.Command18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command18.Size = New System.Drawing.Size(19, 26)
        Me.Command18.TabIndex = 88
        Me.Command18.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command18, "Create New Godown.")
        Me.Command18.UseVisualStyleBackColor = False
        Me.Text47.AcceptsReturn = True
        Me.Text47.BackColor = System.Drawing.SystemColors.Window
        Me.Text47.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text47.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text47.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text47.Location = New System.Drawing.Point(429, 69)
        Me.Text47.MaxLength = 0
        Me.Text47.Name = "Text47"
        Me.Text47.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text47.Size = New System.Drawing.Size(84, 22)
        Me.Text47.TabIndex = 84
        Me.ToolTip1.SetToolTip(Me.Text47, "1.Please Enter The Batch To Print." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2.Press Crtl+D to View Product Description" & _
                "." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3.Press End to Hide Product Description." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.Text45.AcceptsReturn = True
        Me.Text45.BackColor = System.Drawing.SystemColors.Window
        Me.Text45.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text45.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text45.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text45.Location = New System.Drawing.Point(367, 69)
        Me.Text45.MaxLength = 0
        Me.Text45.Name = "Text45"
        Me.Text45.ReadOnly = True
        Me.Text45.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text45.Size = New System.Drawing.Size(62, 22)
        Me.Text45.TabIndex = 83
        Me.Text45.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text45, "Please Enter The Tax Amount.")
        Me.Text40.AcceptsReturn = True
        Me.Text40.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text40.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text40.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text40.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text40.Location = New System.Drawing.Point(620, 69)
        Me.Text40.MaxLength = 0
        Me.Text40.Name = "Text40"
        Me.Text40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text40.Size = New System.Drawing.Size(93, 22)
        Me.Text40.TabIndex = 87
        Me.ToolTip1.SetToolTip(Me.Text40, "Enter Or Double click Open " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To List of Godown Name.")
        Me.Command14.BackColor = System.Drawing.Color.Lime
        Me.Command14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command14.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command14.Location = New System.Drawing.Point(213, 14)
        Me.Command14.Name = "Command14"
        Me.Command14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command14.Size = New System.Drawing.Size(149, 25)
        Me.Command14.TabIndex = 100
        Me.Command14.Text = "&Delete"
        Me.ToolTip1.SetToolTip(Me.Command14, "Press Alt+ D or Click For Delete.")
        Me.Command14.UseVisualStyleBackColor = False
        Me.Command13.BackColor = System.Drawing.Color.Lime
        Me.Command13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command13.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command13.Location = New System.Drawing.Point(8, 14)
        Me.Command13.Name = "Command13"
        Me.Command13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command13.Size = New System.Drawing.Size(149, 25)
        Me.Command13.TabIndex = 99
        Me.Command13.Text = "&Accept"
        Me.ToolTip1.SetToolTip(Me.Command13, "Press Alt+A  or Click For Accept ." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press Alt+M  or Click For Modify ." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.Command13.UseVisualStyleBackColor = False
        Me.Command12.BackColor = System.Drawing.Color.Lime
        Me.Command12.CausesValidation = False
        Me.Command12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command12.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command12.Location = New System.Drawing.Point(626, 13)
        Me.Command12.Name = "Command12"
        Me.Command12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command12.Size = New System.Drawing.Size(149, 25)
        Me.Command12.TabIndex = 102
        Me.Command12.Text = "&Close"
        Me.ToolTip1.SetToolTip(Me.Command12, "Press Alt+ C /R or Click For Close This Form.")
        Me.Command12.UseVisualStyleBackColor = False
        Me.Command11.BackColor = System.Drawing.Color.Lime
        Me.Command11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command11.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command11.Location = New System.Drawing.Point(416, 14)
        Me.Command11.Name = "Command11"
        Me.Command11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command11.Size = New System.Drawing.Size(149, 25)
        Me.Command11.TabIndex = 101
        Me.Command11.Text = "&Print Preview"
        Me.ToolTip1.SetToolTip(Me.Command11, "Press Alt+P Click For Print Preview.")
        Me.Command11.UseVisualStyleBackColor = False
        Me.Button1.BackColor = System.Drawing.Color.Lime
        Me.Button1.CausesValidation = False
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button1.Location = New System.Drawing.Point(623, 11)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(149, 25)
        Me.Button1.TabIndex = 53
        Me.Button1.Text = "&Reject"
        Me.ToolTip1.SetToolTip(Me.Button1, "Press Alt+C/R  or Click " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To Close Form .")
        Me.Button1.UseVisualStyleBackColor = False
        Me.Button2.BackColor = System.Drawing.Color.Lime
        Me.Button2.CausesValidation = False
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button2.Location = New System.Drawing.Point(626, 13)
        Me.Button2.Name = "Button2"
        Me.Button2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button2.Size = New System.Drawing.Size(149, 25)
        Me.Button2.TabIndex = 103
        Me.Button2.Text = "&Reject"
        Me.ToolTip1.SetToolTip(Me.Button2, "Press Alt+ C /R or Click For Close This Form.")
        Me.Button2.UseVisualStyleBackColor = False
        Me.txtmstrDisc.AcceptsReturn = True
        Me.txtmstrDisc.BackColor = System.Drawing.SystemColors.Window
        Me.txtmstrDisc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtmstrDisc.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtmstrDisc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtmstrDisc.Location = New System.Drawing.Point(490, 154)
        Me.txtmstrDisc.MaxLength = 20
        Me.txtmstrDisc.Name = "txtmstrDisc"
        Me.txtmstrDisc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtmstrDisc.Size = New System.Drawing.Size(36, 21)
        Me.txtmstrDisc.TabIndex = 256
        Me.ToolTip1.SetToolTip(Me.txtmstrDisc, "Batch To Print Is For To Change The Batch No. In Printing Not In DataBase.")
        Me.txtmstrDisc1.AcceptsReturn = True
        Me.txtmstrDisc1.BackColor = System.Drawing.SystemColors.Window
        Me.txtmstrDisc1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtmstrDisc1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtmstrDisc1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtmstrDisc1.Location = New System.Drawing.Point(482, 102)
        Me.txtmstrDisc1.MaxLength = 20
        Me.txtmstrDisc1.Name = "txtmstrDisc1"
        Me.txtmstrDisc1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtmstrDisc1.Size = New System.Drawing.Size(36, 21)
        Me.txtmstrDisc1.TabIndex = 261
        Me.ToolTip1.SetToolTip(Me.txtmstrDisc1, "Batch To Print Is For To Change The Batch No. In Printing Not In DataBase.")
        Me.txtStripBoxLocation.AcceptsReturn = True
        Me.txtStripBoxLocation.BackColor = System.Drawing.SystemColors.Window
        Me.txtStripBoxLocation.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtStripBoxLocation.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStripBoxLocation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtStripBoxLocation.Location = New System.Drawing.Point(223, 11)
        Me.txtStripBoxLocation.MaxLength = 14
        Me.txtStripBoxLocation.Name = "txtStripBoxLocation"
        Me.txtStripBoxLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStripBoxLocation.Size = New System.Drawing.Size(19, 21)
        Me.txtStripBoxLocation.TabIndex = 3908
        Me.txtStripBoxLocation.TabStop = False
        Me.txtStripBoxLocation.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtStripBoxLocation, "In Trade Rate Calculation (Actual Rate)")
        Me.txtStripBoxLocation.Visible = False
        Me.txtstriploacationout.AcceptsReturn = True
        Me.txtstriploacationout.BackColor = System.Drawing.SystemColors.Window
        Me.txtstriploacationout.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtstriploacationout.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtstriploacationout.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtstriploacationout.Location = New System.Drawing.Point(458, 116)
        Me.txtstriploacationout.MaxLength = 14
        Me.txtstriploacationout.Name = "txtstriploacationout"
        Me.txtstriploacationout.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtstriploacationout.Size = New System.Drawing.Size(19, 21)
        Me.txtstriploacationout.TabIndex = 3913
        Me.txtstriploacationout.TabStop = False
        Me.txtstriploacationout.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtstriploacationout, "In Trade Rate Calculation (Actual Rate)")
        Me.txtstriploacationout.Visible = False
        Me._SSTab1_TabPage0.Controls.Add(Me.Picture1)
        Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
        Me._SSTab1_TabPage0.Size = New System.Drawing.Size(790, 499)
        Me._SSTab1_TabPage0.TabIndex = 0
        Me._SSTab1_TabPage0.Text = "REPLACE IN"
        Me.Picture1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Picture1.Controls.Add(Me.Frame13)
        Me.Picture1.Controls.Add(Me.Frame6)
        Me.Picture1.Controls.Add(Me.Frame1)
        Me.Picture1.Controls.Add(Me.Frame2)
        Me.Picture1.Controls.Add(Me.Frame4)
        Me.Picture1.Controls.Add(Me.Picture2)
        Me.Picture1.Controls.Add(Me.Frame5)
        Me.Picture1.Controls.Add(Me.Frame3)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Picture1.Location = New System.Drawing.Point(0, 0)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(790, 499)
        Me.Picture1.TabIndex = 0
        Me.Frame13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame13.Controls.Add(Me.MSHFlexGrid5)
        Me.Frame13.Controls.Add(Me.Label83)
        Me.Frame13.Location = New System.Drawing.Point(700, 262)
        Me.Frame13.Name = "Frame13"
        Me.Frame13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame13.Size = New System.Drawing.Size(49, 45)
        Me.Frame13.TabIndex = 226
        Me.Frame13.TabStop = False
        Me.Frame13.Visible = False
        Me.MSHFlexGrid5.DataSource = Nothing
        Me.MSHFlexGrid5.Location = New System.Drawing.Point(6, 13)
        Me.MSHFlexGrid5.Name = "MSHFlexGrid5"
        Me.MSHFlexGrid5.OcxState = CType(resources.GetObject("MSHFlexGrid5.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid5.Size = New System.Drawing.Size(381, 101)
        Me.MSHFlexGrid5.TabIndex = 17
        Me.Label83.BackColor = System.Drawing.Color.Transparent
        Me.Label83.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label83.Location = New System.Drawing.Point(4, 361)
        Me.Label83.Name = "Label83"
        Me.Label83.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label83.Size = New System.Drawing.Size(441, 13)
        Me.Label83.TabIndex = 227
        Me.Frame6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame6.Controls.Add(Me.MSHFlexGrid3)
        Me.Frame6.Controls.Add(Me.Label63)
        Me.Frame6.Location = New System.Drawing.Point(600, 261)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(37, 65)
        Me.Frame6.TabIndex = 204
        Me.Frame6.TabStop = False
        Me.Frame6.Visible = False
        Me.MSHFlexGrid3.DataSource = Nothing
        Me.MSHFlexGrid3.Location = New System.Drawing.Point(4, 13)
        Me.MSHFlexGrid3.Name = "MSHFlexGrid3"
        Me.MSHFlexGrid3.OcxState = CType(resources.GetObject("MSHFlexGrid3.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid3.Size = New System.Drawing.Size(597, 349)
        Me.MSHFlexGrid3.TabIndex = 205
        Me.Label63.BackColor = System.Drawing.Color.Transparent
        Me.Label63.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label63.Location = New System.Drawing.Point(4, 361)
        Me.Label63.Name = "Label63"
        Me.Label63.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label63.Size = New System.Drawing.Size(441, 13)
        Me.Label63.TabIndex = 206
        Me.Frame1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame1.Controls.Add(Me.lblpack)
        Me.Frame1.Controls.Add(Me.txtProdPos)
        Me.Frame1.Controls.Add(Me.txtStripBoxLocation)
        Me.Frame1.Controls.Add(Me.lblUnitNo)
        Me.Frame1.Controls.Add(Me.TextBox4)
        Me.Frame1.Controls.Add(Me.MstrTaxCombo)
        Me.Frame1.Controls.Add(Me.txtmstrDisc)
        Me.Frame1.Controls.Add(Me.LblMasterdis)
        Me.Frame1.Controls.Add(Me.LblMstrTax)
        Me.Frame1.Controls.Add(Me.Text31)
        Me.Frame1.Controls.Add(Me.cmdAddlInfo)
        Me.Frame1.Controls.Add(Me.TxtOutRemarks)
        Me.Frame1.Controls.Add(Me.Text88)
        Me.Frame1.Controls.Add(Me.TxtTfixrate)
        Me.Frame1.Controls.Add(Me.txtTfixqty)
        Me.Frame1.Controls.Add(Me.Text3)
        Me.Frame1.Controls.Add(Me.txtbillingon)
        Me.Frame1.Controls.Add(Me.Text77)
        Me.Frame1.Controls.Add(Me.Text71)
        Me.Frame1.Controls.Add(Me.Text67)
        Me.Frame1.Controls.Add(Me.Command6)
        Me.Frame1.Controls.Add(Me.Text26)
        Me.Frame1.Controls.Add(Me.Text34)
        Me.Frame1.Controls.Add(Me.Text33)
        Me.Frame1.Controls.Add(Me.Text32)
        Me.Frame1.Controls.Add(Me.Text1)
        Me.Frame1.Controls.Add(Me.Text30)
        Me.Frame1.Controls.Add(Me.MaskEdBox1)
        Me.Frame1.Controls.Add(Me.MaskEdBox3)
        Me.Frame1.Controls.Add(Me.MaskEdBox4)
        Me.Frame1.Controls.Add(Me.MaskEdBox5)
        Me.Frame1.Controls.Add(Me.MaskEdBox9)
        Me.Frame1.Controls.Add(Me._Label82_4)
        Me.Frame1.Controls.Add(Me._Label82_3)
    End Sub

#End Region

End Class
