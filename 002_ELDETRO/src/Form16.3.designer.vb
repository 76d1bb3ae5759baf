Partial Class Form16
    Inherits System.Windows.Forms.Form
        <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Me.chkUseForOtherAdj.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseForOtherAdj.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUseForOtherAdj.Location = New System.Drawing.Point(190, 131)
        Me.chkUseForOtherAdj.Name = "chkUseForOtherAdj"
        Me.chkUseForOtherAdj.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkUseForOtherAdj.Size = New System.Drawing.Size(152, 20)
        Me.chkUseForOtherAdj.TabIndex = 8
        Me.chkUseForOtherAdj.Text = "Use In Other Adj."
        Me.ToolTip1.SetToolTip(Me.chkUseForOtherAdj, "Use For TCS Tax Account" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "-------------------------------" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "When you Tick This Option The" &
                "n Account Name Will Contain " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ledger For TCS Tax Account.")
        Me.chkUseForOtherAdj.UseVisualStyleBackColor = False
        Me.chkUseForOtherAdj.Visible = False
        '
        'Text17
        '
        Me.Text17.AcceptsReturn = True
        Me.Text17.BackColor = System.Drawing.SystemColors.Window
        Me.Text17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text17.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text17.Location = New System.Drawing.Point(83, 152)
        Me.Text17.MaxLength = 12
        Me.Text17.Name = "Text17"
        Me.Text17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text17.Size = New System.Drawing.Size(89, 21)
        Me.Text17.TabIndex = 9
        Me.Text17.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text17, "Press Enter Dr Opening." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Text30
        '
        Me.Text30.AcceptsReturn = True
        Me.Text30.BackColor = System.Drawing.SystemColors.Window
        Me.Text30.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text30.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text30.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text30.Location = New System.Drawing.Point(267, 152)
        Me.Text30.MaxLength = 12
        Me.Text30.Name = "Text30"
        Me.Text30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text30.Size = New System.Drawing.Size(82, 21)
        Me.Text30.TabIndex = 10
        Me.Text30.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text30, "Press Enter Cr. Opening.")
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label35.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label35.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label35.Location = New System.Drawing.Point(3, 153)
        Me.Label35.Name = "Label35"
        Me.Label35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label35.Size = New System.Drawing.Size(76, 16)
        Me.Label35.TabIndex = 162
        Me.Label35.Text = "Dr. Opening"
        '
        'Label38
        '
        Me.Label38.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label38.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label38.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label38.Location = New System.Drawing.Point(189, 153)
        Me.Label38.Name = "Label38"
        Me.Label38.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label38.Size = New System.Drawing.Size(76, 16)
        Me.Label38.TabIndex = 161
        Me.Label38.Text = "Cr. Opening"
        '
        'TxtStatus
        '
        Me.TxtStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtStatus.Location = New System.Drawing.Point(83, 130)
        Me.TxtStatus.Name = "TxtStatus"
        Me.TxtStatus.Size = New System.Drawing.Size(89, 21)
        Me.TxtStatus.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.TxtStatus, "Press Enter/Dubble Click To Select Status.")
        '
        'Text18
        '
        Me.Text18.AllowPromptAsInput = False
        Me.Text18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text18.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text18.Location = New System.Drawing.Point(267, 109)
        Me.Text18.Mask = "##/##/####"
        Me.Text18.Name = "Text18"
        Me.Text18.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.Text18.Size = New System.Drawing.Size(82, 21)
        Me.Text18.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.Text18, "Please Enter Opening Date.")
        '
        'Lblopdate
        '
        Me.Lblopdate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Lblopdate.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lblopdate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lblopdate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lblopdate.Location = New System.Drawing.Point(182, 110)
        Me.Lblopdate.Name = "Lblopdate"
        Me.Lblopdate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lblopdate.Size = New System.Drawing.Size(70, 16)
        Me.Lblopdate.TabIndex = 158
        Me.Lblopdate.Text = "Opng Date"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(3, 131)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(46, 16)
        Me.Label15.TabIndex = 158
        Me.Label15.Text = "Status"
        '
        'Command6
        '
        Me.Command6.BackColor = System.Drawing.Color.Lime
        Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command6.Font = New System.Drawing.Font("Webdings", 9.0!)
        Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command6.Location = New System.Drawing.Point(207, 83)
        Me.Command6.Name = "Command6"
        Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command6.Size = New System.Drawing.Size(21, 22)
        Me.Command6.TabIndex = 155
        Me.Command6.TabStop = False
        Me.Command6.Text = "2"
        Me.Command6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Command6, "Click Here To Create New Account Group.")
        Me.Command6.UseVisualStyleBackColor = False
        '
        'checkSupplier
        '
        Me.checkSupplier.AutoSize = True
        Me.checkSupplier.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.checkSupplier.Cursor = System.Windows.Forms.Cursors.Default
        Me.checkSupplier.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.checkSupplier.ForeColor = System.Drawing.SystemColors.ControlText
        Me.checkSupplier.Location = New System.Drawing.Point(267, 86)
        Me.checkSupplier.Name = "checkSupplier"
        Me.checkSupplier.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.checkSupplier.Size = New System.Drawing.Size(81, 20)
        Me.checkSupplier.TabIndex = 4
        Me.checkSupplier.Text = "Supplier"
        Me.ToolTip1.SetToolTip(Me.checkSupplier, "Please Checked For Supplier.")
        Me.checkSupplier.UseVisualStyleBackColor = False
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(3, 85)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(69, 16)
        Me.Label18.TabIndex = 154
        Me.Label18.Text = "A/C Group"
        '
        'Text25
        '
        Me.Text25.AllowPromptAsInput = False
        Me.Text25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text25.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text25.Location = New System.Drawing.Point(83, 106)
        Me.Text25.Mask = "##/##/####"
        Me.Text25.Name = "Text25"
        Me.Text25.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.Text25.Size = New System.Drawing.Size(89, 21)
        Me.Text25.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.Text25, "Please Enter Creation Date.")
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(0, 109)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(87, 16)
        Me.Label25.TabIndex = 151
        Me.Label25.Text = "Creation Date"
        '
        'Text34
        '
        Me.Text34.AcceptsReturn = True
        Me.Text34.BackColor = System.Drawing.SystemColors.Window
        Me.Text34.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text34.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text34.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text34.Location = New System.Drawing.Point(83, 62)
        Me.Text34.MaxLength = 60
        Me.Text34.Name = "Text34"
        Me.Text34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text34.Size = New System.Drawing.Size(266, 21)
        Me.Text34.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.Text34, "Please Enter Account Print Name.")
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label40.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label40.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label40.Location = New System.Drawing.Point(3, 63)
        Me.Label40.Name = "Label40"
        Me.Label40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label40.Size = New System.Drawing.Size(73, 16)
        Me.Label40.TabIndex = 149
        Me.Label40.Text = "Print Name"
        '
        'Text2
        '
        Me.Text2.AcceptsReturn = True
        Me.Text2.BackColor = System.Drawing.SystemColors.Window
        Me.Text2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text2.Location = New System.Drawing.Point(83, 40)
        Me.Text2.MaxLength = 60
        Me.Text2.Name = "Text2"
        Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text2.Size = New System.Drawing.Size(266, 21)
        Me.Text2.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.Text2, "Press F3 to copy details from an existing Party(Sundry Deb). New party code and " &
                "name will remain unchanged.")
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(3, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(42, 16)
        Me.Label2.TabIndex = 147
        Me.Label2.Text = "Name"
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(83, 18)
        Me.Text1.MaxLength = 10
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(74, 21)
        Me.Text1.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.Text1, "1." &
              "'Insert' For New Record Entry." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2.'F2'For View List Of Prev. Records." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3.'Page Up' For Prev. 10th Re" &
                "cords." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "4.'Page Down' For Next 10th Records.")
        '
        'Text39
        '
        Me.Text39.AcceptsReturn = True
        Me.Text39.BackColor = System.Drawing.SystemColors.Window
        Me.Text39.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text39.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text39.Location = New System.Drawing.Point(185, 19)
        Me.Text39.MaxLength = 10
        Me.Text39.Name = "Text39"
        Me.Text39.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text39.Size = New System.Drawing.Size(36, 21)
        Me.Text39.TabIndex = 145
        Me.Text39.TabStop = False
        Me.Text39.Visible = False
        '
        'LblPartyinfo
        '
        Me.LblPartyinfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LblPartyinfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblPartyinfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblPartyinfo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPartyinfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblPartyinfo.Location = New System.Drawing.Point(-8, -3)
        Me.LblPartyinfo.Name = "LblPartyinfo"
        Me.LblPartyinfo.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.LblPartyinfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblPartyinfo.Size = New System.Drawing.Size(431, 19)
        Me.LblPartyinfo.TabIndex = 144
        Me.LblPartyinfo.Text = "Account Information"
        Me.LblPartyinfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(3, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(28, 16)
        Me.Label1.TabIndex = 144
        Me.Label1.Text = "No."
        '
        'TxtgroupNo
        '
        Me.TxtgroupNo.Location = New System.Drawing.Point(119, 83)
        Me.TxtgroupNo.Name = "TxtgroupNo"
        Me.TxtgroupNo.Size = New System.Drawing.Size(23, 21)
        Me.TxtgroupNo.TabIndex = 165
        Me.TxtgroupNo.TabStop = False
        Me.TxtgroupNo.Visible = False
        '
        'Combo2
        '
        Me.Combo2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Combo2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Combo2.Location = New System.Drawing.Point(83, 84)
        Me.Combo2.Name = "Combo2"
        Me.Combo2.Size = New System.Drawing.Size(124, 21)
        Me.Combo2.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.Combo2, "Press Enter/Dubble Click To Select Account Group.")
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TabPage2.Controls.Add(Me.investmentSalesmanPanel)
        Me.TabPage2.Controls.Add(Me.Panel20)
        Me.TabPage2.Controls.Add(Me.Panel10)
        Me.TabPage2.Controls.Add(Me.Panel7)
        Me.TabPage2.Controls.Add(Me.Panel8)
        Me.TabPage2.Controls.Add(Me.Panel6)
        Me.TabPage2.Controls.Add(Me.Panel5)
        Me.TabPage2.ImageIndex = 1
        Me.TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(959, 550)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "    Bank And Other Info     "
        '
        'PanelInvestmentSalesman
        '
        Me.investmentSalesmanPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.investmentSalesmanPanel.Controls.Add(Me.investmentSalesmanGrid)
        Me.investmentSalesmanPanel.Controls.Add(Me.investmentSalesmanCode)
        Me.investmentSalesmanPanel.Controls.Add(Me.investmentSalesmanText)
        Me.investmentSalesmanPanel.Controls.Add(Me.lblInvestmentSalesmanName)
        Me.investmentSalesmanPanel.Controls.Add(Me.lblInvestmentSalesmanHeader)
        Me.investmentSalesmanPanel.Location = New System.Drawing.Point(4, 286)
        Me.investmentSalesmanPanel.Name = "PanelInvestmentSalesman"
        Me.investmentSalesmanPanel.Size = New System.Drawing.Size(400, 160)
        Me.investmentSalesmanPanel.TabIndex = 7
        '
        'LblInvestmentSalesmanHeader
        '
        Me.lblInvestmentSalesmanHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblInvestmentSalesmanHeader.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInvestmentSalesmanHeader.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInvestmentSalesmanHeader.Location = New System.Drawing.Point(-8, -1)
        Me.lblInvestmentSalesmanHeader.Name = "LblInvestmentSalesmanHeader"
        Me.lblInvestmentSalesmanHeader.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lblInvestmentSalesmanHeader.Size = New System.Drawing.Size(427, 20)
        Me.lblInvestmentSalesmanHeader.TabIndex = 0
        Me.lblInvestmentSalesmanHeader.Text = "Sales Man For Investment Analysis"
        Me.lblInvestmentSalesmanHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblInvestmentSalesmanName
        '
        Me.lblInvestmentSalesmanName.BackColor = System.Drawing.Color.Transparent
        Me.lblInvestmentSalesmanName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInvestmentSalesmanName.Location = New System.Drawing.Point(3, 22)
        Me.lblInvestmentSalesmanName.Name = "LblInvestmentSalesmanName"
        Me.lblInvestmentSalesmanName.Size = New System.Drawing.Size(106, 16)
        Me.lblInvestmentSalesmanName.TabIndex = 1
        Me.lblInvestmentSalesmanName.Text = "Sales Man Name"
        '
        'TxtInvestmentSalesman
        '
        Me.investmentSalesmanText.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.investmentSalesmanText.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.investmentSalesmanText.Location = New System.Drawing.Point(3, 43)
        Me.investmentSalesmanText.Name = "TxtInvestmentSalesman"
        Me.investmentSalesmanText.Size = New System.Drawing.Size(394, 22)
        Me.investmentSalesmanText.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.investmentSalesmanText, "Double-click or press Enter to select one or more Sales Men, then press Enter to " &
                "bind them to the list.")
        '
        'TxtInvestmentSalesmanCode
        '
        Me.investmentSalesmanCode.Location = New System.Drawing.Point(210, 22)
        Me.investmentSalesmanCode.Name = "TxtInvestmentSalesmanCode"
        Me.investmentSalesmanCode.Size = New System.Drawing.Size(100, 21)
        Me.investmentSalesmanCode.TabIndex = 3
        Me.investmentSalesmanCode.TabStop = False
        Me.investmentSalesmanCode.Visible = False
        '
        'DgInvestmentSalesman
        '
        Me.investmentSalesmanGrid.AllowUserToAddRows = False
        Me.investmentSalesmanGrid.AllowUserToDeleteRows = False
        Me.investmentSalesmanGrid.AllowUserToResizeRows = False
        Me.investmentSalesmanGrid.AutoGenerateColumns = False
        Me.investmentSalesmanGrid.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.investmentSalesmanGrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.investmentSalesmanGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.investmentSalesmanGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.investmentSalesmanNameColumn, Me.investmentSalesmanPcodeColumn})
        Me.investmentSalesmanGrid.Location = New System.Drawing.Point(3, 66)
        Me.investmentSalesmanGrid.MultiSelect = False
        Me.investmentSalesmanGrid.Name = "DgInvestmentSalesman"
        Me.investmentSalesmanGrid.RowHeadersVisible = False
        Me.investmentSalesmanGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.investmentSalesmanGrid.Size = New System.Drawing.Size(394, 90)
        Me.investmentSalesmanGrid.TabIndex = 4
        '
        'InvestmentSalesmanName
        '
        Me.investmentSalesmanNameColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.investmentSalesmanNameColumn.HeaderText = "Sales Man Name"
        Me.investmentSalesmanNameColumn.Name = "InvestmentSalesmanName"
        '
        'InvestmentSalesmanPcode
        '
        Me.investmentSalesmanPcodeColumn.HeaderText = "Code"
        Me.investmentSalesmanPcodeColumn.Name = "InvestmentSalesmanPcode"
        Me.investmentSalesmanPcodeColumn.Visible = False
        '
        'Panel20
        '
        Me.Panel20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel20.Controls.Add(Me.lblServiceRetired)
        Me.Panel20.Controls.Add(Me.txtPartyServiceRetired)
        Me.Panel20.Controls.Add(Me.lblOrganization)
        Me.Panel20.Controls.Add(Me.txtPartyOrganization)
        Me.Panel20.Controls.Add(Me.Label103)
        Me.Panel20.Controls.Add(Me.lblRank)
        Me.Panel20.Controls.Add(Me.txtPartyRankName)
        Me.Panel20.Location = New System.Drawing.Point(4, 230)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(952, 53)
        Me.Panel20.TabIndex = 6
        '
        'lblServiceRetired
        '
        Me.lblServiceRetired.BackColor = System.Drawing.Color.Transparent
        Me.lblServiceRetired.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblServiceRetired.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServiceRetired.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblServiceRetired.Location = New System.Drawing.Point(644, 26)
        Me.lblServiceRetired.Name = "lblServiceRetired"
        Me.lblServiceRetired.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblServiceRetired.Size = New System.Drawing.Size(109, 20)
        Me.lblServiceRetired.TabIndex = 166
        Me.lblServiceRetired.Text = "Serving / Retired"
        '
        'txtPartyServiceRetired
        '
        Me.txtPartyServiceRetired.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtPartyServiceRetired.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPartyServiceRetired.Location = New System.Drawing.Point(758, 25)
        Me.txtPartyServiceRetired.Name = "txtPartyServiceRetired"
        Me.txtPartyServiceRetired.Size = New System.Drawing.Size(188, 21)
        Me.txtPartyServiceRetired.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtPartyServiceRetired, "Please Enter Bank Name.")
        '
        'lblOrganization
        '
        Me.lblOrganization.BackColor = System.Drawing.Color.Transparent
        Me.lblOrganization.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOrganization.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrganization.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOrganization.Location = New System.Drawing.Point(311, 25)
        Me.lblOrganization.Name = "lblOrganization"
        Me.lblOrganization.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOrganization.Size = New System.Drawing.Size(98, 20)
        Me.lblOrganization.TabIndex = 164
        Me.lblOrganization.Text = "Organization"
        '
        'txtPartyOrganization
        '
        Me.txtPartyOrganization.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtPartyOrganization.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPartyOrganization.Location = New System.Drawing.Point(415, 24)
        Me.txtPartyOrganization.Name = "txtPartyOrganization"
        Me.txtPartyOrganization.Size = New System.Drawing.Size(188, 21)
        Me.txtPartyOrganization.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtPartyOrganization, "Please Enter Bank Name.")
        '
        'Label103
        '
        Me.Label103.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label103.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label103.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label103.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label103.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label103.Location = New System.Drawing.Point(-1, 0)
        Me.Label103.Name = "Label103"
        Me.Label103.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Label103.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label103.Size = New System.Drawing.Size(952, 20)
        Me.Label103.TabIndex = 161
        Me.Label103.Text = "Job Status"
        Me.Label103.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRank
        '
        Me.lblRank.BackColor = System.Drawing.Color.Transparent
        Me.lblRank.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRank.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRank.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRank.Location = New System.Drawing.Point(4, 25)
        Me.lblRank.Name = "lblRank"
        Me.lblRank.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRank.Size = New System.Drawing.Size(76, 16)
        Me.lblRank.TabIndex = 162
        Me.lblRank.Text = "Rank Name"
        '
        'txtPartyRankName
        '
        Me.txtPartyRankName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtPartyRankName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPartyRankName.Location = New System.Drawing.Point(108, 24)
        Me.txtPartyRankName.Name = "txtPartyRankName"
        Me.txtPartyRankName.Size = New System.Drawing.Size(188, 21)
        Me.txtPartyRankName.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtPartyRankName, "Please Enter Bank Name.")
        '
        'Panel10
        '
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel10.Controls.Add(Me.TxtDepreciation)
        Me.Panel10.Controls.Add(Me.LblDesprication)
        Me.Panel10.Controls.Add(Me.TxtBillSeriesNo)
        Me.Panel10.Controls.Add(Me.TxtBillSeries)
        Me.Panel10.Controls.Add(Me.Command11)
        Me.Panel10.Controls.Add(Me.Label69)
        Me.Panel10.Controls.Add(Me.TxtCashDis)
        Me.Panel10.Controls.Add(Me.Label68)
        Me.Panel10.Controls.Add(Me.TxtDestination)
        Me.Panel10.Controls.Add(Me.Label67)
        Me.Panel10.Controls.Add(Me.Label66)
        Me.Panel10.Controls.Add(Me.Text32)
        Me.Panel10.Controls.Add(Me.Label37)
        Me.Panel10.Location = New System.Drawing.Point(660, 125)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(296, 103)
        Me.Panel10.TabIndex = 5
        '
        'TxtDepreciation
        '
        Me.TxtDepreciation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtDepreciation.Location = New System.Drawing.Point(251, 71)
        Me.TxtDepreciation.Name = "TxtDepreciation"
        Me.TxtDepreciation.Size = New System.Drawing.Size(40, 21)
        Me.TxtDepreciation.TabIndex = 4
        Me.TxtDepreciation.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtDepreciation, "Please Enter Depreciation %.")
        '
        'LblDesprication
        '
        Me.LblDesprication.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.LblDesprication.Location = New System.Drawing.Point(149, 73)
        Me.LblDesprication.Name = "LblDesprication"
        Me.LblDesprication.Size = New System.Drawing.Size(96, 16)
        Me.LblDesprication.TabIndex = 173
        Me.LblDesprication.Text = "Depreciation %"
        '
        'TxtBillSeriesNo
        '
        Me.TxtBillSeriesNo.Location = New System.Drawing.Point(314, 48)
        Me.TxtBillSeriesNo.Name = "TxtBillSeriesNo"
        Me.TxtBillSeriesNo.Size = New System.Drawing.Size(39, 21)
        Me.TxtBillSeriesNo.TabIndex = 172
        Me.TxtBillSeriesNo.TabStop = False
        Me.TxtBillSeriesNo.Visible = False
        '
        'TxtBillSeries
        '
        Me.TxtBillSeries.AcceptsReturn = True
        Me.TxtBillSeries.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtBillSeries.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtBillSeries.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtBillSeries.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBillSeries.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtBillSeries.Location = New System.Drawing.Point(224, 46)
        Me.TxtBillSeries.Name = "TxtBillSeries"
        Me.TxtBillSeries.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtBillSeries.Size = New System.Drawing.Size(45, 22)
        Me.TxtBillSeries.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.TxtBillSeries, "Press Enter/Dubble Click To Select Bill Series.")
        '
        'Command11
        '
        Me.Command11.BackColor = System.Drawing.Color.Lime
        Me.Command11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command11.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command11.Font = New System.Drawing.Font("Webdings", 9.0!)
        Me.Command11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command11.Location = New System.Drawing.Point(270, 46)
        Me.Command11.Name = "Command11"
        Me.Command11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command11.Size = New System.Drawing.Size(21, 22)
        Me.Command11.TabIndex = 155
        Me.Command11.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command11, "Click Here To Create Bill Series.")
        Me.Command11.UseVisualStyleBackColor = False
        '
        'Label69
        '
        Me.Label69.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label69.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label69.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label69.Location = New System.Drawing.Point(159, 47)
        Me.Label69.Name = "Label69"
        Me.Label69.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label69.Size = New System.Drawing.Size(68, 16)
        Me.Label69.TabIndex = 156
        Me.Label69.Text = "Bill Series"
        '
        'TxtCashDis
        '
        Me.TxtCashDis.AcceptsReturn = True
        Me.TxtCashDis.BackColor = System.Drawing.SystemColors.Window
        Me.TxtCashDis.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCashDis.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCashDis.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCashDis.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCashDis.Location = New System.Drawing.Point(102, 46)
        Me.TxtCashDis.Name = "TxtCashDis"
        Me.TxtCashDis.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCashDis.Size = New System.Drawing.Size(57, 22)
        Me.TxtCashDis.TabIndex = 1
        Me.TxtCashDis.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtCashDis, "Please Enter Cash Dis. %.")
        '
        'Label68
        '
        Me.Label68.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label68.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label68.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label68.Location = New System.Drawing.Point(0, 47)
        Me.Label68.Name = "Label68"
        Me.Label68.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label68.Size = New System.Drawing.Size(80, 16)
        Me.Label68.TabIndex = 153
        Me.Label68.Text = "Cash Dis. %"
        '
        'TxtDestination
        '
        Me.TxtDestination.AcceptsReturn = True
        Me.TxtDestination.BackColor = System.Drawing.SystemColors.Window
        Me.TxtDestination.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtDestination.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDestination.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDestination.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtDestination.Location = New System.Drawing.Point(102, 21)
        Me.TxtDestination.Name = "TxtDestination"
        Me.TxtDestination.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtDestination.Size = New System.Drawing.Size(189, 22)
        Me.TxtDestination.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.TxtDestination, "Please Enter Destination.")
        '
        'Label67
        '
        Me.Label67.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label67.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label67.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label67.Location = New System.Drawing.Point(0, 22)
        Me.Label67.Name = "Label67"
        Me.Label67.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label67.Size = New System.Drawing.Size(75, 16)
        Me.Label67.TabIndex = 151
        Me.Label67.Text = "Destination"
        '
        'Label66
        '
        Me.Label66.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label66.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label66.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label66.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label66.Location = New System.Drawing.Point(-8, -1)
        Me.Label66.Name = "Label66"
        Me.Label66.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Label66.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label66.Size = New System.Drawing.Size(462, 20)
        Me.Label66.TabIndex = 149
        Me.Label66.Text = "Miscellaneous Info And Settings" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Text32
        '
        Me.Text32.AcceptsReturn = True
        Me.Text32.BackColor = System.Drawing.SystemColors.Window
        Me.Text32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text32.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text32.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text32.Location = New System.Drawing.Point(102, 72)
        Me.Text32.MaxLength = 7
        Me.Text32.Name = "Text32"
        Me.Text32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text32.Size = New System.Drawing.Size(37, 21)
        Me.Text32.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.Text32, "Please Enter Interest Rate %.")
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label37.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label37.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label37.Location = New System.Drawing.Point(0, 73)
        Me.Label37.Name = "Label37"
        Me.Label37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label37.Size = New System.Drawing.Size(98, 16)
        Me.Label37.TabIndex = 164
        Me.Label37.Text = "Interest Rate %"
        '
        'Panel7
        '
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.TxtConsigPinCode)
        Me.Panel7.Controls.Add(Me.Label47)
        Me.Panel7.Controls.Add(Me.TxtConsigCity)
        Me.Panel7.Controls.Add(Me.Label42)
        Me.Panel7.Controls.Add(Me.TxtConsigAdd2)
        Me.Panel7.Controls.Add(Me.Label36)
        Me.Panel7.Controls.Add(Me.TxtConsigAdd1)
        Me.Panel7.Controls.Add(Me.Label34)
        Me.Panel7.Controls.Add(Me.Label32)
        Me.Panel7.Location = New System.Drawing.Point(660, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(296, 123)
        Me.Panel7.TabIndex = 4
        '
        'TxtConsigPinCode
        '
        Me.TxtConsigPinCode.AcceptsReturn = True
        Me.TxtConsigPinCode.BackColor = System.Drawing.SystemColors.Window
        Me.TxtConsigPinCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtConsigPinCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtConsigPinCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtConsigPinCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtConsigPinCode.Location = New System.Drawing.Point(115, 94)
        Me.TxtConsigPinCode.MaxLength = 6
        Me.TxtConsigPinCode.Name = "TxtConsigPinCode"
        Me.TxtConsigPinCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtConsigPinCode.Size = New System.Drawing.Size(83, 22)
        Me.TxtConsigPinCode.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.TxtConsigPinCode, "Please Enter Consig. Pin Code.")
        '
        'Label47
        '
        Me.Label47.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label47.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label47.Location = New System.Drawing.Point(0, 93)
        Me.Label47.Name = "Label47"
        Me.Label47.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label47.Size = New System.Drawing.Size(111, 16)
        Me.Label47.TabIndex = 158
        Me.Label47.Text = "Consig. Pin Code"
        '
        'TxtConsigCity
        '
        Me.TxtConsigCity.AcceptsReturn = True
        Me.TxtConsigCity.BackColor = System.Drawing.SystemColors.Window
        Me.TxtConsigCity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtConsigCity.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtConsigCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtConsigCity.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtConsigCity.Location = New System.Drawing.Point(115, 69)
        Me.TxtConsigCity.Name = "TxtConsigCity"
        Me.TxtConsigCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtConsigCity.Size = New System.Drawing.Size(121, 22)
        Me.TxtConsigCity.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.TxtConsigCity, "Please Enter Consignee City.")
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label42.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label42.Location = New System.Drawing.Point(0, 69)
        Me.Label42.Name = "Label42"
        Me.Label42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label42.Size = New System.Drawing.Size(98, 16)
        Me.Label42.TabIndex = 156
        Me.Label42.Text = "Consignee City"
        '
        'TxtConsigAdd2
        '
        Me.TxtConsigAdd2.AcceptsReturn = True
        Me.TxtConsigAdd2.BackColor = System.Drawing.SystemColors.Window
        Me.TxtConsigAdd2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtConsigAdd2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtConsigAdd2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtConsigAdd2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtConsigAdd2.Location = New System.Drawing.Point(115, 45)
        Me.TxtConsigAdd2.Name = "TxtConsigAdd2"
        Me.TxtConsigAdd2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtConsigAdd2.Size = New System.Drawing.Size(176, 22)
        Me.TxtConsigAdd2.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.TxtConsigAdd2, "Please Enter Consignee Add. 2.")
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label36.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label36.Location = New System.Drawing.Point(0, 46)
        Me.Label36.Name = "Label36"
        Me.Label36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label36.Size = New System.Drawing.Size(114, 16)
        Me.Label36.TabIndex = 154
        Me.Label36.Text = "Consignee Add. 2"
        '
        'TxtConsigAdd1
        '
        Me.TxtConsigAdd1.AcceptsReturn = True
        Me.TxtConsigAdd1.BackColor = System.Drawing.SystemColors.Window
        Me.TxtConsigAdd1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtConsigAdd1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtConsigAdd1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtConsigAdd1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtConsigAdd1.Location = New System.Drawing.Point(115, 21)
        Me.TxtConsigAdd1.Name = "TxtConsigAdd1"
        Me.TxtConsigAdd1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtConsigAdd1.Size = New System.Drawing.Size(176, 22)
        Me.TxtConsigAdd1.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.TxtConsigAdd1, "Please Enter Consignee Add 1.")
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label34.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label34.Location = New System.Drawing.Point(0, 21)
        Me.Label34.Name = "Label34"
        Me.Label34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label34.Size = New System.Drawing.Size(114, 16)
        Me.Label34.TabIndex = 152
        Me.Label34.Text = "Consignee Add. 1"
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label32.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label32.Location = New System.Drawing.Point(-8, -1)
        Me.Label32.Name = "Label32"
        Me.Label32.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Label32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label32.Size = New System.Drawing.Size(357, 20)
        Me.Label32.TabIndex = 150
        Me.Label32.Text = "Consignee Address Information"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel8
        '
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.ChkCases)
        Me.Panel8.Controls.Add(Me.Label64)
        Me.Panel8.Controls.Add(Me.Chkinvno)
        Me.Panel8.Controls.Add(Me.TxtSaleType)
        Me.Panel8.Controls.Add(Me.ChKReferenceNo)
        Me.Panel8.Controls.Add(Me.Command10)
        Me.Panel8.Controls.Add(Me.TxtTinNo)
        Me.Panel8.Controls.Add(Me.Label62)
        Me.Panel8.Controls.Add(Me.Label63)
        Me.Panel8.Controls.Add(Me.TxtCommissionRate)
        Me.Panel8.Controls.Add(Me.TxtEcc)
        Me.Panel8.Controls.Add(Me.Label102)
        Me.Panel8.Controls.Add(Me.Label60)
        Me.Panel8.Controls.Add(Me.Label61)
        Me.Panel8.Controls.Add(Me.TxtEditable)
        Me.Panel8.Controls.Add(Me.TxtDivision)
        Me.Panel8.Controls.Add(Me.Label59)
        Me.Panel8.Controls.Add(Me.TxtPartyRange)
        Me.Panel8.Controls.Add(Me.Label52)
        Me.Panel8.Controls.Add(Me.Label43)
        Me.Panel8.Controls.Add(Me.TxtSaleTypeNo)
        Me.Panel8.Location = New System.Drawing.Point(305, 104)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(353, 124)
        Me.Panel8.TabIndex = 3
        '
        'ChkCases
        '
        Me.ChkCases.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkCases.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkCases.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCases.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkCases.Location = New System.Drawing.Point(266, 100)
        Me.ChkCases.Name = "ChkCases"
        Me.ChkCases.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkCases.Size = New System.Drawing.Size(64, 20)
        Me.ChkCases.TabIndex = 8
        Me.ChkCases.Text = "Cases"
        Me.ToolTip1.SetToolTip(Me.ChkCases, "Check It For Cases.")
        Me.ChkCases.UseVisualStyleBackColor = False
        '
        'Label64
        '
        Me.Label64.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.Location = New System.Drawing.Point(1, 101)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(83, 16)
        Me.Label64.TabIndex = 172
        Me.Label64.Text = "Private Mark"
        '
        'Chkinvno
        '
        Me.Chkinvno.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Chkinvno.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chkinvno.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chkinvno.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Chkinvno.Location = New System.Drawing.Point(198, 100)
        Me.Chkinvno.Name = "Chkinvno"
        Me.Chkinvno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chkinvno.Size = New System.Drawing.Size(62, 20)
        Me.Chkinvno.TabIndex = 21
        Me.Chkinvno.Text = "Inv No"
        Me.ToolTip1.SetToolTip(Me.Chkinvno, "Check It For Inv No.")
        Me.Chkinvno.UseVisualStyleBackColor = False
        '
        'TxtSaleType
        '
        Me.TxtSaleType.AcceptsReturn = True
        Me.TxtSaleType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtSaleType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSaleType.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtSaleType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSaleType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtSaleType.Location = New System.Drawing.Point(263, 21)
        Me.TxtSaleType.Name = "TxtSaleType"
        Me.TxtSaleType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtSaleType.Size = New System.Drawing.Size(65, 22)
        Me.TxtSaleType.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.TxtSaleType, "Press Enter/Dubble Click To Select Sale Type.")
        '
        'ChKReferenceNo
        '
        Me.ChKReferenceNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChKReferenceNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChKReferenceNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChKReferenceNo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChKReferenceNo.Location = New System.Drawing.Point(89, 100)
        Me.ChKReferenceNo.Name = "ChKReferenceNo"
        Me.ChKReferenceNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChKReferenceNo.Size = New System.Drawing.Size(109, 20)
        Me.ChKReferenceNo.TabIndex = 7
        Me.ChKReferenceNo.Text = "Reference No."
        Me.ToolTip1.SetToolTip(Me.ChKReferenceNo, "Check It For Reference No.")
        Me.ChKReferenceNo.UseVisualStyleBackColor = False
        '
        'Command10
        '
        Me.Command10.BackColor = System.Drawing.Color.Lime
        Me.Command10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command10.Font = New System.Drawing.Font("Webdings", 9.0!)
        Me.Command10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command10.Location = New System.Drawing.Point(329, 21)
        Me.Command10.Name = "Command10"
        Me.Command10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command10.Size = New System.Drawing.Size(21, 22)
        Me.Command10.TabIndex = 168
        Me.Command10.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command10, "Click Here To Create Sale Type.")
        Me.Command10.UseVisualStyleBackColor = False
        '
        'TxtTinNo
        '
        Me.TxtTinNo.AcceptsReturn = True
        Me.TxtTinNo.BackColor = System.Drawing.SystemColors.Window
        Me.TxtTinNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTinNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtTinNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTinNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtTinNo.Location = New System.Drawing.Point(263, 45)
        Me.TxtTinNo.Name = "TxtTinNo"
        Me.TxtTinNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtTinNo.Size = New System.Drawing.Size(87, 22)
        Me.TxtTinNo.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.TxtTinNo, "Please Enter Tin No.")
        '
        'Label62
        '
        Me.Label62.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label62.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label62.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label62.Location = New System.Drawing.Point(197, 21)
        Me.Label62.Name = "Label62"
        Me.Label62.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label62.Size = New System.Drawing.Size(65, 16)
        Me.Label62.TabIndex = 170
        Me.Label62.Text = "Sale Type"
        '
        'Label63
        '
        Me.Label63.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label63.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label63.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label63.Location = New System.Drawing.Point(197, 45)
        Me.Label63.Name = "Label63"
        Me.Label63.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label63.Size = New System.Drawing.Size(50, 16)
        Me.Label63.TabIndex = 169
        Me.Label63.Text = "TIN NO"
        '
        'TxtCommissionRate
        '
        Me.TxtCommissionRate.AcceptsReturn = True
        Me.TxtCommissionRate.BackColor = System.Drawing.SystemColors.Window
        Me.TxtCommissionRate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCommissionRate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCommissionRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCommissionRate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCommissionRate.Location = New System.Drawing.Point(138, 69)
        Me.TxtCommissionRate.Name = "TxtCommissionRate"
        Me.TxtCommissionRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCommissionRate.Size = New System.Drawing.Size(54, 22)
        Me.TxtCommissionRate.TabIndex = 5
        Me.TxtCommissionRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtCommissionRate, "Please Enter Commission Rate (%).")
        '
        'TxtEcc
        '
        Me.TxtEcc.AcceptsReturn = True
        Me.TxtEcc.BackColor = System.Drawing.SystemColors.Window
        Me.TxtEcc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtEcc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtEcc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEcc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtEcc.Location = New System.Drawing.Point(263, 69)
        Me.TxtEcc.Name = "TxtEcc"
        Me.TxtEcc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtEcc.Size = New System.Drawing.Size(87, 22)
        Me.TxtEcc.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.TxtEcc, "Please Enter Ecc.")
        '
        'Label102
        '
        Me.Label102.BackColor = System.Drawing.Color.Silver
        Me.Label102.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label102.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label102.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label102.Location = New System.Drawing.Point(-5, 94)
        Me.Label102.Name = "Label102"
        Me.Label102.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label102.Size = New System.Drawing.Size(359, 1)
        Me.Label102.TabIndex = 165
        '
        'Label60
        '
        Me.Label60.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label60.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label60.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label60.Location = New System.Drawing.Point(1, 71)
        Me.Label60.Name = "Label60"
        Me.Label60.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label60.Size = New System.Drawing.Size(135, 16)
        Me.Label60.TabIndex = 165
        Me.Label60.Text = "Commission Rate (%)"
        '
        'Label61
        '
        Me.Label61.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label61.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label61.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label61.Location = New System.Drawing.Point(197, 71)
        Me.Label61.Name = "Label61"
        Me.Label61.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label61.Size = New System.Drawing.Size(35, 16)
        Me.Label61.TabIndex = 164
        Me.Label61.Text = "ECC"
        '
        'TxtEditable
        '
        Me.TxtEditable.AcceptsReturn = True
        Me.TxtEditable.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtEditable.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEditable.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtEditable.Location = New System.Drawing.Point(413, 122)
        Me.TxtEditable.Name = "TxtEditable"
        Me.TxtEditable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtEditable.Size = New System.Drawing.Size(43, 22)
        Me.TxtEditable.TabIndex = 161
        Me.TxtEditable.Visible = False
        '
        'TxtDivision
        '
        Me.TxtDivision.AcceptsReturn = True
        Me.TxtDivision.BackColor = System.Drawing.SystemColors.Window
        Me.TxtDivision.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtDivision.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDivision.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDivision.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtDivision.Location = New System.Drawing.Point(81, 45)
        Me.TxtDivision.Name = "TxtDivision"
        Me.TxtDivision.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtDivision.Size = New System.Drawing.Size(111, 22)
        Me.TxtDivision.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.TxtDivision, "Please Enter Division.")
        '
        'Label59
        '
        Me.Label59.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label59.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label59.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label59.Location = New System.Drawing.Point(1, 45)
        Me.Label59.Name = "Label59"
        Me.Label59.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label59.Size = New System.Drawing.Size(52, 16)
        Me.Label59.TabIndex = 160
        Me.Label59.Text = "Division"
        '
        'TxtPartyRange
        '
        Me.TxtPartyRange.AcceptsReturn = True
        Me.TxtPartyRange.BackColor = System.Drawing.SystemColors.Window
        Me.TxtPartyRange.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPartyRange.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPartyRange.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPartyRange.ForeColor = System.Drawing.SystemColors.WindowText
    End Sub

End Class
