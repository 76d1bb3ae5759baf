Partial Class Form3
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form3))
        Dim DataGridViewCellStyle69 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle70 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle71 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle72 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle73 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle74 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle75 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle76 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle77 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle78 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle79 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle80 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle81 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle82 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle83 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle84 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle85 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle86 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle87 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle88 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle69.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle69.SelectionBackColor = System.Drawing.Color.LimeGreen
        DataGridViewCellStyle69.SelectionForeColor = System.Drawing.Color.Black
        Me.dgMFP.RowsDefaultCellStyle = DataGridViewCellStyle69
        Me.dgMFP.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgMFP.Size = New System.Drawing.Size(338, 104)
        Me.dgMFP.TabIndex = 1
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "pno1"
        DataGridViewCellStyle70.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle70
        Me.DataGridViewTextBoxColumn1.FillWeight = 5.0!
        Me.DataGridViewTextBoxColumn1.Frozen = True
        Me.DataGridViewTextBoxColumn1.HeaderText = "CODE"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Visible = False
        Me.DataGridViewTextBoxColumn1.Width = 5
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "pname"
        DataGridViewCellStyle71.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle71
        Me.DataGridViewTextBoxColumn2.FillWeight = 185.0!
        Me.DataGridViewTextBoxColumn2.Frozen = True
        Me.DataGridViewTextBoxColumn2.HeaderText = "PRODUCTS NAME"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 118
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "totqty"
        DataGridViewCellStyle72.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle72
        Me.DataGridViewTextBoxColumn3.FillWeight = 70.0!
        Me.DataGridViewTextBoxColumn3.HeaderText = "NO OF FREQUENCY"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Width = 128
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "totstock"
        DataGridViewCellStyle73.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle73
        Me.DataGridViewTextBoxColumn4.FillWeight = 80.0!
        Me.DataGridViewTextBoxColumn4.HeaderText = "STOCK"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Width = 66
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "totinv"
        DataGridViewCellStyle74.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle74
        Me.DataGridViewTextBoxColumn5.FillWeight = 90.0!
        Me.DataGridViewTextBoxColumn5.HeaderText = "NO OF INV"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Width = 83
        '
        'pnlSimilarPrd
        '
        Me.pnlSimilarPrd.Controls.Add(Me.Label50)
        Me.pnlSimilarPrd.Controls.Add(Me.dgSimilarPrd)
        Me.pnlSimilarPrd.Controls.Add(Me.Label41)
        Me.pnlSimilarPrd.Controls.Add(Me.Label27)
        Me.pnlSimilarPrd.Location = New System.Drawing.Point(634, 535)
        Me.pnlSimilarPrd.Name = "pnlSimilarPrd"
        Me.pnlSimilarPrd.Size = New System.Drawing.Size(278, 125)
        Me.pnlSimilarPrd.TabIndex = 353
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.BackColor = System.Drawing.SystemColors.HotTrack
        Me.Label50.Font = New System.Drawing.Font("Wingdings", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label50.ForeColor = System.Drawing.Color.White
        Me.Label50.Location = New System.Drawing.Point(3, 0)
        Me.Label50.Name = "Label50"
        Me.Label50.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label50.Size = New System.Drawing.Size(20, 17)
        Me.Label50.TabIndex = 270
        Me.Label50.Text = "3"
        '
        'dgSimilarPrd
        '
        Me.dgSimilarPrd.AllowUserToAddRows = False
        Me.dgSimilarPrd.AllowUserToDeleteRows = False
        Me.dgSimilarPrd.AllowUserToResizeRows = False
        DataGridViewCellStyle75.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle75.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        DataGridViewCellStyle75.SelectionForeColor = System.Drawing.Color.Black
        Me.dgSimilarPrd.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle75
        Me.dgSimilarPrd.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgSimilarPrd.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle76.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle76.BackColor = System.Drawing.SystemColors.HotTrack
        DataGridViewCellStyle76.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle76.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle76.SelectionBackColor = System.Drawing.SystemColors.HotTrack
        DataGridViewCellStyle76.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle76.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgSimilarPrd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle76
        Me.dgSimilarPrd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgSimilarPrd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5})
        Me.dgSimilarPrd.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgSimilarPrd.EnableHeadersVisualStyles = False
        Me.dgSimilarPrd.GridColor = System.Drawing.Color.Silver
        Me.dgSimilarPrd.Location = New System.Drawing.Point(2, 19)
        Me.dgSimilarPrd.MultiSelect = False
        Me.dgSimilarPrd.Name = "dgSimilarPrd"
        Me.dgSimilarPrd.ReadOnly = True
        Me.dgSimilarPrd.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle77.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle77.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        DataGridViewCellStyle77.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle77.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle77.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        DataGridViewCellStyle77.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle77.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgSimilarPrd.RowHeadersDefaultCellStyle = DataGridViewCellStyle77
        Me.dgSimilarPrd.RowHeadersVisible = False
        DataGridViewCellStyle78.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle78.SelectionBackColor = System.Drawing.Color.LimeGreen
        DataGridViewCellStyle78.SelectionForeColor = System.Drawing.Color.Black
        Me.dgSimilarPrd.RowsDefaultCellStyle = DataGridViewCellStyle78
        Me.dgSimilarPrd.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgSimilarPrd.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgSimilarPrd.Size = New System.Drawing.Size(276, 104)
        Me.dgSimilarPrd.TabIndex = 1
        '
        'Column1
        '
        Me.Column1.DataPropertyName = "SALER"
        DataGridViewCellStyle79.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle79
        Me.Column1.FillWeight = 70.0!
        Me.Column1.HeaderText = "RATE"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 70
        '
        'Column2
        '
        Me.Column2.DataPropertyName = "mrpr"
        DataGridViewCellStyle80.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle80
        Me.Column2.FillWeight = 70.0!
        Me.Column2.HeaderText = "MRP"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 70
        '
        'Column3
        '
        Me.Column3.DataPropertyName = "STOCKQTY"
        DataGridViewCellStyle81.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle81
        Me.Column3.HeaderText = "CUR.STOCK"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        '
        'Column4
        '
        Me.Column4.DataPropertyName = "PNAME"
        Me.Column4.FillWeight = 200.0!
        Me.Column4.HeaderText = "SIMILAR PRODUCTS"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Width = 200
        '
        'Column5
        '
        Me.Column5.DataPropertyName = "COMPANY"
        Me.Column5.FillWeight = 170.0!
        Me.Column5.HeaderText = "COMPANY"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Width = 170
        '
        'tmrLifting
        '
        Me.tmrLifting.Interval = 2000
        '
        'tmfQtyF2
        '
        Me.tmfQtyF2.Interval = 10000
        '
        'NotifyIconCommon
        '
        Me.NotifyIconCommon.Icon = CType(resources.GetObject("NotifyIconCommon.Icon"), System.Drawing.Icon)
        Me.NotifyIconCommon.Text = "NotifyIcon2"
        Me.NotifyIconCommon.Visible = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(1136, 3)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 414
        Me.Button2.Text = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'lblDrillDown
        '
        Me.lblDrillDown.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblDrillDown.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDrillDown.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDrillDown.Location = New System.Drawing.Point(1234, 4)
        Me.lblDrillDown.Name = "lblDrillDown"
        Me.lblDrillDown.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDrillDown.Size = New System.Drawing.Size(35, 20)
        Me.lblDrillDown.TabIndex = 415
        Me.lblDrillDown.Text = "1"
        Me.lblDrillDown.Visible = False
        '
        'txtProdPos
        '
        Me.txtProdPos.AcceptsReturn = True
        Me.txtProdPos.BackColor = System.Drawing.SystemColors.Window
        Me.txtProdPos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtProdPos.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProdPos.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtProdPos.Location = New System.Drawing.Point(943, 609)
        Me.txtProdPos.MaxLength = 11
        Me.txtProdPos.Name = "txtProdPos"
        Me.txtProdPos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtProdPos.Size = New System.Drawing.Size(84, 22)
        Me.txtProdPos.TabIndex = 416
        Me.txtProdPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtProdPos.Visible = False
        '
        'lblUnitNo
        '
        Me.lblUnitNo.Location = New System.Drawing.Point(1032, 649)
        Me.lblUnitNo.Name = "lblUnitNo"
        Me.lblUnitNo.Size = New System.Drawing.Size(52, 15)
        Me.lblUnitNo.TabIndex = 417
        Me.lblUnitNo.Text = "Unit No"
        Me.lblUnitNo.Visible = False
        '
        'lblPack
        '
        Me.lblPack.Location = New System.Drawing.Point(1098, 649)
        Me.lblPack.Name = "lblPack"
        Me.lblPack.Size = New System.Drawing.Size(52, 15)
        Me.lblPack.TabIndex = 418
        Me.lblPack.Text = "0x0"
        Me.lblPack.Visible = False
        '
        'lblOrderQty
        '
        Me.lblOrderQty.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblOrderQty.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrderQty.ForeColor = System.Drawing.Color.Black
        Me.lblOrderQty.Location = New System.Drawing.Point(1156, 272)
        Me.lblOrderQty.Name = "lblOrderQty"
        Me.lblOrderQty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOrderQty.Size = New System.Drawing.Size(74, 18)
        Me.lblOrderQty.TabIndex = 420
        Me.lblOrderQty.Text = "0"
        Me.lblOrderQty.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblOrderQty.Visible = False
        '
        'pnalTaxClassification
        '
        Me.pnalTaxClassification.Controls.Add(Me.dg)
        Me.pnalTaxClassification.Controls.Add(Me.Label51)
        Me.pnalTaxClassification.Location = New System.Drawing.Point(1, 539)
        Me.pnalTaxClassification.Name = "pnalTaxClassification"
        Me.pnalTaxClassification.Size = New System.Drawing.Size(284, 125)
        Me.pnalTaxClassification.TabIndex = 421
        '
        'dg
        '
        Me.dg.AllowUserToAddRows = False
        Me.dg.AllowUserToDeleteRows = False
        Me.dg.AllowUserToResizeRows = False
        DataGridViewCellStyle82.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle82.SelectionBackColor = System.Drawing.Color.LimeGreen
        DataGridViewCellStyle82.SelectionForeColor = System.Drawing.Color.Black
        Me.dg.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle82
        Me.dg.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dg.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle83.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle83.BackColor = System.Drawing.SystemColors.HotTrack
        DataGridViewCellStyle83.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle83.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle83.SelectionBackColor = System.Drawing.SystemColors.HotTrack
        DataGridViewCellStyle83.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle83.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dg.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle83
        Me.dg.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dg.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn11, Me.DataGridViewTextBoxColumn12, Me.DataGridViewTextBoxColumn13})
        Me.dg.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dg.EnableHeadersVisualStyles = False
        Me.dg.GridColor = System.Drawing.Color.Silver
        Me.dg.Location = New System.Drawing.Point(2, 20)
        Me.dg.MultiSelect = False
        Me.dg.Name = "dg"
        Me.dg.ReadOnly = True
        Me.dg.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle84.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle84.BackColor = System.Drawing.Color.Blue
        DataGridViewCellStyle84.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle84.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle84.SelectionBackColor = System.Drawing.Color.Blue
        DataGridViewCellStyle84.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle84.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dg.RowHeadersDefaultCellStyle = DataGridViewCellStyle84
        Me.dg.RowHeadersVisible = False
        Me.dg.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle85.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle85.SelectionBackColor = System.Drawing.Color.LimeGreen
        DataGridViewCellStyle85.SelectionForeColor = System.Drawing.Color.Black
        Me.dg.RowsDefaultCellStyle = DataGridViewCellStyle85
        Me.dg.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dg.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dg.Size = New System.Drawing.Size(277, 103)
        Me.dg.TabIndex = 1
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.DataPropertyName = "invno"
        DataGridViewCellStyle86.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn11.DefaultCellStyle = DataGridViewCellStyle86
        Me.DataGridViewTextBoxColumn11.Frozen = True
        Me.DataGridViewTextBoxColumn11.HeaderText = "Tax Name"
        Me.DataGridViewTextBoxColumn11.MinimumWidth = 50
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        Me.DataGridViewTextBoxColumn11.Width = 70
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.DataPropertyName = "idate"
        DataGridViewCellStyle87.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn12.DefaultCellStyle = DataGridViewCellStyle87
        Me.DataGridViewTextBoxColumn12.FillWeight = 85.0!
        Me.DataGridViewTextBoxColumn12.Frozen = True
        Me.DataGridViewTextBoxColumn12.HeaderText = "Tax On Amt"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.DataPropertyName = "grs"
        DataGridViewCellStyle88.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.DataGridViewTextBoxColumn13.DefaultCellStyle = DataGridViewCellStyle88
        Me.DataGridViewTextBoxColumn13.FillWeight = 90.0!
        Me.DataGridViewTextBoxColumn13.Frozen = True
        Me.DataGridViewTextBoxColumn13.HeaderText = "Tax Amt"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.ReadOnly = True
        '
        'Form3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1290, 717)
        Me.ContextMenuStrip = Me.CntxMenuParameter
        Me.Controls.Add(Me.lblOrderQty)
        Me.Controls.Add(Me.PmsSaleQuantityF2F3)
        Me.Controls.Add(Me.lblPack)
        Me.Controls.Add(Me.lblUnitNo)
        Me.Controls.Add(Me.txtProdPos)
        Me.Controls.Add(Me.lblDrillDown)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.asFrameF2)
        Me.Controls.Add(Me._FLX1_0)
        Me.Controls.Add(Me.pnlSimilarPrd)
        Me.Controls.Add(Me.FLX2)
        Me.Controls.Add(Me.FLX3)
        Me.Controls.Add(Me.pnlMostFreqPrd)
        Me.Controls.Add(Me.pnlFeaturesInfo)
        Me.Controls.Add(Me.txtQuotNoDe)
        Me.Controls.Add(Me.txtQuotNo)
        Me.Controls.Add(Me._FLX1_4)
        Me.Controls.Add(Me._Frame1_3)
        Me.Controls.Add(Me.Text223)
        Me.Controls.Add(Me.Frame7)
        Me.Controls.Add(Me.Text222)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me._txtCommon_6)
        Me.Controls.Add(Me._txtCommon_3)
        Me.Controls.Add(Me._txtCommon_2)
        Me.Controls.Add(Me._txtCommon_1)
        Me.Controls.Add(Me._txtCommon_0)
        Me.Controls.Add(Me.txtRefundAmount)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.Check3)
        Me.Controls.Add(Me.ConvGrid)
        Me.Controls.Add(Me.Combo19)
        Me.Controls.Add(Me.Check2)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame6)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me._FLX1_1)
        Me.Controls.Add(Me._FLX1_2)
        Me.Controls.Add(Me._FLX1_3)
        Me.Controls.Add(Me._FLX1_5)
        Me.Controls.Add(Me.btnExpressPrint)
        Me.Controls.Add(Me.Frame9)
        Me.Controls.Add(Me._FLX1_6)
        Me.Controls.Add(Me._FLX1_7)
        Me.Controls.Add(Me._LabelShow_49)
        Me.Controls.Add(Me._LabelShow_38)
        Me.Controls.Add(Me._LabelShow_39)
        Me.Controls.Add(Me._LabelShow_37)
        Me.Controls.Add(Me._LabelShow_29)
        Me.Controls.Add(Me._LabelShow_27)
        Me.Controls.Add(Me._LabelShow_19)
        Me.Controls.Add(Me.lblPackConversion)
        Me.Controls.Add(Me.Label333)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me._lblCurRate_19)
        Me.Controls.Add(Me.Text224)
        Me.Controls.Add(Me.lblScheme1)
        Me.Controls.Add(Me.Text225)
        Me.Controls.Add(Me.lblGeneralDiscount)
        Me.Controls.Add(Me._LabelShow_0)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.LabelAdj)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.pnlTopInv)
        Me.Controls.Add(Me.pnalTaxClassification)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(1, 40)
        Me.Name = "Form3"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "INV Type"
        CType(Me.FLX3, System.ComponentModel.ISupportInitialize).EndInit()
        Me._Frame1_3.ResumeLayout(False)
        Me._Frame1_3.PerformLayout()
        Me._Frame1_2.ResumeLayout(False)
        Me._Frame1_2.PerformLayout()
        Me.Frame7.ResumeLayout(False)
        Me.Frame7.PerformLayout()
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.asFrameF2.ResumeLayout(False)
        Me.asFrameF2.PerformLayout()
        CType(Me.asGridQtyF2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Picture1.ResumeLayout(False)
        CType(Me.ConvGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame2.ResumeLayout(False)
        Me.Frame6.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Frame5.PerformLayout()
        Me.Frame8.ResumeLayout(False)
        Me.Frame8.PerformLayout()
        Me.pnlLoading.ResumeLayout(False)
        Me.pnlLoading.PerformLayout()
        Me._Frame1_0.ResumeLayout(False)
        Me._Frame1_0.PerformLayout()
        CType(Me.ListGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._FLX1_0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.topInvMenu.ResumeLayout(False)
        CType(Me.FLX2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._FLX1_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._FLX1_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._FLX1_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._FLX1_5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame9.ResumeLayout(False)
        Me.Frame9.PerformLayout()
        CType(Me.ListBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._FLX1_6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._FLX1_7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Command22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLX1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._FLX1_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Frame1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label150, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label72, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label73, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label80, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelShow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Shape6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCurRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPrdName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSalesReturnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTotCases, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCommon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDiscCommon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMaskBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRatelabel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CntxMenuParameter.ResumeLayout(False)
        Me.pnlFeaturesInfo.ResumeLayout(False)
        CType(Me.dgInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTopInv.ResumeLayout(False)
        Me.pnlTopInv.PerformLayout()
        CType(Me.dgTopInv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMostFreqPrd.ResumeLayout(False)
        Me.pnlMostFreqPrd.PerformLayout()
        CType(Me.dgMFP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSimilarPrd.ResumeLayout(False)
        Me.pnlSimilarPrd.PerformLayout()
        CType(Me.dgSimilarPrd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnalTaxClassification.ResumeLayout(False)
        CType(Me.dg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
