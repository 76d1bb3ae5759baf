Partial Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart9()
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(426, 372)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(38, 16)
        Me.Label20.TabIndex = 22
        Me.Label20.Text = "Style"
        '
        'TxtLine2
        '
        Me.TxtLine2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtLine2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLine2.Location = New System.Drawing.Point(105, 84)
        Me.TxtLine2.MaxLength = 130
        Me.TxtLine2.Name = "TxtLine2"
        Me.TxtLine2.Size = New System.Drawing.Size(438, 22)
        Me.TxtLine2.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.TxtLine2, "Please Enter Footer Line 2 For Barcode.")
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(2, 85)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(85, 16)
        Me.Label19.TabIndex = 20
        Me.Label19.Text = "Footer Line 2"
        '
        'TxtLine1
        '
        Me.TxtLine1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtLine1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLine1.Location = New System.Drawing.Point(105, 61)
        Me.TxtLine1.MaxLength = 130
        Me.TxtLine1.Name = "TxtLine1"
        Me.TxtLine1.Size = New System.Drawing.Size(438, 22)
        Me.TxtLine1.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.TxtLine1, "Please Enter Footer Line 1 For Barcode.")
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(2, 64)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(85, 16)
        Me.Label18.TabIndex = 18
        Me.Label18.Text = "Footer Line 1"
        '
        'TxtPrintPosLine
        '
        Me.TxtPrintPosLine.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPrintPosLine.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPrintPosLine.Location = New System.Drawing.Point(806, 152)
        Me.TxtPrintPosLine.Name = "TxtPrintPosLine"
        Me.TxtPrintPosLine.Size = New System.Drawing.Size(100, 22)
        Me.TxtPrintPosLine.TabIndex = 17
        Me.ToolTip1.SetToolTip(Me.TxtPrintPosLine, "Please Enter Print Position Line For Barcode.")
        Me.TxtPrintPosLine.Visible = False
        '
        'Label17
        '
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(-1, 499)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(796, 1)
        Me.Label17.TabIndex = 16
        '
        'TxtPrintPos
        '
        Me.TxtPrintPos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPrintPos.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPrintPos.Location = New System.Drawing.Point(806, 123)
        Me.TxtPrintPos.Name = "TxtPrintPos"
        Me.TxtPrintPos.Size = New System.Drawing.Size(100, 22)
        Me.TxtPrintPos.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.TxtPrintPos, "Please Enter Print Position For Barcode.")
        Me.TxtPrintPos.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(148, 161)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(32, 16)
        Me.Label16.TabIndex = 14
        Me.Label16.Text = "Pos"
        '
        'TxtPrint2
        '
        Me.TxtPrint2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPrint2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPrint2.Location = New System.Drawing.Point(806, 99)
        Me.TxtPrint2.Name = "TxtPrint2"
        Me.TxtPrint2.Size = New System.Drawing.Size(100, 22)
        Me.TxtPrint2.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.TxtPrint2, "Please Enter Print 2 For BarCode.")
        Me.TxtPrint2.Visible = False
        '
        'Label15
        '
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(-1, 59)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(790, 1)
        Me.Label15.TabIndex = 12
        Me.Label15.Visible = False
        '
        'Label115
        '
        Me.Label115.AutoSize = True
        Me.Label115.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label115.Location = New System.Drawing.Point(239, 297)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(74, 16)
        Me.Label115.TabIndex = 691
        Me.Label115.Text = "Print Name"
        '
        'Label119
        '
        Me.Label119.AutoSize = True
        Me.Label119.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label119.Location = New System.Drawing.Point(239, 321)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(74, 16)
        Me.Label119.TabIndex = 696
        Me.Label119.Text = "Print Name"
        '
        'Label121
        '
        Me.Label121.AutoSize = True
        Me.Label121.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label121.Location = New System.Drawing.Point(147, 345)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(32, 16)
        Me.Label121.TabIndex = 701
        Me.Label121.Text = "Pos"
        '
        'Label122
        '
        Me.Label122.AutoSize = True
        Me.Label122.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label122.Location = New System.Drawing.Point(241, 348)
        Me.Label122.Name = "Label122"
        Me.Label122.Size = New System.Drawing.Size(34, 16)
        Me.Label122.TabIndex = 702
        Me.Label122.Text = "Size"
        '
        'ChkProductPrintName
        '
        Me.ChkProductPrintName.AutoSize = True
        Me.ChkProductPrintName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkProductPrintName.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkProductPrintName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkProductPrintName.Location = New System.Drawing.Point(3, 421)
        Me.ChkProductPrintName.Name = "ChkProductPrintName"
        Me.ChkProductPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkProductPrintName.Size = New System.Drawing.Size(142, 20)
        Me.ChkProductPrintName.TabIndex = 42
        Me.ChkProductPrintName.Text = "Product Print Name"
        Me.ChkProductPrintName.UseVisualStyleBackColor = False
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label114.Location = New System.Drawing.Point(239, 269)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(74, 16)
        Me.Label114.TabIndex = 686
        Me.Label114.Text = "Print Name"
        '
        'Label129
        '
        Me.Label129.AutoSize = True
        Me.Label129.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label129.Location = New System.Drawing.Point(426, 269)
        Me.Label129.Name = "Label129"
        Me.Label129.Size = New System.Drawing.Size(38, 16)
        Me.Label129.TabIndex = 718
        Me.Label129.Text = "Style"
        '
        'Label130
        '
        Me.Label130.AutoSize = True
        Me.Label130.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label130.Location = New System.Drawing.Point(426, 345)
        Me.Label130.Name = "Label130"
        Me.Label130.Size = New System.Drawing.Size(38, 16)
        Me.Label130.TabIndex = 720
        Me.Label130.Text = "Style"
        '
        'Label125
        '
        Me.Label125.AutoSize = True
        Me.Label125.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label125.Location = New System.Drawing.Point(239, 370)
        Me.Label125.Name = "Label125"
        Me.Label125.Size = New System.Drawing.Size(74, 16)
        Me.Label125.TabIndex = 709
        Me.Label125.Text = "Print Name"
        '
        'Label127
        '
        Me.Label127.AutoSize = True
        Me.Label127.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label127.Location = New System.Drawing.Point(238, 399)
        Me.Label127.Name = "Label127"
        Me.Label127.Size = New System.Drawing.Size(74, 16)
        Me.Label127.TabIndex = 714
        Me.Label127.Text = "Print Name"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TabPage2.Controls.Add(Me.Panel20)
        Me.TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(790, 532)
        Me.TabPage2.TabIndex = 5
        Me.TabPage2.Text = " Win_Rpt Print "
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.Panel25)
        Me.Panel20.Controls.Add(Me.Panel21)
        Me.Panel20.Controls.Add(Me.Panel24)
        Me.Panel20.Controls.Add(Me.Label140)
        Me.Panel20.Controls.Add(Me.Label141)
        Me.Panel20.Controls.Add(Me.Label144)
        Me.Panel20.Controls.Add(Me.PictureBox4)
        Me.Panel20.Controls.Add(Me.TxtWinRptRecordName)
        Me.Panel20.Controls.Add(Me.PictureBox5)
        Me.Panel20.Controls.Add(Me.Label145)
        Me.Panel20.Controls.Add(Me.Label146)
        Me.Panel20.Controls.Add(Me.TxtWinRptFileName)
        Me.Panel20.Controls.Add(Me.Label148)
        Me.Panel20.Controls.Add(Me.Label149)
        Me.Panel20.Controls.Add(Me.TxtWinRptInvoiceType)
        Me.Panel20.Controls.Add(Me.Panel28)
        Me.Panel20.Location = New System.Drawing.Point(5, 6)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(781, 521)
        Me.Panel20.TabIndex = 1
        '
        'Panel25
        '
        Me.Panel25.BackgroundImage = My.Resources.Resources.rptBack
        Me.Panel25.Controls.Add(Me.PictureBox3)
        Me.Panel25.Controls.Add(Me.Label142)
        Me.Panel25.Location = New System.Drawing.Point(471, 3)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(307, 32)
        Me.Panel25.TabIndex = 737
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Image = My.Resources.Resources.cms_faq
        Me.PictureBox3.Location = New System.Drawing.Point(4, 5)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(21, 22)
        Me.PictureBox3.TabIndex = 1
        Me.PictureBox3.TabStop = False
        '
        'Label142
        '
        Me.Label142.AutoSize = True
        Me.Label142.BackColor = System.Drawing.Color.Transparent
        Me.Label142.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label142.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label142.ForeColor = System.Drawing.Color.Black
        Me.Label142.Location = New System.Drawing.Point(28, 7)
        Me.Label142.Name = "Label142"
        Me.Label142.Size = New System.Drawing.Size(265, 19)
        Me.Label142.TabIndex = 0
        Me.Label142.Text = "Help For Custom Rpt Report Print"
        '
        'Panel21
        '
        Me.Panel21.Controls.Add(Me.ChkWinRptCustomFooter)
        Me.Panel21.Location = New System.Drawing.Point(0, 116)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(693, 21)
        Me.Panel21.TabIndex = 6
        '
        'ChkWinRptCustomFooter
        '
        Me.ChkWinRptCustomFooter.AutoSize = True
        Me.ChkWinRptCustomFooter.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkWinRptCustomFooter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkWinRptCustomFooter.Location = New System.Drawing.Point(8, 2)
        Me.ChkWinRptCustomFooter.Name = "ChkWinRptCustomFooter"
        Me.ChkWinRptCustomFooter.Size = New System.Drawing.Size(217, 19)
        Me.ChkWinRptCustomFooter.TabIndex = 0
        Me.ChkWinRptCustomFooter.Text = "Setting For Pre-Printed Report"
        Me.ToolTip1.SetToolTip(Me.ChkWinRptCustomFooter, "Please Checked Setting For Pre-Printed Report")
        Me.ChkWinRptCustomFooter.UseVisualStyleBackColor = False
        '
        'Panel24
        '
        Me.Panel24.Controls.Add(Me.BtnWinRptClose)
        Me.Panel24.Controls.Add(Me.BtnWinRptDelete)
        Me.Panel24.Controls.Add(Me.BtnWinRptAccept)
        Me.Panel24.Location = New System.Drawing.Point(0, 460)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(693, 45)
        Me.Panel24.TabIndex = 8
        '
        'BtnWinRptClose
        '
        Me.BtnWinRptClose.BackColor = System.Drawing.Color.Lime
        Me.BtnWinRptClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnWinRptClose.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnWinRptClose.Location = New System.Drawing.Point(590, 6)
        Me.BtnWinRptClose.Name = "BtnWinRptClose"
        Me.BtnWinRptClose.Size = New System.Drawing.Size(98, 30)
        Me.BtnWinRptClose.TabIndex = 2
        Me.BtnWinRptClose.Text = "&Close"
        Me.ToolTip1.SetToolTip(Me.BtnWinRptClose, "Press Alt+C To Close.")
        Me.BtnWinRptClose.UseVisualStyleBackColor = False
        '
        'BtnWinRptDelete
        '
        Me.BtnWinRptDelete.BackColor = System.Drawing.Color.Lime
        Me.BtnWinRptDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnWinRptDelete.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnWinRptDelete.Location = New System.Drawing.Point(481, 6)
        Me.BtnWinRptDelete.Name = "BtnWinRptDelete"
        Me.BtnWinRptDelete.Size = New System.Drawing.Size(98, 30)
        Me.BtnWinRptDelete.TabIndex = 1
        Me.BtnWinRptDelete.Text = "&Delete"
        Me.ToolTip1.SetToolTip(Me.BtnWinRptDelete, "Press Alt+D To Delete.")
        Me.BtnWinRptDelete.UseVisualStyleBackColor = False
        '
        'BtnWinRptAccept
        '
        Me.BtnWinRptAccept.BackColor = System.Drawing.Color.Lime
        Me.BtnWinRptAccept.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnWinRptAccept.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnWinRptAccept.Location = New System.Drawing.Point(369, 6)
        Me.BtnWinRptAccept.Name = "BtnWinRptAccept"
        Me.BtnWinRptAccept.Size = New System.Drawing.Size(98, 30)
        Me.BtnWinRptAccept.TabIndex = 0
        Me.BtnWinRptAccept.Text = "&Accept"
        Me.ToolTip1.SetToolTip(Me.BtnWinRptAccept, "Press Alt+A/M To Accept/Modify.")
        Me.BtnWinRptAccept.UseVisualStyleBackColor = False
        '
        'Label140
        '
        Me.Label140.AutoSize = True
        Me.Label140.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label140.Location = New System.Drawing.Point(8, 9)
        Me.Label140.Name = "Label140"
        Me.Label140.Size = New System.Drawing.Size(86, 16)
        Me.Label140.TabIndex = 33
        Me.Label140.Text = "Invoice Type"
        '
        'Label141
        '
        Me.Label141.BackColor = System.Drawing.Color.Gray
        Me.Label141.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label141.Location = New System.Drawing.Point(-44, 455)
        Me.Label141.Name = "Label141"
        Me.Label141.Size = New System.Drawing.Size(910, 1)
        Me.Label141.TabIndex = 54
        Me.Label141.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label144
        '
        Me.Label144.AutoSize = True
        Me.Label144.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label144.Location = New System.Drawing.Point(8, 36)
        Me.Label144.Name = "Label144"
        Me.Label144.Size = New System.Drawing.Size(93, 16)
        Me.Label144.TabIndex = 39
        Me.Label144.Text = "Record Name"
        '
        'PictureBox4
        '
        Me.PictureBox4.BackgroundImage = My.Resources.Resources.PrintPreview
        Me.PictureBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox4.Location = New System.Drawing.Point(369, 76)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(24, 20)
        Me.PictureBox4.TabIndex = 55
        Me.PictureBox4.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox4, "Click Here For Preview.")
        '
        'TxtWinRptRecordName
        '
        Me.TxtWinRptRecordName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtWinRptRecordName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWinRptRecordName.Location = New System.Drawing.Point(120, 35)
        Me.TxtWinRptRecordName.Name = "TxtWinRptRecordName"
        Me.TxtWinRptRecordName.Size = New System.Drawing.Size(250, 22)
        Me.TxtWinRptRecordName.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.TxtWinRptRecordName, "Please Enter Record Name.")
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = My.Resources.Resources.img2
        Me.PictureBox5.Location = New System.Drawing.Point(371, 36)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(18, 17)
        Me.PictureBox5.TabIndex = 55
        Me.PictureBox5.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox5, "Please Click Here To Copy Of Current Record Name.")
        '
        'Label145
        '
        Me.Label145.AutoSize = True
        Me.Label145.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label145.ForeColor = System.Drawing.Color.Gray
        Me.Label145.Location = New System.Drawing.Point(119, 57)
        Me.Label145.Name = "Label145"
        Me.Label145.Size = New System.Drawing.Size(268, 13)
        Me.Label145.TabIndex = 37
        Me.Label145.Text = "Name of Printing Format To Be Displayed While printing"
        '
        'Label146
        '
        Me.Label146.AutoSize = True
        Me.Label146.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label146.Location = New System.Drawing.Point(8, 74)
        Me.Label146.Name = "Label146"
        Me.Label146.Size = New System.Drawing.Size(94, 16)
        Me.Label146.TabIndex = 42
        Me.Label146.Text = "Rpt File Name"
        '
        'TxtWinRptFileName
        '
        Me.TxtWinRptFileName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtWinRptFileName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWinRptFileName.Location = New System.Drawing.Point(120, 75)
        Me.TxtWinRptFileName.Name = "TxtWinRptFileName"
        Me.TxtWinRptFileName.Size = New System.Drawing.Size(250, 22)
        Me.TxtWinRptFileName.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.TxtWinRptFileName, "Please Enter Rpt File Name.")
        '
        'Label148
        '
        Me.Label148.BackColor = System.Drawing.Color.Gray
        Me.Label148.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label148.Location = New System.Drawing.Point(-21, 112)
        Me.Label148.Name = "Label148"
        Me.Label148.Size = New System.Drawing.Size(910, 1)
        Me.Label148.TabIndex = 25
        Me.Label148.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label149
        '
        Me.Label149.AutoSize = True
        Me.Label149.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label149.ForeColor = System.Drawing.Color.Gray
        Me.Label149.Location = New System.Drawing.Point(120, 97)
        Me.Label149.Name = "Label149"
        Me.Label149.Size = New System.Drawing.Size(138, 13)
        Me.Label149.TabIndex = 41
        Me.Label149.Text = "Name of Crystal Report File."
        '
        'TxtWinRptInvoiceType
        '
        Me.TxtWinRptInvoiceType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtWinRptInvoiceType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtWinRptInvoiceType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWinRptInvoiceType.Location = New System.Drawing.Point(120, 9)
        Me.TxtWinRptInvoiceType.Name = "TxtWinRptInvoiceType"
        Me.TxtWinRptInvoiceType.Size = New System.Drawing.Size(269, 22)
        Me.TxtWinRptInvoiceType.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.TxtWinRptInvoiceType, "Press Enter/Dubble Click To  Select Invoce Type.")
        '
        'Panel28
        '
        Me.Panel28.Controls.Add(Me.TxtWinRptWidth)
        Me.Panel28.Controls.Add(Me.TxtWinRptHeight)
        Me.Panel28.Controls.Add(Me.Label152)
        Me.Panel28.Controls.Add(Me.Label153)
        Me.Panel28.Controls.Add(Me.Panel29)
        Me.Panel28.Controls.Add(Me.TxtWinRptRight)
        Me.Panel28.Controls.Add(Me.TxtWinRptLeft)
        Me.Panel28.Controls.Add(Me.TxtWinRptBottom)
        Me.Panel28.Controls.Add(Me.TxtWinRptTop)
        Me.Panel28.Controls.Add(Me.Label155)
        Me.Panel28.Controls.Add(Me.Label156)
        Me.Panel28.Controls.Add(Me.Label157)
        Me.Panel28.Controls.Add(Me.Label158)
        Me.Panel28.Controls.Add(Me.ChkWinRptCustomPaperSizeAndPageMargin)
        Me.Panel28.Controls.Add(Me.RdbWinRptLandScape)
        Me.Panel28.Controls.Add(Me.RdbWinRptPortrait)
        Me.Panel28.Controls.Add(Me.Label159)
        Me.Panel28.Controls.Add(Me.Panel30)
        Me.Panel28.Location = New System.Drawing.Point(7, 143)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(686, 145)
        Me.Panel28.TabIndex = 7
        '
        'TxtWinRptWidth
        '
        Me.TxtWinRptWidth.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtWinRptWidth.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWinRptWidth.Location = New System.Drawing.Point(96, 100)
        Me.TxtWinRptWidth.Name = "TxtWinRptWidth"
        Me.TxtWinRptWidth.Size = New System.Drawing.Size(63, 22)
        Me.TxtWinRptWidth.TabIndex = 4
        Me.TxtWinRptWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtWinRptWidth, "Please Enter Width.")
        '
        'TxtWinRptHeight
        '
        Me.TxtWinRptHeight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtWinRptHeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWinRptHeight.Location = New System.Drawing.Point(29, 100)
        Me.TxtWinRptHeight.Name = "TxtWinRptHeight"
        Me.TxtWinRptHeight.Size = New System.Drawing.Size(63, 22)
        Me.TxtWinRptHeight.TabIndex = 3
        Me.TxtWinRptHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtWinRptHeight, "Please Enter Height.")
        '
        'Label152
        '
        Me.Label152.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label152.Location = New System.Drawing.Point(96, 80)
        Me.Label152.Name = "Label152"
        Me.Label152.Size = New System.Drawing.Size(63, 17)
        Me.Label152.TabIndex = 27
        Me.Label152.Text = "Width"
        Me.Label152.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label153
        '
        Me.Label153.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label153.Location = New System.Drawing.Point(29, 80)
        Me.Label153.Name = "Label153"
        Me.Label153.Size = New System.Drawing.Size(67, 17)
        Me.Label153.TabIndex = 26
        Me.Label153.Text = "Height"
        Me.Label153.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel29
        '
        Me.Panel29.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel29.Controls.Add(Me.Label154)
        Me.Panel29.Location = New System.Drawing.Point(48, 54)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(90, 37)
        Me.Panel29.TabIndex = 32
        '
        'Label154
        '
        Me.Label154.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label154.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label154.Location = New System.Drawing.Point(3, 3)
        Me.Label154.Name = "Label154"
        Me.Label154.Size = New System.Drawing.Size(83, 17)
        Me.Label154.TabIndex = 0
        Me.Label154.Text = "Paper Size"
        Me.Label154.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtWinRptRight
        '
        Me.TxtWinRptRight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtWinRptRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWinRptRight.Location = New System.Drawing.Point(391, 100)
        Me.TxtWinRptRight.Name = "TxtWinRptRight"
        Me.TxtWinRptRight.Size = New System.Drawing.Size(63, 22)
        Me.TxtWinRptRight.TabIndex = 8
        Me.TxtWinRptRight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtWinRptRight, "Please Enter Right.")
        '
        'TxtWinRptLeft
        '
        Me.TxtWinRptLeft.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtWinRptLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWinRptLeft.Location = New System.Drawing.Point(324, 100)
        Me.TxtWinRptLeft.Name = "TxtWinRptLeft"
        Me.TxtWinRptLeft.Size = New System.Drawing.Size(63, 22)
        Me.TxtWinRptLeft.TabIndex = 7
        Me.TxtWinRptLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtWinRptLeft, "Please Enter Left.")
        '
        'TxtWinRptBottom
        '
        Me.TxtWinRptBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtWinRptBottom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWinRptBottom.Location = New System.Drawing.Point(257, 100)
        Me.TxtWinRptBottom.Name = "TxtWinRptBottom"
        Me.TxtWinRptBottom.Size = New System.Drawing.Size(63, 22)
        Me.TxtWinRptBottom.TabIndex = 6
        Me.TxtWinRptBottom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtWinRptBottom, "Please Enter Bottom.")
        '
        'TxtWinRptTop
        '
        Me.TxtWinRptTop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtWinRptTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWinRptTop.Location = New System.Drawing.Point(190, 100)
        Me.TxtWinRptTop.Name = "TxtWinRptTop"
        Me.TxtWinRptTop.Size = New System.Drawing.Size(63, 22)
        Me.TxtWinRptTop.TabIndex = 5
        Me.TxtWinRptTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtWinRptTop, "Please Enter Top.")
        '
        'Label155
        '
        Me.Label155.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label155.Location = New System.Drawing.Point(389, 80)
        Me.Label155.Name = "Label155"
        Me.Label155.Size = New System.Drawing.Size(65, 21)
        Me.Label155.TabIndex = 31
        Me.Label155.Text = "Right"
        Me.Label155.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label156
        '
        Me.Label156.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label156.Location = New System.Drawing.Point(322, 80)
        Me.Label156.Name = "Label156"
        Me.Label156.Size = New System.Drawing.Size(67, 21)
        Me.Label156.TabIndex = 30
        Me.Label156.Text = "Left"
        Me.Label156.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label157
        '
        Me.Label157.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label157.Location = New System.Drawing.Point(255, 80)
        Me.Label157.Name = "Label157"
        Me.Label157.Size = New System.Drawing.Size(66, 19)
        Me.Label157.TabIndex = 29
        Me.Label157.Text = "Bottom"
        Me.Label157.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label158
        '
        Me.Label158.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label158.Location = New System.Drawing.Point(190, 80)
        Me.Label158.Name = "Label158"
        Me.Label158.Size = New System.Drawing.Size(65, 22)
        Me.Label158.TabIndex = 28
        Me.Label158.Text = "Top" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label158.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChkWinRptCustomPaperSizeAndPageMargin
        '
        Me.ChkWinRptCustomPaperSizeAndPageMargin.AutoSize = True
        Me.ChkWinRptCustomPaperSizeAndPageMargin.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkWinRptCustomPaperSizeAndPageMargin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkWinRptCustomPaperSizeAndPageMargin.Location = New System.Drawing.Point(1, 31)
        Me.ChkWinRptCustomPaperSizeAndPageMargin.Name = "ChkWinRptCustomPaperSizeAndPageMargin"
        Me.ChkWinRptCustomPaperSizeAndPageMargin.Size = New System.Drawing.Size(259, 19)
        Me.ChkWinRptCustomPaperSizeAndPageMargin.TabIndex = 2
        Me.ChkWinRptCustomPaperSizeAndPageMargin.Text = "Custom Paper Size And Page Margin"
        Me.ToolTip1.SetToolTip(Me.ChkWinRptCustomPaperSizeAndPageMargin, "Please Checked Custom Paper Size And Page Margin")
        Me.ChkWinRptCustomPaperSizeAndPageMargin.UseVisualStyleBackColor = False
        '
        'RdbWinRptLandScape
        '
        Me.RdbWinRptLandScape.AutoSize = True
        Me.RdbWinRptLandScape.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RdbWinRptLandScape.Location = New System.Drawing.Point(213, 6)
        Me.RdbWinRptLandScape.Name = "RdbWinRptLandScape"
        Me.RdbWinRptLandScape.Size = New System.Drawing.Size(94, 19)
        Me.RdbWinRptLandScape.TabIndex = 1
        Me.RdbWinRptLandScape.TabStop = True
        Me.RdbWinRptLandScape.Text = "Landscape"
        Me.ToolTip1.SetToolTip(Me.RdbWinRptLandScape, "Please Checked Landscape.")
        Me.RdbWinRptLandScape.UseVisualStyleBackColor = True
        '
        'RdbWinRptPortrait
        '
        Me.RdbWinRptPortrait.AutoSize = True
        Me.RdbWinRptPortrait.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RdbWinRptPortrait.Location = New System.Drawing.Point(125, 6)
        Me.RdbWinRptPortrait.Name = "RdbWinRptPortrait"
        Me.RdbWinRptPortrait.Size = New System.Drawing.Size(71, 19)
        Me.RdbWinRptPortrait.TabIndex = 0
        Me.RdbWinRptPortrait.TabStop = True
        Me.RdbWinRptPortrait.Text = "Portrait"
        Me.ToolTip1.SetToolTip(Me.RdbWinRptPortrait, "Please Checked Portrait.")
        Me.RdbWinRptPortrait.UseVisualStyleBackColor = True
        '
        'Label159
        '
        Me.Label159.AutoSize = True
        Me.Label159.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label159.Location = New System.Drawing.Point(-2, 5)
        Me.Label159.Name = "Label159"
        Me.Label159.Size = New System.Drawing.Size(112, 16)
        Me.Label159.TabIndex = 2
        Me.Label159.Text = "Paper Orientation"
        '
        'Panel30
        '
        Me.Panel30.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel30.Controls.Add(Me.Label139)
        Me.Panel30.Controls.Add(Me.Label160)
        Me.Panel30.Location = New System.Drawing.Point(216, 54)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(204, 43)
        Me.Panel30.TabIndex = 32
        '
        'Label139
        '
        Me.Label139.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label139.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label139.Location = New System.Drawing.Point(3, 2)
        Me.Label139.Name = "Label139"
        Me.Label139.Size = New System.Drawing.Size(196, 18)
        Me.Label139.TabIndex = 1
        Me.Label139.Text = "Paper Margin"
        Me.Label139.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label160
        '
        Me.Label160.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label160.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label160.Location = New System.Drawing.Point(3, -16)
        Me.Label160.Name = "Label160"
        Me.Label160.Size = New System.Drawing.Size(196, 18)
        Me.Label160.TabIndex = 0
        Me.Label160.Text = "Paper Margin"
        Me.Label160.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabPage12
        '
        Me.TabPage12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TabPage12.Controls.Add(Me.Panel26)
        Me.TabPage12.Location = New System.Drawing.Point(4, 24)
        Me.TabPage12.Name = "TabPage12"
        Me.TabPage12.Size = New System.Drawing.Size(790, 532)
        Me.TabPage12.TabIndex = 6
        Me.TabPage12.Text = " Win_Rpt BarCode Print "
        '
        'Panel26
        '
        Me.Panel26.Controls.Add(Me.Panel31)
        Me.Panel26.Controls.Add(Me.Panel32)
        Me.Panel26.Controls.Add(Me.Panel33)
        Me.Panel26.Controls.Add(Me.Label164)
        Me.Panel26.Controls.Add(Me.Label165)
        Me.Panel26.Controls.Add(Me.Label166)
        Me.Panel26.Controls.Add(Me.PictureBox10)
        Me.Panel26.Controls.Add(Me.TxtWinRptBarCodeRecordName)
        Me.Panel26.Controls.Add(Me.PictureBox11)
        Me.Panel26.Controls.Add(Me.Label167)
        Me.Panel26.Controls.Add(Me.Label168)
        Me.Panel26.Controls.Add(Me.TxtWinRptBarCodeFileName)
        Me.Panel26.Controls.Add(Me.Label169)
        Me.Panel26.Controls.Add(Me.Label170)
        Me.Panel26.Controls.Add(Me.TxtWinRptBarCodeInvoiceType)
        Me.Panel26.Controls.Add(Me.Panel34)
        Me.Panel26.Location = New System.Drawing.Point(5, 6)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(781, 521)
        Me.Panel26.TabIndex = 2
        '
        'Panel31
        '
        Me.Panel31.BackgroundImage = My.Resources.Resources.rptBack
        Me.Panel31.Controls.Add(Me.PictureBox9)
        Me.Panel31.Controls.Add(Me.Label163)
        Me.Panel31.Location = New System.Drawing.Point(525, 3)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Size = New System.Drawing.Size(252, 32)
        Me.Panel31.TabIndex = 737
        '
        'PictureBox9
        '
        Me.PictureBox9.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox9.Image = My.Resources.Resources.cms_faq
        Me.PictureBox9.Location = New System.Drawing.Point(4, 5)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(21, 22)
        Me.PictureBox9.TabIndex = 1
        Me.PictureBox9.TabStop = False
        '
        'Label163
        '
        Me.Label163.AutoSize = True
        Me.Label163.BackColor = System.Drawing.Color.Transparent
        Me.Label163.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label163.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label163.ForeColor = System.Drawing.Color.Black
        Me.Label163.Location = New System.Drawing.Point(28, 7)
        Me.Label163.Name = "Label163"
        Me.Label163.Size = New System.Drawing.Size(217, 19)
        Me.Label163.TabIndex = 0
        Me.Label163.Text = "Help For BarCode Rpt Print"
        '
        'Panel32
        '
        Me.Panel32.Controls.Add(Me.ChkWinRptBarCodeCustomFooter)
        Me.Panel32.Location = New System.Drawing.Point(0, 116)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(693, 21)
        Me.Panel32.TabIndex = 6
        '
        'ChkWinRptBarCodeCustomFooter
        '
        Me.ChkWinRptBarCodeCustomFooter.AutoSize = True
        Me.ChkWinRptBarCodeCustomFooter.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkWinRptBarCodeCustomFooter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkWinRptBarCodeCustomFooter.Location = New System.Drawing.Point(8, 2)
        Me.ChkWinRptBarCodeCustomFooter.Name = "ChkWinRptBarCodeCustomFooter"
        Me.ChkWinRptBarCodeCustomFooter.Size = New System.Drawing.Size(217, 19)
        Me.ChkWinRptBarCodeCustomFooter.TabIndex = 0
        Me.ChkWinRptBarCodeCustomFooter.Text = "Setting For Pre-Printed Report"
        Me.ToolTip1.SetToolTip(Me.ChkWinRptBarCodeCustomFooter, "Please Checked Setting For Pre-Printed Report")
        Me.ChkWinRptBarCodeCustomFooter.UseVisualStyleBackColor = False
        '
        'Panel33
        '
        Me.Panel33.Controls.Add(Me.BtnWinRptBarCodeClose)
        Me.Panel33.Controls.Add(Me.BtnWinRptBarCodeDelete)
        Me.Panel33.Controls.Add(Me.BtnWinRptBarCodeAccept)
        Me.Panel33.Location = New System.Drawing.Point(0, 460)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Size = New System.Drawing.Size(693, 45)
        Me.Panel33.TabIndex = 8
        '
        'BtnWinRptBarCodeClose
        '
        Me.BtnWinRptBarCodeClose.BackColor = System.Drawing.Color.Lime
        Me.BtnWinRptBarCodeClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnWinRptBarCodeClose.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnWinRptBarCodeClose.Location = New System.Drawing.Point(590, 6)
        Me.BtnWinRptBarCodeClose.Name = "BtnWinRptBarCodeClose"
        Me.BtnWinRptBarCodeClose.Size = New System.Drawing.Size(98, 30)
        Me.BtnWinRptBarCodeClose.TabIndex = 2
        Me.BtnWinRptBarCodeClose.Text = "&Close"
        Me.ToolTip1.SetToolTip(Me.BtnWinRptBarCodeClose, "Press Alt+C To Close.")
        Me.BtnWinRptBarCodeClose.UseVisualStyleBackColor = False
        '
        'BtnWinRptBarCodeDelete
        '
        Me.BtnWinRptBarCodeDelete.BackColor = System.Drawing.Color.Lime
        Me.BtnWinRptBarCodeDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnWinRptBarCodeDelete.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnWinRptBarCodeDelete.Location = New System.Drawing.Point(481, 6)
        Me.BtnWinRptBarCodeDelete.Name = "BtnWinRptBarCodeDelete"
        Me.BtnWinRptBarCodeDelete.Size = New System.Drawing.Size(98, 30)
        Me.BtnWinRptBarCodeDelete.TabIndex = 1
        Me.BtnWinRptBarCodeDelete.Text = "&Delete"
        Me.ToolTip1.SetToolTip(Me.BtnWinRptBarCodeDelete, "Press Alt+D To Delete.")
        Me.BtnWinRptBarCodeDelete.UseVisualStyleBackColor = False
        '
        'BtnWinRptBarCodeAccept
        '
        Me.BtnWinRptBarCodeAccept.BackColor = System.Drawing.Color.Lime
        Me.BtnWinRptBarCodeAccept.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnWinRptBarCodeAccept.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnWinRptBarCodeAccept.Location = New System.Drawing.Point(369, 6)
        Me.BtnWinRptBarCodeAccept.Name = "BtnWinRptBarCodeAccept"
        Me.BtnWinRptBarCodeAccept.Size = New System.Drawing.Size(98, 30)
        Me.BtnWinRptBarCodeAccept.TabIndex = 0
        Me.BtnWinRptBarCodeAccept.Text = "&Accept"
        Me.ToolTip1.SetToolTip(Me.BtnWinRptBarCodeAccept, "Press Alt+A/M To Accept/Modify.")
        Me.BtnWinRptBarCodeAccept.UseVisualStyleBackColor = False
        '
        'Label164
        '
        Me.Label164.AutoSize = True
        Me.Label164.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label164.Location = New System.Drawing.Point(8, 9)
        Me.Label164.Name = "Label164"
        Me.Label164.Size = New System.Drawing.Size(86, 16)
        Me.Label164.TabIndex = 33
        Me.Label164.Text = "Invoice Type"
        '
        'Label165
        '
        Me.Label165.BackColor = System.Drawing.Color.Gray
        Me.Label165.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label165.Location = New System.Drawing.Point(-44, 455)
        Me.Label165.Name = "Label165"
        Me.Label165.Size = New System.Drawing.Size(910, 1)
        Me.Label165.TabIndex = 54
        Me.Label165.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label166
        '
        Me.Label166.AutoSize = True
        Me.Label166.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label166.Location = New System.Drawing.Point(8, 36)
        Me.Label166.Name = "Label166"
        Me.Label166.Size = New System.Drawing.Size(93, 16)
        Me.Label166.TabIndex = 39
        Me.Label166.Text = "Record Name"
        '
        'PictureBox10
        '
        Me.PictureBox10.BackgroundImage = My.Resources.Resources.PrintPreview
        Me.PictureBox10.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox10.Location = New System.Drawing.Point(369, 76)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(24, 20)
        Me.PictureBox10.TabIndex = 55
        Me.PictureBox10.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox10, "Click Here For Preview.")
        '
        'TxtWinRptBarCodeRecordName
        '
        Me.TxtWinRptBarCodeRecordName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtWinRptBarCodeRecordName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWinRptBarCodeRecordName.Location = New System.Drawing.Point(120, 35)
        Me.TxtWinRptBarCodeRecordName.Name = "TxtWinRptBarCodeRecordName"
        Me.TxtWinRptBarCodeRecordName.Size = New System.Drawing.Size(250, 22)
        Me.TxtWinRptBarCodeRecordName.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.TxtWinRptBarCodeRecordName, "Please Enter Record Name.")
        '
        'PictureBox11
        '
        Me.PictureBox11.Image = My.Resources.Resources.img2
        Me.PictureBox11.Location = New System.Drawing.Point(371, 36)
        Me.PictureBox11.Name = "PictureBox11"
        Me.PictureBox11.Size = New System.Drawing.Size(18, 17)
        Me.PictureBox11.TabIndex = 55
        Me.PictureBox11.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox11, "Please Click Here To Copy Of Current Record Name.")
        '
        'Label167
        '
        Me.Label167.AutoSize = True
        Me.Label167.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label167.ForeColor = System.Drawing.Color.Gray
        Me.Label167.Location = New System.Drawing.Point(119, 57)
        Me.Label167.Name = "Label167"
        Me.Label167.Size = New System.Drawing.Size(268, 13)
        Me.Label167.TabIndex = 37
        Me.Label167.Text = "Name of Printing Format To Be Displayed While printing"
        '
        'Label168
        '
        Me.Label168.AutoSize = True
        Me.Label168.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label168.Location = New System.Drawing.Point(8, 74)
        Me.Label168.Name = "Label168"
        Me.Label168.Size = New System.Drawing.Size(94, 16)
        Me.Label168.TabIndex = 42
        Me.Label168.Text = "Rpt File Name"
        '
        'TxtWinRptBarCodeFileName
        '
        Me.TxtWinRptBarCodeFileName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtWinRptBarCodeFileName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWinRptBarCodeFileName.Location = New System.Drawing.Point(120, 75)
        Me.TxtWinRptBarCodeFileName.Name = "TxtWinRptBarCodeFileName"
        Me.TxtWinRptBarCodeFileName.Size = New System.Drawing.Size(250, 22)
        Me.TxtWinRptBarCodeFileName.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.TxtWinRptBarCodeFileName, "Please Enter Rpt File Name.")
        '
        'Label169
        '
        Me.Label169.BackColor = System.Drawing.Color.Gray
        Me.Label169.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label169.Location = New System.Drawing.Point(-21, 112)
        Me.Label169.Name = "Label169"
        Me.Label169.Size = New System.Drawing.Size(910, 1)
        Me.Label169.TabIndex = 25
        Me.Label169.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label170
        '
        Me.Label170.AutoSize = True
        Me.Label170.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label170.ForeColor = System.Drawing.Color.Gray
        Me.Label170.Location = New System.Drawing.Point(120, 97)
        Me.Label170.Name = "Label170"
        Me.Label170.Size = New System.Drawing.Size(138, 13)
        Me.Label170.TabIndex = 41
        Me.Label170.Text = "Name of Crystal Report File."
        '
        'TxtWinRptBarCodeInvoiceType
        '
        Me.TxtWinRptBarCodeInvoiceType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtWinRptBarCodeInvoiceType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtWinRptBarCodeInvoiceType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWinRptBarCodeInvoiceType.Location = New System.Drawing.Point(120, 9)
        Me.TxtWinRptBarCodeInvoiceType.Name = "TxtWinRptBarCodeInvoiceType"
        Me.TxtWinRptBarCodeInvoiceType.ReadOnly = True
        Me.TxtWinRptBarCodeInvoiceType.Size = New System.Drawing.Size(269, 22)
        Me.TxtWinRptBarCodeInvoiceType.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.TxtWinRptBarCodeInvoiceType, "Press Enter/Dubble Click To  Select Invoce Type.")
        '
        'Panel34
        '
        Me.Panel34.Controls.Add(Me.TxtWinRptBarCodeWidth)
        Me.Panel34.Controls.Add(Me.TxtWinRptBarCodeHeight)
        Me.Panel34.Controls.Add(Me.Label171)
        Me.Panel34.Controls.Add(Me.Label172)
        Me.Panel34.Controls.Add(Me.Panel35)
        Me.Panel34.Controls.Add(Me.TxtWinRptBarCodeRight)
        Me.Panel34.Controls.Add(Me.TxtWinRptBarCodeLeft)
        Me.Panel34.Controls.Add(Me.TxtWinRptBarCodeBottom)
        Me.Panel34.Controls.Add(Me.TxtWinRptBarCodeTop)
        Me.Panel34.Controls.Add(Me.Label174)
        Me.Panel34.Controls.Add(Me.Label175)
        Me.Panel34.Controls.Add(Me.Label176)
        Me.Panel34.Controls.Add(Me.Label177)
        Me.Panel34.Controls.Add(Me.ChkWinRptBarCodeCustomPaperSizeAndPageMargin)
        Me.Panel34.Controls.Add(Me.RdbWinRptBarCodeLandScape)
        Me.Panel34.Controls.Add(Me.RdbWinRptBarCodePortrait)
        Me.Panel34.Controls.Add(Me.Label178)
        Me.Panel34.Controls.Add(Me.Panel36)
        Me.Panel34.Location = New System.Drawing.Point(7, 143)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(686, 145)
        Me.Panel34.TabIndex = 7
        Me.Panel34.Visible = False
        '
        'TxtWinRptBarCodeWidth
        '
        Me.TxtWinRptBarCodeWidth.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtWinRptBarCodeWidth.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWinRptBarCodeWidth.Location = New System.Drawing.Point(96, 100)
        Me.TxtWinRptBarCodeWidth.Name = "TxtWinRptBarCodeWidth"
        Me.TxtWinRptBarCodeWidth.Size = New System.Drawing.Size(63, 22)
        Me.TxtWinRptBarCodeWidth.TabIndex = 4
        Me.TxtWinRptBarCodeWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtWinRptBarCodeWidth, "Please Enter Width.")
        '
        'TxtWinRptBarCodeHeight
        '
        Me.TxtWinRptBarCodeHeight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtWinRptBarCodeHeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWinRptBarCodeHeight.Location = New System.Drawing.Point(29, 100)
        Me.TxtWinRptBarCodeHeight.Name = "TxtWinRptBarCodeHeight"
        Me.TxtWinRptBarCodeHeight.Size = New System.Drawing.Size(63, 22)
        Me.TxtWinRptBarCodeHeight.TabIndex = 3
        Me.TxtWinRptBarCodeHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtWinRptBarCodeHeight, "Please Enter Height.")
        '
        'Label171
        '
        Me.Label171.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label171.Location = New System.Drawing.Point(96, 80)
        Me.Label171.Name = "Label171"
        Me.Label171.Size = New System.Drawing.Size(63, 17)
        Me.Label171.TabIndex = 27
        Me.Label171.Text = "Width"
        Me.Label171.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label172
        '
        Me.Label172.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label172.Location = New System.Drawing.Point(29, 80)
        Me.Label172.Name = "Label172"
        Me.Label172.Size = New System.Drawing.Size(67, 17)
        Me.Label172.TabIndex = 26
        Me.Label172.Text = "Height"
        Me.Label172.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel35
        '
        Me.Panel35.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel35.Controls.Add(Me.Label173)
        Me.Panel35.Location = New System.Drawing.Point(48, 54)
        Me.Panel35.Name = "Panel35"
        Me.Panel35.Size = New System.Drawing.Size(90, 37)
        Me.Panel35.TabIndex = 32
        '
        'Label173
        '
        Me.Label173.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label173.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label173.Location = New System.Drawing.Point(3, 3)
        Me.Label173.Name = "Label173"
        Me.Label173.Size = New System.Drawing.Size(83, 17)
        Me.Label173.TabIndex = 0
        Me.Label173.Text = "Paper Size"
        Me.Label173.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtWinRptBarCodeRight
        '
        Me.TxtWinRptBarCodeRight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtWinRptBarCodeRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWinRptBarCodeRight.Location = New System.Drawing.Point(391, 100)
        Me.TxtWinRptBarCodeRight.Name = "TxtWinRptBarCodeRight"
        Me.TxtWinRptBarCodeRight.Size = New System.Drawing.Size(63, 22)
        Me.TxtWinRptBarCodeRight.TabIndex = 8
        Me.TxtWinRptBarCodeRight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtWinRptBarCodeRight, "Please Enter Right.")
        '
        'TxtWinRptBarCodeLeft
        '
        Me.TxtWinRptBarCodeLeft.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtWinRptBarCodeLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWinRptBarCodeLeft.Location = New System.Drawing.Point(324, 100)
        Me.TxtWinRptBarCodeLeft.Name = "TxtWinRptBarCodeLeft"
        Me.TxtWinRptBarCodeLeft.Size = New System.Drawing.Size(63, 22)
        Me.TxtWinRptBarCodeLeft.TabIndex = 7
        Me.TxtWinRptBarCodeLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtWinRptBarCodeLeft, "Please Enter Left.")
        '
        'TxtWinRptBarCodeBottom
        '
        Me.TxtWinRptBarCodeBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtWinRptBarCodeBottom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWinRptBarCodeBottom.Location = New System.Drawing.Point(257, 100)
        Me.TxtWinRptBarCodeBottom.Name = "TxtWinRptBarCodeBottom"
        Me.TxtWinRptBarCodeBottom.Size = New System.Drawing.Size(63, 22)
        Me.TxtWinRptBarCodeBottom.TabIndex = 6
        Me.TxtWinRptBarCodeBottom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtWinRptBarCodeBottom, "Please Enter Bottom.")
        '
        'TxtWinRptBarCodeTop
        '
        Me.TxtWinRptBarCodeTop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtWinRptBarCodeTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWinRptBarCodeTop.Location = New System.Drawing.Point(190, 100)
        Me.TxtWinRptBarCodeTop.Name = "TxtWinRptBarCodeTop"
        Me.TxtWinRptBarCodeTop.Size = New System.Drawing.Size(63, 22)
        Me.TxtWinRptBarCodeTop.TabIndex = 5
        Me.TxtWinRptBarCodeTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtWinRptBarCodeTop, "Please Enter Top.")
        '
        'Label174
        '
        Me.Label174.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label174.Location = New System.Drawing.Point(389, 80)
        Me.Label174.Name = "Label174"
        Me.Label174.Size = New System.Drawing.Size(65, 21)
        Me.Label174.TabIndex = 31
        Me.Label174.Text = "Right"
        Me.Label174.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label175
        '
        Me.Label175.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label175.Location = New System.Drawing.Point(322, 80)
        Me.Label175.Name = "Label175"
        Me.Label175.Size = New System.Drawing.Size(67, 21)
        Me.Label175.TabIndex = 30
        Me.Label175.Text = "Left"
    End Sub

End Class
