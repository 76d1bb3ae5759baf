Partial Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart8()
        '
        'Label143
        '
        Me.Label143.Name = "Label143"
        Me.Label143.Size = New System.Drawing.Size(32, 16)
        Me.Label143.TabIndex = 738
        Me.Label143.Text = "Pos"
        '
        'ChkGetUp
        '
        Me.ChkGetUp.AutoSize = True
        Me.ChkGetUp.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkGetUp.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkGetUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkGetUp.Location = New System.Drawing.Point(425, 425)
        Me.ChkGetUp.Name = "ChkGetUp"
        Me.ChkGetUp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkGetUp.Size = New System.Drawing.Size(66, 20)
        Me.ChkGetUp.TabIndex = 52
        Me.ChkGetUp.Text = "GetUp"
        Me.ChkGetUp.UseVisualStyleBackColor = False
        '
        'Panel27
        '
        Me.Panel27.BackgroundImage = My.Resources.Resources.rptBack
        Me.Panel27.Controls.Add(Me.PictureBox8)
        Me.Panel27.Controls.Add(Me.Label150)
        Me.Panel27.Location = New System.Drawing.Point(562, 2)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(224, 32)
        Me.Panel27.TabIndex = 736
        '
        'PictureBox8
        '
        Me.PictureBox8.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox8.Image = My.Resources.Resources.cms_faq
        Me.PictureBox8.Location = New System.Drawing.Point(4, 5)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(21, 22)
        Me.PictureBox8.TabIndex = 1
        Me.PictureBox8.TabStop = False
        '
        'Label150
        '
        Me.Label150.AutoSize = True
        Me.Label150.BackColor = System.Drawing.Color.Transparent
        Me.Label150.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label150.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label150.ForeColor = System.Drawing.Color.Black
        Me.Label150.Location = New System.Drawing.Point(35, 7)
        Me.Label150.Name = "Label150"
        Me.Label150.Size = New System.Drawing.Size(186, 19)
        Me.Label150.TabIndex = 0
        Me.Label150.Text = "Help For BarCode Print"
        '
        'Label135
        '
        Me.Label135.AutoSize = True
        Me.Label135.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label135.Location = New System.Drawing.Point(241, 474)
        Me.Label135.Name = "Label135"
        Me.Label135.Size = New System.Drawing.Size(74, 16)
        Me.Label135.TabIndex = 735
        Me.Label135.Text = "Print Name"
        '
        'Label136
        '
        Me.Label136.AutoSize = True
        Me.Label136.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label136.Location = New System.Drawing.Point(148, 475)
        Me.Label136.Name = "Label136"
        Me.Label136.Size = New System.Drawing.Size(32, 16)
        Me.Label136.TabIndex = 50
        Me.Label136.Text = "Pos"
        '
        'ChkRack
        '
        Me.ChkRack.AutoSize = True
        Me.ChkRack.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkRack.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkRack.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkRack.Location = New System.Drawing.Point(5, 469)
        Me.ChkRack.Name = "ChkRack"
        Me.ChkRack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkRack.Size = New System.Drawing.Size(59, 20)
        Me.ChkRack.TabIndex = 48
        Me.ChkRack.Text = "Rack"
        Me.ChkRack.UseVisualStyleBackColor = False
        '
        'TxtRackCol
        '
        Me.TxtRackCol.AcceptsReturn = True
        Me.TxtRackCol.BackColor = System.Drawing.SystemColors.Window
        Me.TxtRackCol.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtRackCol.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtRackCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRackCol.Location = New System.Drawing.Point(182, 472)
        Me.TxtRackCol.MaxLength = 3
        Me.TxtRackCol.Name = "TxtRackCol"
        Me.TxtRackCol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtRackCol.Size = New System.Drawing.Size(55, 22)
        Me.TxtRackCol.TabIndex = 49
        Me.TxtRackCol.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtRackCol, "Please Enter Position Of Rack.")
        '
        'TxtRackPrintName
        '
        Me.TxtRackPrintName.AcceptsReturn = True
        Me.TxtRackPrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TxtRackPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtRackPrintName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtRackPrintName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRackPrintName.Location = New System.Drawing.Point(315, 470)
        Me.TxtRackPrintName.MaxLength = 20
        Me.TxtRackPrintName.Name = "TxtRackPrintName"
        Me.TxtRackPrintName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtRackPrintName.Size = New System.Drawing.Size(104, 22)
        Me.TxtRackPrintName.TabIndex = 50
        Me.ToolTip1.SetToolTip(Me.TxtRackPrintName, "Please Enter Print Name Of Rack.")
        '
        'Label133
        '
        Me.Label133.AutoSize = True
        Me.Label133.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label133.Location = New System.Drawing.Point(239, 450)
        Me.Label133.Name = "Label133"
        Me.Label133.Size = New System.Drawing.Size(34, 16)
        Me.Label133.TabIndex = 730
        Me.Label133.Text = "Size"
        '
        'TxtProdGroupPrintsize
        '
        Me.TxtProdGroupPrintsize.AcceptsReturn = True
        Me.TxtProdGroupPrintsize.BackColor = System.Drawing.SystemColors.Window
        Me.TxtProdGroupPrintsize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtProdGroupPrintsize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtProdGroupPrintsize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtProdGroupPrintsize.Location = New System.Drawing.Point(315, 446)
        Me.TxtProdGroupPrintsize.MaxLength = 3
        Me.TxtProdGroupPrintsize.Name = "TxtProdGroupPrintsize"
        Me.TxtProdGroupPrintsize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtProdGroupPrintsize.Size = New System.Drawing.Size(104, 22)
        Me.TxtProdGroupPrintsize.TabIndex = 47
        Me.TxtProdGroupPrintsize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtProdGroupPrintsize, "Please Enter Size Of Product Name.")
        '
        'TxtProdGroupCol
        '
        Me.TxtProdGroupCol.AcceptsReturn = True
        Me.TxtProdGroupCol.BackColor = System.Drawing.SystemColors.Window
        Me.TxtProdGroupCol.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtProdGroupCol.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtProdGroupCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtProdGroupCol.Location = New System.Drawing.Point(181, 446)
        Me.TxtProdGroupCol.MaxLength = 3
        Me.TxtProdGroupCol.Name = "TxtProdGroupCol"
        Me.TxtProdGroupCol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtProdGroupCol.Size = New System.Drawing.Size(55, 22)
        Me.TxtProdGroupCol.TabIndex = 46
        Me.TxtProdGroupCol.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtProdGroupCol, "Please Enter Pos Of Product Name.")
        '
        'Label134
        '
        Me.Label134.AutoSize = True
        Me.Label134.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label134.Location = New System.Drawing.Point(147, 448)
        Me.Label134.Name = "Label134"
        Me.Label134.Size = New System.Drawing.Size(32, 16)
        Me.Label134.TabIndex = 726
        Me.Label134.Text = "Pos"
        '
        'ChkProdGroup
        '
        Me.ChkProdGroup.AutoSize = True
        Me.ChkProdGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkProdGroup.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkProdGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkProdGroup.Location = New System.Drawing.Point(3, 443)
        Me.ChkProdGroup.Name = "ChkProdGroup"
        Me.ChkProdGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkProdGroup.Size = New System.Drawing.Size(113, 20)
        Me.ChkProdGroup.TabIndex = 45
        Me.ChkProdGroup.Text = "Product Group"
        Me.ChkProdGroup.UseVisualStyleBackColor = False
        '
        'Label131
        '
        Me.Label131.AutoSize = True
        Me.Label131.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label131.Location = New System.Drawing.Point(239, 423)
        Me.Label131.Name = "Label131"
        Me.Label131.Size = New System.Drawing.Size(34, 16)
        Me.Label131.TabIndex = 725
        Me.Label131.Text = "Size"
        '
        'TxtProductPrintNamePrintSize
        '
        Me.TxtProductPrintNamePrintSize.AcceptsReturn = True
        Me.TxtProductPrintNamePrintSize.BackColor = System.Drawing.SystemColors.Window
        Me.TxtProductPrintNamePrintSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtProductPrintNamePrintSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtProductPrintNamePrintSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtProductPrintNamePrintSize.Location = New System.Drawing.Point(315, 422)
        Me.TxtProductPrintNamePrintSize.MaxLength = 3
        Me.TxtProductPrintNamePrintSize.Name = "TxtProductPrintNamePrintSize"
        Me.TxtProductPrintNamePrintSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtProductPrintNamePrintSize.Size = New System.Drawing.Size(104, 22)
        Me.TxtProductPrintNamePrintSize.TabIndex = 44
        Me.TxtProductPrintNamePrintSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtProductPrintNamePrintSize, "Please Enter Size Of Product Name.")
        '
        'TxtProductPrintNameCol
        '
        Me.TxtProductPrintNameCol.AcceptsReturn = True
        Me.TxtProductPrintNameCol.BackColor = System.Drawing.SystemColors.Window
        Me.TxtProductPrintNameCol.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtProductPrintNameCol.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtProductPrintNameCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtProductPrintNameCol.Location = New System.Drawing.Point(181, 420)
        Me.TxtProductPrintNameCol.MaxLength = 3
        Me.TxtProductPrintNameCol.Name = "TxtProductPrintNameCol"
        Me.TxtProductPrintNameCol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtProductPrintNameCol.Size = New System.Drawing.Size(55, 22)
        Me.TxtProductPrintNameCol.TabIndex = 43
        Me.TxtProductPrintNameCol.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtProductPrintNameCol, "Please Enter Pos Of Product Name.")
        '
        'Label132
        '
        Me.Label132.AutoSize = True
        Me.Label132.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label132.Location = New System.Drawing.Point(147, 423)
        Me.Label132.Name = "Label132"
        Me.Label132.Size = New System.Drawing.Size(32, 16)
        Me.Label132.TabIndex = 721
        Me.Label132.Text = "Pos"
        '
        'TxtProductCodeStyle
        '
        Me.TxtProductCodeStyle.AcceptsReturn = True
        Me.TxtProductCodeStyle.BackColor = System.Drawing.Color.White
        Me.TxtProductCodeStyle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtProductCodeStyle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtProductCodeStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtProductCodeStyle.Location = New System.Drawing.Point(479, 344)
        Me.TxtProductCodeStyle.MaxLength = 3
        Me.TxtProductCodeStyle.Name = "TxtProductCodeStyle"
        Me.TxtProductCodeStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtProductCodeStyle.Size = New System.Drawing.Size(64, 22)
        Me.TxtProductCodeStyle.TabIndex = 33
        Me.TxtProductCodeStyle.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtProductCodeStyle, "Please Enter Style Of Product Code.")
        '
        'TxtMrpStyle
        '
        Me.TxtMrpStyle.AcceptsReturn = True
        Me.TxtMrpStyle.BackColor = System.Drawing.Color.White
        Me.TxtMrpStyle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMrpStyle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtMrpStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMrpStyle.Location = New System.Drawing.Point(479, 266)
        Me.TxtMrpStyle.MaxLength = 3
        Me.TxtMrpStyle.Name = "TxtMrpStyle"
        Me.TxtMrpStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtMrpStyle.Size = New System.Drawing.Size(64, 22)
        Me.TxtMrpStyle.TabIndex = 23
        Me.TxtMrpStyle.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtMrpStyle, "Please Enter Style Of Mrp.")
        '
        'TxtPrintMidStyle
        '
        Me.TxtPrintMidStyle.AcceptsReturn = True
        Me.TxtPrintMidStyle.BackColor = System.Drawing.SystemColors.Window
        Me.TxtPrintMidStyle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPrintMidStyle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPrintMidStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPrintMidStyle.Location = New System.Drawing.Point(684, 61)
        Me.TxtPrintMidStyle.MaxLength = 3
        Me.TxtPrintMidStyle.Name = "TxtPrintMidStyle"
        Me.TxtPrintMidStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPrintMidStyle.Size = New System.Drawing.Size(100, 22)
        Me.TxtPrintMidStyle.TabIndex = 51
        Me.TxtPrintMidStyle.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtPrintMidStyle, "Please Enter Print Mid Style.")
        '
        'Label128
        '
        Me.Label128.AutoSize = True
        Me.Label128.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label128.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label128.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label128.Location = New System.Drawing.Point(586, 65)
        Me.Label128.Name = "Label128"
        Me.Label128.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label128.Size = New System.Drawing.Size(92, 16)
        Me.Label128.TabIndex = 716
        Me.Label128.Text = "Print Mid Style"
        '
        'Label126
        '
        Me.Label126.AutoSize = True
        Me.Label126.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label126.Location = New System.Drawing.Point(149, 399)
        Me.Label126.Name = "Label126"
        Me.Label126.Size = New System.Drawing.Size(32, 16)
        Me.Label126.TabIndex = 713
        Me.Label126.Text = "Pos"
        '
        'TxtExpDateCol
        '
        Me.TxtExpDateCol.AcceptsReturn = True
        Me.TxtExpDateCol.BackColor = System.Drawing.SystemColors.Window
        Me.TxtExpDateCol.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtExpDateCol.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtExpDateCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExpDateCol.Location = New System.Drawing.Point(181, 395)
        Me.TxtExpDateCol.MaxLength = 3
        Me.TxtExpDateCol.Name = "TxtExpDateCol"
        Me.TxtExpDateCol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtExpDateCol.Size = New System.Drawing.Size(55, 22)
        Me.TxtExpDateCol.TabIndex = 39
        Me.TxtExpDateCol.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtExpDateCol, "Please Enter Position Of Exp Date.")
        '
        'TxtExpDatePrint
        '
        Me.TxtExpDatePrint.AcceptsReturn = True
        Me.TxtExpDatePrint.BackColor = System.Drawing.SystemColors.Window
        Me.TxtExpDatePrint.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtExpDatePrint.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtExpDatePrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExpDatePrint.Location = New System.Drawing.Point(315, 395)
        Me.TxtExpDatePrint.MaxLength = 20
        Me.TxtExpDatePrint.Name = "TxtExpDatePrint"
        Me.TxtExpDatePrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtExpDatePrint.Size = New System.Drawing.Size(104, 22)
        Me.TxtExpDatePrint.TabIndex = 40
        Me.ToolTip1.SetToolTip(Me.TxtExpDatePrint, "Please Enter Print Name Of Exp Date.")
        '
        'ChkExpDate
        '
        Me.ChkExpDate.AutoSize = True
        Me.ChkExpDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkExpDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkExpDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkExpDate.Location = New System.Drawing.Point(3, 397)
        Me.ChkExpDate.Name = "ChkExpDate"
        Me.ChkExpDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkExpDate.Size = New System.Drawing.Size(85, 20)
        Me.ChkExpDate.TabIndex = 38
        Me.ChkExpDate.Text = "EXP Date"
        Me.ChkExpDate.UseVisualStyleBackColor = False
        '
        'Label124
        '
        Me.Label124.AutoSize = True
        Me.Label124.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label124.Location = New System.Drawing.Point(147, 370)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(32, 16)
        Me.Label124.TabIndex = 708
        Me.Label124.Text = "Pos"
        '
        'TxtMfgDateCol
        '
        Me.TxtMfgDateCol.AcceptsReturn = True
        Me.TxtMfgDateCol.BackColor = System.Drawing.SystemColors.Window
        Me.TxtMfgDateCol.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMfgDateCol.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtMfgDateCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMfgDateCol.Location = New System.Drawing.Point(181, 369)
        Me.TxtMfgDateCol.MaxLength = 3
        Me.TxtMfgDateCol.Name = "TxtMfgDateCol"
        Me.TxtMfgDateCol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtMfgDateCol.Size = New System.Drawing.Size(55, 22)
        Me.TxtMfgDateCol.TabIndex = 35
        Me.TxtMfgDateCol.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtMfgDateCol, "Please Enter Position Of Mfg Date.")
        '
        'TxtMfgDatePrint
        '
        Me.TxtMfgDatePrint.AcceptsReturn = True
        Me.TxtMfgDatePrint.BackColor = System.Drawing.SystemColors.Window
        Me.TxtMfgDatePrint.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMfgDatePrint.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtMfgDatePrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMfgDatePrint.Location = New System.Drawing.Point(315, 367)
        Me.TxtMfgDatePrint.MaxLength = 20
        Me.TxtMfgDatePrint.Name = "TxtMfgDatePrint"
        Me.TxtMfgDatePrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtMfgDatePrint.Size = New System.Drawing.Size(104, 22)
        Me.TxtMfgDatePrint.TabIndex = 36
        Me.ToolTip1.SetToolTip(Me.TxtMfgDatePrint, "Please Enter Print Name Of Mfg Date.")
        '
        'ChkMfgDate
        '
        Me.ChkMfgDate.AutoSize = True
        Me.ChkMfgDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkMfgDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkMfgDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkMfgDate.Location = New System.Drawing.Point(3, 366)
        Me.ChkMfgDate.Name = "ChkMfgDate"
        Me.ChkMfgDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkMfgDate.Size = New System.Drawing.Size(88, 20)
        Me.ChkMfgDate.TabIndex = 34
        Me.ChkMfgDate.Text = "MFG Date"
        Me.ChkMfgDate.UseVisualStyleBackColor = False
        '
        'TxtExpDateFormat
        '
        Me.TxtExpDateFormat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtExpDateFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExpDateFormat.Location = New System.Drawing.Point(479, 396)
        Me.TxtExpDateFormat.Name = "TxtExpDateFormat"
        Me.TxtExpDateFormat.Size = New System.Drawing.Size(64, 22)
        Me.TxtExpDateFormat.TabIndex = 41
        '
        'Label123
        '
        Me.Label123.AutoSize = True
        Me.Label123.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label123.Location = New System.Drawing.Point(427, 398)
        Me.Label123.Name = "Label123"
        Me.Label123.Size = New System.Drawing.Size(50, 16)
        Me.Label123.TabIndex = 704
        Me.Label123.Text = "Format"
        '
        'TxtProductCodePrintSize
        '
        Me.TxtProductCodePrintSize.AcceptsReturn = True
        Me.TxtProductCodePrintSize.BackColor = System.Drawing.SystemColors.Window
        Me.TxtProductCodePrintSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtProductCodePrintSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtProductCodePrintSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtProductCodePrintSize.Location = New System.Drawing.Point(315, 343)
        Me.TxtProductCodePrintSize.MaxLength = 3
        Me.TxtProductCodePrintSize.Name = "TxtProductCodePrintSize"
        Me.TxtProductCodePrintSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtProductCodePrintSize.Size = New System.Drawing.Size(104, 22)
        Me.TxtProductCodePrintSize.TabIndex = 32
        Me.TxtProductCodePrintSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtProductCodePrintSize, "Please Enter Size Of Product Code.")
        '
        'TxtProductCodeCol
        '
        Me.TxtProductCodeCol.AcceptsReturn = True
        Me.TxtProductCodeCol.BackColor = System.Drawing.SystemColors.Window
        Me.TxtProductCodeCol.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtProductCodeCol.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtProductCodeCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtProductCodeCol.Location = New System.Drawing.Point(181, 344)
        Me.TxtProductCodeCol.MaxLength = 3
        Me.TxtProductCodeCol.Name = "TxtProductCodeCol"
        Me.TxtProductCodeCol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtProductCodeCol.Size = New System.Drawing.Size(55, 22)
        Me.TxtProductCodeCol.TabIndex = 31
        Me.TxtProductCodeCol.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtProductCodeCol, "Please Enter Pos Of Product Code.")
        '
        'ChkProductCode
        '
        Me.ChkProductCode.AutoSize = True
        Me.ChkProductCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkProductCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkProductCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkProductCode.Location = New System.Drawing.Point(3, 344)
        Me.ChkProductCode.Name = "ChkProductCode"
        Me.ChkProductCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkProductCode.Size = New System.Drawing.Size(109, 20)
        Me.ChkProductCode.TabIndex = 30
        Me.ChkProductCode.Text = "Product Code"
        Me.ChkProductCode.UseVisualStyleBackColor = False
        '
        'Label120
        '
        Me.Label120.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label120.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label120.Location = New System.Drawing.Point(-3, 57)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(796, 2)
        Me.Label120.TabIndex = 697
        '
        'Label117
        '
        Me.Label117.AutoSize = True
        Me.Label117.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label117.Location = New System.Drawing.Point(149, 323)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(32, 16)
        Me.Label117.TabIndex = 695
        Me.Label117.Text = "Pos"
        '
        'TxtTradeRateCol
        '
        Me.TxtTradeRateCol.AcceptsReturn = True
        Me.TxtTradeRateCol.BackColor = System.Drawing.SystemColors.Window
        Me.TxtTradeRateCol.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTradeRateCol.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtTradeRateCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTradeRateCol.Location = New System.Drawing.Point(181, 319)
        Me.TxtTradeRateCol.MaxLength = 3
        Me.TxtTradeRateCol.Name = "TxtTradeRateCol"
        Me.TxtTradeRateCol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtTradeRateCol.Size = New System.Drawing.Size(55, 22)
        Me.TxtTradeRateCol.TabIndex = 28
        Me.TxtTradeRateCol.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtTradeRateCol, "Please Enter Position Of Trade Rate.")
        '
        'TxtTradeRatePrint
        '
        Me.TxtTradeRatePrint.AcceptsReturn = True
        Me.TxtTradeRatePrint.BackColor = System.Drawing.SystemColors.Window
        Me.TxtTradeRatePrint.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTradeRatePrint.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtTradeRatePrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTradeRatePrint.Location = New System.Drawing.Point(315, 318)
        Me.TxtTradeRatePrint.MaxLength = 20
        Me.TxtTradeRatePrint.Name = "TxtTradeRatePrint"
        Me.TxtTradeRatePrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtTradeRatePrint.Size = New System.Drawing.Size(104, 22)
        Me.TxtTradeRatePrint.TabIndex = 29
        Me.ToolTip1.SetToolTip(Me.TxtTradeRatePrint, "Please Enter Print Name Of Trade Rate.")
        '
        'ChkTradeRate
        '
        Me.ChkTradeRate.AutoSize = True
        Me.ChkTradeRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkTradeRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkTradeRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkTradeRate.Location = New System.Drawing.Point(1, 319)
        Me.ChkTradeRate.Name = "ChkTradeRate"
        Me.ChkTradeRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkTradeRate.Size = New System.Drawing.Size(96, 20)
        Me.ChkTradeRate.TabIndex = 27
        Me.ChkTradeRate.Text = "Trade Rate"
        Me.ChkTradeRate.UseVisualStyleBackColor = False
        '
        'Label116
        '
        Me.Label116.AutoSize = True
        Me.Label116.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label116.Location = New System.Drawing.Point(149, 296)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(32, 16)
        Me.Label116.TabIndex = 690
        Me.Label116.Text = "Pos"
        '
        'TxtSaleRateCol
        '
        Me.TxtSaleRateCol.AcceptsReturn = True
        Me.TxtSaleRateCol.BackColor = System.Drawing.SystemColors.Window
        Me.TxtSaleRateCol.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSaleRateCol.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtSaleRateCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSaleRateCol.Location = New System.Drawing.Point(182, 294)
        Me.TxtSaleRateCol.MaxLength = 3
        Me.TxtSaleRateCol.Name = "TxtSaleRateCol"
        Me.TxtSaleRateCol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtSaleRateCol.Size = New System.Drawing.Size(55, 22)
        Me.TxtSaleRateCol.TabIndex = 25
        Me.TxtSaleRateCol.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtSaleRateCol, "Please Enter Position Of Sale Rate.")
        '
        'TxtSaleRatePrint
        '
        Me.TxtSaleRatePrint.AcceptsReturn = True
        Me.TxtSaleRatePrint.BackColor = System.Drawing.SystemColors.Window
        Me.TxtSaleRatePrint.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSaleRatePrint.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtSaleRatePrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSaleRatePrint.Location = New System.Drawing.Point(315, 294)
        Me.TxtSaleRatePrint.MaxLength = 20
        Me.TxtSaleRatePrint.Name = "TxtSaleRatePrint"
        Me.TxtSaleRatePrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtSaleRatePrint.Size = New System.Drawing.Size(104, 22)
        Me.TxtSaleRatePrint.TabIndex = 26
        Me.ToolTip1.SetToolTip(Me.TxtSaleRatePrint, "Please Enter Print Name Of Sale Rate.")
        '
        'ChkSaleRate
        '
        Me.ChkSaleRate.AutoSize = True
        Me.ChkSaleRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkSaleRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkSaleRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSaleRate.Location = New System.Drawing.Point(2, 293)
        Me.ChkSaleRate.Name = "ChkSaleRate"
        Me.ChkSaleRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkSaleRate.Size = New System.Drawing.Size(87, 20)
        Me.ChkSaleRate.TabIndex = 24
        Me.ChkSaleRate.Text = "Sale Rate"
        Me.ChkSaleRate.UseVisualStyleBackColor = False
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label113.Location = New System.Drawing.Point(148, 268)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(32, 16)
        Me.Label113.TabIndex = 685
        Me.Label113.Text = "Pos"
        '
        'TxtMrpCol
        '
        Me.TxtMrpCol.AcceptsReturn = True
        Me.TxtMrpCol.BackColor = System.Drawing.SystemColors.Window
        Me.TxtMrpCol.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMrpCol.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtMrpCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMrpCol.Location = New System.Drawing.Point(181, 266)
        Me.TxtMrpCol.MaxLength = 3
        Me.TxtMrpCol.Name = "TxtMrpCol"
        Me.TxtMrpCol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtMrpCol.Size = New System.Drawing.Size(55, 22)
        Me.TxtMrpCol.TabIndex = 21
        Me.TxtMrpCol.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtMrpCol, "Please Enter Position Of Mrp.")
        '
        'TxtMrpPrint
        '
        Me.TxtMrpPrint.AcceptsReturn = True
        Me.TxtMrpPrint.BackColor = System.Drawing.SystemColors.Window
        Me.TxtMrpPrint.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMrpPrint.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtMrpPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMrpPrint.Location = New System.Drawing.Point(315, 266)
        Me.TxtMrpPrint.MaxLength = 20
        Me.TxtMrpPrint.Name = "TxtMrpPrint"
        Me.TxtMrpPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtMrpPrint.Size = New System.Drawing.Size(104, 22)
        Me.TxtMrpPrint.TabIndex = 22
        Me.ToolTip1.SetToolTip(Me.TxtMrpPrint, "Please Enter Print Name Of Mrp.")
        '
        'ChkMrp
        '
        Me.ChkMrp.AutoSize = True
        Me.ChkMrp.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkMrp.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkMrp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkMrp.Location = New System.Drawing.Point(2, 267)
        Me.ChkMrp.Name = "ChkMrp"
        Me.ChkMrp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkMrp.Size = New System.Drawing.Size(57, 20)
        Me.ChkMrp.TabIndex = 20
        Me.ChkMrp.Text = "MRP"
        Me.ChkMrp.UseVisualStyleBackColor = False
        '
        'BtnBarCodeClose
        '
        Me.BtnBarCodeClose.BackColor = System.Drawing.Color.Lime
        Me.BtnBarCodeClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnBarCodeClose.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnBarCodeClose.Location = New System.Drawing.Point(689, 501)
        Me.BtnBarCodeClose.Name = "BtnBarCodeClose"
        Me.BtnBarCodeClose.Size = New System.Drawing.Size(98, 26)
        Me.BtnBarCodeClose.TabIndex = 60
        Me.BtnBarCodeClose.Text = "&Close"
        Me.ToolTip1.SetToolTip(Me.BtnBarCodeClose, "Press Alt+C To Close.")
        Me.BtnBarCodeClose.UseVisualStyleBackColor = False
        '
        'BtnBarCodeDelete
        '
        Me.BtnBarCodeDelete.BackColor = System.Drawing.Color.Lime
        Me.BtnBarCodeDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnBarCodeDelete.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnBarCodeDelete.Location = New System.Drawing.Point(580, 501)
        Me.BtnBarCodeDelete.Name = "BtnBarCodeDelete"
        Me.BtnBarCodeDelete.Size = New System.Drawing.Size(98, 26)
        Me.BtnBarCodeDelete.TabIndex = 59
        Me.BtnBarCodeDelete.Text = "&Delete"
        Me.ToolTip1.SetToolTip(Me.BtnBarCodeDelete, "Press Alt+D To Delete.")
        Me.BtnBarCodeDelete.UseVisualStyleBackColor = False
        '
        'BtnBarCodeAccept
        '
        Me.BtnBarCodeAccept.BackColor = System.Drawing.Color.Lime
        Me.BtnBarCodeAccept.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnBarCodeAccept.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnBarCodeAccept.Location = New System.Drawing.Point(468, 501)
        Me.BtnBarCodeAccept.Name = "BtnBarCodeAccept"
        Me.BtnBarCodeAccept.Size = New System.Drawing.Size(98, 26)
        Me.BtnBarCodeAccept.TabIndex = 58
        Me.BtnBarCodeAccept.Text = "&Accept"
        Me.ToolTip1.SetToolTip(Me.BtnBarCodeAccept, "Press Alt+A/M To Accept/Modify.")
        Me.BtnBarCodeAccept.UseVisualStyleBackColor = False
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label112.Location = New System.Drawing.Point(148, 243)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(32, 16)
        Me.Label112.TabIndex = 678
        Me.Label112.Text = "Pos"
        '
        'ChkQty
        '
        Me.ChkQty.AutoSize = True
        Me.ChkQty.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkQty.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkQty.Location = New System.Drawing.Point(2, 241)
        Me.ChkQty.Name = "ChkQty"
        Me.ChkQty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkQty.Size = New System.Drawing.Size(75, 20)
        Me.ChkQty.TabIndex = 18
        Me.ChkQty.Text = "Quantity"
        Me.ChkQty.UseVisualStyleBackColor = False
        '
        'TxtQtyCol
        '
        Me.TxtQtyCol.AcceptsReturn = True
        Me.TxtQtyCol.BackColor = System.Drawing.SystemColors.Window
        Me.TxtQtyCol.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtQtyCol.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtQtyCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtQtyCol.Location = New System.Drawing.Point(181, 240)
        Me.TxtQtyCol.MaxLength = 3
        Me.TxtQtyCol.Name = "TxtQtyCol"
        Me.TxtQtyCol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtQtyCol.Size = New System.Drawing.Size(55, 22)
        Me.TxtQtyCol.TabIndex = 19
        Me.TxtQtyCol.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtQtyCol, "Please Enter Position Of Quantity.")
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label110.Location = New System.Drawing.Point(241, 216)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(34, 16)
        Me.Label110.TabIndex = 675
        Me.Label110.Text = "Size"
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label111.Location = New System.Drawing.Point(147, 216)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(32, 16)
        Me.Label111.TabIndex = 674
        Me.Label111.Text = "Pos"
        '
        'TxtMfgPrintSize
        '
        Me.TxtMfgPrintSize.AcceptsReturn = True
        Me.TxtMfgPrintSize.BackColor = System.Drawing.SystemColors.Window
        Me.TxtMfgPrintSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMfgPrintSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtMfgPrintSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMfgPrintSize.Location = New System.Drawing.Point(315, 212)
        Me.TxtMfgPrintSize.MaxLength = 3
        Me.TxtMfgPrintSize.Name = "TxtMfgPrintSize"
        Me.TxtMfgPrintSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtMfgPrintSize.Size = New System.Drawing.Size(100, 22)
        Me.TxtMfgPrintSize.TabIndex = 17
        Me.TxtMfgPrintSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtMfgPrintSize, "Please Enter Size Of Mfg.")
        '
        'TxtMfgCol
        '
        Me.TxtMfgCol.AcceptsReturn = True
        Me.TxtMfgCol.BackColor = System.Drawing.SystemColors.Window
        Me.TxtMfgCol.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMfgCol.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtMfgCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMfgCol.Location = New System.Drawing.Point(182, 212)
        Me.TxtMfgCol.MaxLength = 3
        Me.TxtMfgCol.Name = "TxtMfgCol"
        Me.TxtMfgCol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtMfgCol.Size = New System.Drawing.Size(55, 22)
        Me.TxtMfgCol.TabIndex = 16
        Me.TxtMfgCol.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtMfgCol, "Please Enter Position Of Mfg.")
        '
        'ChkMfg
        '
        Me.ChkMfg.AutoSize = True
        Me.ChkMfg.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkMfg.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkMfg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkMfg.Location = New System.Drawing.Point(2, 215)
        Me.ChkMfg.Name = "ChkMfg"
        Me.ChkMfg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkMfg.Size = New System.Drawing.Size(56, 20)
        Me.ChkMfg.TabIndex = 15
        Me.ChkMfg.Text = "MFG"
        Me.ChkMfg.UseVisualStyleBackColor = False
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label109.Location = New System.Drawing.Point(241, 189)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(34, 16)
        Me.Label109.TabIndex = 670
        Me.Label109.Text = "Size"
        '
        'Label108
        '
        Me.Label108.AutoSize = True
        Me.Label108.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label108.Location = New System.Drawing.Point(147, 187)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(32, 16)
        Me.Label108.TabIndex = 669
        Me.Label108.Text = "Pos"
        '
        'txtBatchPrintSize
        '
        Me.txtBatchPrintSize.AcceptsReturn = True
        Me.txtBatchPrintSize.BackColor = System.Drawing.SystemColors.Window
        Me.txtBatchPrintSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBatchPrintSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBatchPrintSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBatchPrintSize.Location = New System.Drawing.Point(315, 186)
        Me.txtBatchPrintSize.MaxLength = 3
        Me.txtBatchPrintSize.Name = "txtBatchPrintSize"
        Me.txtBatchPrintSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBatchPrintSize.Size = New System.Drawing.Size(100, 22)
        Me.txtBatchPrintSize.TabIndex = 14
        Me.txtBatchPrintSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtBatchPrintSize, "Please Enter Size Of Batch No.")
        '
        'TxtBatchCol
        '
        Me.TxtBatchCol.AcceptsReturn = True
        Me.TxtBatchCol.BackColor = System.Drawing.SystemColors.Window
        Me.TxtBatchCol.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtBatchCol.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtBatchCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBatchCol.Location = New System.Drawing.Point(182, 184)
        Me.TxtBatchCol.MaxLength = 3
        Me.TxtBatchCol.Name = "TxtBatchCol"
        Me.TxtBatchCol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtBatchCol.Size = New System.Drawing.Size(55, 22)
        Me.TxtBatchCol.TabIndex = 13
        Me.TxtBatchCol.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtBatchCol, "Please Enter Position Of Batch No.")
        '
        'ChkBatch
        '
        Me.ChkBatch.AutoSize = True
        Me.ChkBatch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkBatch.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkBatch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkBatch.Location = New System.Drawing.Point(3, 186)
        Me.ChkBatch.Name = "ChkBatch"
        Me.ChkBatch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkBatch.Size = New System.Drawing.Size(82, 20)
        Me.ChkBatch.TabIndex = 12
        Me.ChkBatch.Text = "Batch No"
        Me.ChkBatch.UseVisualStyleBackColor = False
        '
        'Label107
        '
        Me.Label107.AutoSize = True
        Me.Label107.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label107.Location = New System.Drawing.Point(240, 161)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(34, 16)
        Me.Label107.TabIndex = 665
        Me.Label107.Text = "Size"
        '
        'TxtProductPrintSize
        '
        Me.TxtProductPrintSize.AcceptsReturn = True
        Me.TxtProductPrintSize.BackColor = System.Drawing.SystemColors.Window
        Me.TxtProductPrintSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtProductPrintSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtProductPrintSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtProductPrintSize.Location = New System.Drawing.Point(315, 156)
        Me.TxtProductPrintSize.MaxLength = 3
        Me.TxtProductPrintSize.Name = "TxtProductPrintSize"
        Me.TxtProductPrintSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtProductPrintSize.Size = New System.Drawing.Size(100, 22)
        Me.TxtProductPrintSize.TabIndex = 11
        Me.TxtProductPrintSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtProductPrintSize, "Please Enter Size Of Product Name.")
        '
        'Txtproductcol
        '
        Me.Txtproductcol.AcceptsReturn = True
        Me.Txtproductcol.BackColor = System.Drawing.SystemColors.Window
        Me.Txtproductcol.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Txtproductcol.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txtproductcol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txtproductcol.Location = New System.Drawing.Point(182, 159)
        Me.Txtproductcol.MaxLength = 3
        Me.Txtproductcol.Name = "Txtproductcol"
        Me.Txtproductcol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txtproductcol.Size = New System.Drawing.Size(55, 22)
        Me.Txtproductcol.TabIndex = 10
        Me.Txtproductcol.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Txtproductcol, "Please Enter Pos Of Product Name.")
        '
        'Chkproduct
        '
        Me.Chkproduct.AutoSize = True
        Me.Chkproduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Chkproduct.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chkproduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chkproduct.Location = New System.Drawing.Point(2, 158)
        Me.Chkproduct.Name = "Chkproduct"
        Me.Chkproduct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chkproduct.Size = New System.Drawing.Size(113, 20)
        Me.Chkproduct.TabIndex = 9
        Me.Chkproduct.Text = "Product Name"
        Me.Chkproduct.UseVisualStyleBackColor = False
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.BackColor = System.Drawing.Color.Transparent
        Me.Label106.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label106.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label106.Location = New System.Drawing.Point(148, 138)
        Me.Label106.Name = "Label106"
        Me.Label106.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label106.Size = New System.Drawing.Size(32, 16)
        Me.Label106.TabIndex = 661
        Me.Label106.Text = "Pos"
        '
        'txtSnoCol
        '
        Me.txtSnoCol.AcceptsReturn = True
        Me.txtSnoCol.BackColor = System.Drawing.SystemColors.Window
        Me.txtSnoCol.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSnoCol.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSnoCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSnoCol.Location = New System.Drawing.Point(181, 134)
        Me.txtSnoCol.MaxLength = 3
        Me.txtSnoCol.Name = "txtSnoCol"
        Me.txtSnoCol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSnoCol.Size = New System.Drawing.Size(55, 22)
        Me.txtSnoCol.TabIndex = 8
        Me.txtSnoCol.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtSnoCol, "Please Enter Pos Of Serial No.")
        '
        'ChkSno
        '
        Me.ChkSno.AutoSize = True
        Me.ChkSno.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkSno.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkSno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSno.ForeColor = System.Drawing.Color.Black
        Me.ChkSno.Location = New System.Drawing.Point(2, 135)
        Me.ChkSno.Name = "ChkSno"
        Me.ChkSno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkSno.Size = New System.Drawing.Size(83, 20)
        Me.ChkSno.TabIndex = 7
        Me.ChkSno.Text = "Serial No"
        Me.ChkSno.UseVisualStyleBackColor = False
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label104.Location = New System.Drawing.Point(6, 1)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(86, 16)
        Me.Label104.TabIndex = 656
        Me.Label104.Text = "Invoice Type"
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label105.Location = New System.Drawing.Point(6, 30)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(93, 16)
        Me.Label105.TabIndex = 657
        Me.Label105.Text = "Record Name"
        '
        'TxtBarCodeRecordName
        '
        Me.TxtBarCodeRecordName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtBarCodeRecordName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBarCodeRecordName.Location = New System.Drawing.Point(118, 29)
        Me.TxtBarCodeRecordName.MaxLength = 20
        Me.TxtBarCodeRecordName.Name = "TxtBarCodeRecordName"
        Me.TxtBarCodeRecordName.Size = New System.Drawing.Size(268, 22)
        Me.TxtBarCodeRecordName.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.TxtBarCodeRecordName, "Please Enter Record Name.")
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.img2
        Me.PictureBox1.Location = New System.Drawing.Point(366, 30)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(18, 17)
        Me.PictureBox1.TabIndex = 658
        Me.PictureBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox1, "Please Click Here To Copy Of Current Record Name.")
        Me.PictureBox1.Visible = False
        '
        'TxtBarCodeInvoice
        '
        Me.TxtBarCodeInvoice.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtBarCodeInvoice.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtBarCodeInvoice.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBarCodeInvoice.Location = New System.Drawing.Point(118, 1)
        Me.TxtBarCodeInvoice.Name = "TxtBarCodeInvoice"
        Me.TxtBarCodeInvoice.ReadOnly = True
        Me.TxtBarCodeInvoice.Size = New System.Drawing.Size(269, 22)
        Me.TxtBarCodeInvoice.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.TxtBarCodeInvoice, "Press Enter/Dubble Click To  Select Invoce Type.")
        '
        'TxtPage2Pos
        '
        Me.TxtPage2Pos.AcceptsReturn = True
        Me.TxtPage2Pos.BackColor = System.Drawing.SystemColors.Window
        Me.TxtPage2Pos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPage2Pos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPage2Pos.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPage2Pos.Location = New System.Drawing.Point(181, 109)
        Me.TxtPage2Pos.MaxLength = 3
        Me.TxtPage2Pos.Name = "TxtPage2Pos"
        Me.TxtPage2Pos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPage2Pos.Size = New System.Drawing.Size(55, 22)
        Me.TxtPage2Pos.TabIndex = 5
        Me.TxtPage2Pos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPage2PosLine
        '
        Me.TxtPage2PosLine.AcceptsReturn = True
        Me.TxtPage2PosLine.BackColor = System.Drawing.SystemColors.Window
        Me.TxtPage2PosLine.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPage2PosLine.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPage2PosLine.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPage2PosLine.Location = New System.Drawing.Point(352, 109)
        Me.TxtPage2PosLine.MaxLength = 3
        Me.TxtPage2PosLine.Name = "TxtPage2PosLine"
        Me.TxtPage2PosLine.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPage2PosLine.Size = New System.Drawing.Size(63, 22)
        Me.TxtPage2PosLine.TabIndex = 6
        Me.TxtPage2PosLine.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ChkPage2
        '
        Me.ChkPage2.AutoSize = True
        Me.ChkPage2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkPage2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPage2.Location = New System.Drawing.Point(2, 109)
        Me.ChkPage2.Name = "ChkPage2"
        Me.ChkPage2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkPage2.Size = New System.Drawing.Size(95, 20)
        Me.ChkPage2.TabIndex = 4
        Me.ChkPage2.Text = "MultiLabels"
        Me.ChkPage2.UseVisualStyleBackColor = False
        '
        'Label102
        '
        Me.Label102.AutoSize = True
        Me.Label102.BackColor = System.Drawing.Color.Transparent
        Me.Label102.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label102.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label102.Location = New System.Drawing.Point(97, 112)
        Me.Label102.Name = "Label102"
        Me.Label102.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label102.Size = New System.Drawing.Size(86, 16)
        Me.Label102.TabIndex = 653
        Me.Label102.Text = "No Of Labels"
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.BackColor = System.Drawing.Color.Transparent
        Me.Label103.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label103.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label103.Location = New System.Drawing.Point(240, 111)
        Me.Label103.Name = "Label103"
        Me.Label103.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label103.Size = New System.Drawing.Size(112, 16)
        Me.Label103.TabIndex = 652
        Me.Label103.Text = "Additional Labels"
        '
        'TxtMfgStyle
        '
        Me.TxtMfgStyle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMfgStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMfgStyle.Location = New System.Drawing.Point(479, 368)
        Me.TxtMfgStyle.Name = "TxtMfgStyle"
        Me.TxtMfgStyle.Size = New System.Drawing.Size(64, 22)
        Me.TxtMfgStyle.TabIndex = 37
        Me.ToolTip1.SetToolTip(Me.TxtMfgStyle, "Please Enter Mfg Style For Barcode.")
        '
        'Label20
        '
        Me.Label20.AutoSize = True
    End Sub
End Class
