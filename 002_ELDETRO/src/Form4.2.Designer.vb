Partial Class Form4
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()

        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Frame2.Controls.Add(Me.Text45)
        Me.Frame2.Controls.Add(Me.Text44)
        Me.Frame2.Controls.Add(Me.Text27)
        Me.Frame2.Controls.Add(Me.Text39)
        Me.Frame2.Controls.Add(Me.Text12)
        Me.Frame2.Controls.Add(Me.Text15)
        Me.Frame2.Controls.Add(Me.Text20)
        Me.Frame2.Controls.Add(Me.Text21)
        Me.Frame2.Controls.Add(Me.Text22)
        Me.Frame2.Controls.Add(Me.Text23)
        Me.Frame2.Controls.Add(Me.Text24)
        Me.Frame2.Controls.Add(Me.Text25)
        Me.Frame2.Controls.Add(Me.Text26)
        Me.Frame2.Controls.Add(Me.Text28)
        Me.Frame2.Controls.Add(Me.MaskEdBox1)
        Me.Frame2.Controls.Add(Me.Text29)
        Me.Frame2.Controls.Add(Me.LblToutTax)
        Me.Frame2.Controls.Add(Me.LblSaleTax)
        Me.Frame2.Controls.Add(Me.Label71)
        Me.Frame2.Controls.Add(Me.Label67)
        Me.Frame2.Controls.Add(Me.Label50)
        Me.Frame2.Controls.Add(Me.Label45)
        Me.Frame2.Controls.Add(Me.Label20)
        Me.Frame2.Controls.Add(Me.Label26)
        Me.Frame2.Controls.Add(Me.Label27)
        Me.Frame2.Controls.Add(Me.Label28)
        Me.Frame2.Controls.Add(Me.Label29)
        Me.Frame2.Controls.Add(Me.Label30)
        Me.Frame2.Controls.Add(Me.Label31)
        Me.Frame2.Controls.Add(Me.Label32)
        Me.Frame2.Controls.Add(Me.Label33)
        Me.Frame2.Controls.Add(Me.Label34)
        Me.Frame2.Controls.Add(Me.Label35)
        Me.Frame2.Controls.Add(Me.Label36)
        Me.Frame2.Controls.Add(Me.Label51)
        Me.Frame2.Controls.Add(Me.List2)
        Me.Frame2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.Location = New System.Drawing.Point(10, 334)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(903, 230)
        Me.Frame2.TabIndex = 5
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Opening Stock"
        Me.Frame2.Visible = False
        '
        'Command3
        '
        Me.Command3.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(24, Byte), Integer), CType(CType(24, Byte), Integer))
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Location = New System.Drawing.Point(868, 39)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(33, 23)
        Me.Command3.TabIndex = 272
        Me.Command3.Text = "&Ok"
        Me.Command3.UseVisualStyleBackColor = False
        '
        'TxtEditable
        '
        Me.TxtEditable.AcceptsReturn = True
        Me.TxtEditable.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtEditable.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtEditable.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtEditable.Location = New System.Drawing.Point(618, 16)
        Me.TxtEditable.MaxLength = 20
        Me.TxtEditable.Name = "TxtEditable"
        Me.TxtEditable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtEditable.Size = New System.Drawing.Size(38, 22)
        Me.TxtEditable.TabIndex = 270
        Me.TxtEditable.Visible = False
        '
        'TxtGridIndex
        '
        Me.TxtGridIndex.Location = New System.Drawing.Point(162, 41)
        Me.TxtGridIndex.Name = "TxtGridIndex"
        Me.TxtGridIndex.Size = New System.Drawing.Size(44, 22)
        Me.TxtGridIndex.TabIndex = 265
        Me.TxtGridIndex.Visible = False
        '
        'txtGodown
        '
        Me.txtGodown.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtGodown.Location = New System.Drawing.Point(275, 196)
        Me.txtGodown.Name = "txtGodown"
        Me.txtGodown.Size = New System.Drawing.Size(59, 22)
        Me.txtGodown.TabIndex = 247
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.ColumnHeadersHeight = 22
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Batch, Me.ExpDate, Me.OpQty, Me.OpFree, Me.CurQty, Me.Mrp, Me.SaleRt, Me.TradeRt, Me.InstRt, Me.PurRt, Me.SaleTax, Me.ToutTax, Me.Scheme, Me.Discount, Me.GodownName, Me.EntDate, Me.Excise, Me.mfgdate, Me.NetRate})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Lime
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView1.EnableHeadersVisualStyles = False
        Me.DataGridView1.GridColor = System.Drawing.Color.Black
        Me.DataGridView1.Location = New System.Drawing.Point(2, 65)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridView1.Size = New System.Drawing.Size(897, 128)
        Me.DataGridView1.TabIndex = 271
        '
        'Batch
        '
        Me.Batch.HeaderText = "Code"
        Me.Batch.Name = "Batch"
        Me.Batch.Width = 71
        '
        'ExpDate
        '
        Me.ExpDate.HeaderText = "Exp.Date"
        Me.ExpDate.Name = "ExpDate"
        Me.ExpDate.Width = 67
        '
        'OpQty
        '
        Me.OpQty.HeaderText = "Op.Qty"
        Me.OpQty.Name = "OpQty"
        Me.OpQty.Width = 62
        '
        'OpFree
        '
        Me.OpFree.HeaderText = "OP.Free"
        Me.OpFree.Name = "OpFree"
        Me.OpFree.Width = 55
        '
        'CurQty
        '
        Me.CurQty.HeaderText = "Cur. Qty"
        Me.CurQty.Name = "CurQty"
        Me.CurQty.Width = 58
        '
        'Mrp
        '
        Me.Mrp.HeaderText = "M.R.P"
        Me.Mrp.Name = "Mrp"
        Me.Mrp.Width = 61
        '
        'SaleRt
        '
        Me.SaleRt.HeaderText = "Sale Rt."
        Me.SaleRt.Name = "SaleRt"
        Me.SaleRt.Width = 59
        '
        'TradeRt
        '
        Me.TradeRt.HeaderText = "Trade Rt."
        Me.TradeRt.Name = "TradeRt"
        Me.TradeRt.Width = 65
        '
        'InstRt
        '
        Me.InstRt.HeaderText = "Inst. Rt."
        Me.InstRt.Name = "InstRt"
        Me.InstRt.Width = 57
        '
        'PurRt
        '
        Me.PurRt.HeaderText = "Pur. Rt."
        Me.PurRt.Name = "PurRt"
        Me.PurRt.Width = 59
        '
        'SaleTax
        '
        Me.SaleTax.HeaderText = "Sale Tax"
        Me.SaleTax.Name = "SaleTax"
        Me.SaleTax.Width = 65
        '
        'ToutTax
        '
        Me.ToutTax.HeaderText = "Tout Tax"
        Me.ToutTax.Name = "ToutTax"
        Me.ToutTax.Width = 65
        '
        'Scheme
        '
        Me.Scheme.HeaderText = "Scheme"
        Me.Scheme.Name = "Scheme"
        Me.Scheme.Width = 60
        '
        'Discount
        '
        Me.Discount.HeaderText = "Discount"
        Me.Discount.Name = "Discount"
        Me.Discount.Width = 60
        '
        'GodownName
        '
        Me.GodownName.HeaderText = "Godown Name"
        Me.GodownName.Name = "GodownName"
        Me.GodownName.Width = 60
        '
        'EntDate
        '
        Me.EntDate.HeaderText = "Ent Date"
        Me.EntDate.Name = "EntDate"
        Me.EntDate.Width = 70
        '
        'Excise
        '
        Me.Excise.HeaderText = "Excise"
        Me.Excise.Name = "Excise"
        Me.Excise.Width = 50
        '
        'mfgdate
        '
        Me.mfgdate.HeaderText = "Mfg Date"
        Me.mfgdate.Name = "mfgdate"
        Me.mfgdate.Width = 70
        '
        'NetRate
        '
        Me.NetRate.HeaderText = "Net Rate"
        Me.NetRate.Name = "NetRate"
        Me.NetRate.Width = 65
        '
        'CmbToutTax
        '
        Me.CmbToutTax.BackColor = System.Drawing.SystemColors.Window
        Me.CmbToutTax.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbToutTax.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CmbToutTax.Location = New System.Drawing.Point(682, 41)
        Me.CmbToutTax.Name = "CmbToutTax"
        Me.CmbToutTax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbToutTax.Size = New System.Drawing.Size(65, 24)
        Me.CmbToutTax.Sorted = True
        Me.CmbToutTax.TabIndex = 242
        '
        'CmbSaLeTax
        '
        Me.CmbSaLeTax.BackColor = System.Drawing.SystemColors.Window
        Me.CmbSaLeTax.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbSaLeTax.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CmbSaLeTax.Location = New System.Drawing.Point(618, 41)
        Me.CmbSaLeTax.Name = "CmbSaLeTax"
        Me.CmbSaLeTax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbSaLeTax.Size = New System.Drawing.Size(64, 24)
        Me.CmbSaLeTax.Sorted = True
        Me.CmbSaLeTax.TabIndex = 241
        '
        'Command16
        '
        Me.Command16.BackColor = System.Drawing.Color.Lime
        Me.Command16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command16.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command16.Font = New System.Drawing.Font("Webdings", 9.0!)
        Me.Command16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command16.Location = New System.Drawing.Point(335, 196)
        Me.Command16.Name = "Command16"
        Me.Command16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command16.Size = New System.Drawing.Size(18, 22)
        Me.Command16.TabIndex = 267
        Me.Command16.TabStop = False
        Me.Command16.Text = "2"
        Me.Command16.UseVisualStyleBackColor = False
        '
        'Text45
        '
        Me.Text45.AcceptsReturn = True
        Me.Text45.BackColor = System.Drawing.SystemColors.Window
        Me.Text45.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text45.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text45.Location = New System.Drawing.Point(808, 41)
        Me.Text45.MaxLength = 10
        Me.Text45.Name = "Text45"
        Me.Text45.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text45.Size = New System.Drawing.Size(59, 22)
        Me.Text45.TabIndex = 244
        Me.Text45.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Text44
        '
        Me.Text44.AcceptsReturn = True
        Me.Text44.BackColor = System.Drawing.SystemColors.Window
        Me.Text44.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text44.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text44.Location = New System.Drawing.Point(747, 41)
        Me.Text44.MaxLength = 15
        Me.Text44.Name = "Text44"
        Me.Text44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text44.Size = New System.Drawing.Size(61, 22)
        Me.Text44.TabIndex = 243
        Me.Text44.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Text27
        '
        Me.Text27.AllowPromptAsInput = False
        Me.Text27.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text27.Location = New System.Drawing.Point(73, 41)
        Me.Text27.Mask = "##/####"
        Me.Text27.Name = "Text27"
        Me.Text27.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.Text27.Size = New System.Drawing.Size(73, 22)
        Me.Text27.TabIndex = 232
        '
        'Text39
        '
        Me.Text39.AcceptsReturn = True
        Me.Text39.BackColor = System.Drawing.SystemColors.Window
        Me.Text39.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text39.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text39.Location = New System.Drawing.Point(257, 41)
        Me.Text39.MaxLength = 10
        Me.Text39.Name = "Text39"
        Me.Text39.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text39.Size = New System.Drawing.Size(59, 22)
        Me.Text39.TabIndex = 235
        Me.Text39.TabStop = False
        Me.Text39.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Text12
        '
        Me.Text12.AcceptsReturn = True
        Me.Text12.BackColor = System.Drawing.SystemColors.Window
        Me.Text12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text12.Location = New System.Drawing.Point(1, 41)
        Me.Text12.MaxLength = 20
        Me.Text12.Name = "Text12"
        Me.Text12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text12.Size = New System.Drawing.Size(73, 22)
        Me.Text12.TabIndex = 231
        '
        'Text15
        '
        Me.Text15.AcceptsReturn = True
        Me.Text15.BackColor = System.Drawing.SystemColors.Window
        Me.Text15.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text15.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text15.Location = New System.Drawing.Point(145, 41)
        Me.Text15.MaxLength = 10
        Me.Text15.Name = "Text15"
        Me.Text15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text15.Size = New System.Drawing.Size(57, 22)
        Me.Text15.TabIndex = 233
        Me.Text15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Text20
        '
        Me.Text20.AcceptsReturn = True
        Me.Text20.BackColor = System.Drawing.SystemColors.Window
        Me.Text20.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text20.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text20.Location = New System.Drawing.Point(559, 41)
        Me.Text20.MaxLength = 10
        Me.Text20.Name = "Text20"
        Me.Text20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text20.Size = New System.Drawing.Size(59, 22)
        Me.Text20.TabIndex = 240
        Me.Text20.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Text21
        '
        Me.Text21.AcceptsReturn = True
        Me.Text21.BackColor = System.Drawing.SystemColors.Window
        Me.Text21.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text21.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text21.Location = New System.Drawing.Point(377, 41)
        Me.Text21.MaxLength = 10
        Me.Text21.Name = "Text21"
        Me.Text21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text21.Size = New System.Drawing.Size(59, 22)
        Me.Text21.TabIndex = 237
        Me.Text21.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Text22
        '
        Me.Text22.AcceptsReturn = True
        Me.Text22.BackColor = System.Drawing.SystemColors.Window
        Me.Text22.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text22.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text22.Location = New System.Drawing.Point(156, 196)
        Me.Text22.MaxLength = 100
        Me.Text22.Name = "Text22"
        Me.Text22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text22.Size = New System.Drawing.Size(59, 22)
        Me.Text22.TabIndex = 246
        '
        'Text23
        '
        Me.Text23.AcceptsReturn = True
        Me.Text23.BackColor = System.Drawing.SystemColors.Window
        Me.Text23.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text23.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text23.Location = New System.Drawing.Point(316, 41)
        Me.Text23.MaxLength = 10
        Me.Text23.Name = "Text23"
        Me.Text23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text23.Size = New System.Drawing.Size(61, 22)
        Me.Text23.TabIndex = 236
        Me.Text23.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Text24
        '
        Me.Text24.AcceptsReturn = True
        Me.Text24.BackColor = System.Drawing.SystemColors.Window
        Me.Text24.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text24.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text24.Location = New System.Drawing.Point(202, 41)
        Me.Text24.MaxLength = 10
        Me.Text24.Name = "Text24"
        Me.Text24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text24.Size = New System.Drawing.Size(55, 22)
        Me.Text24.TabIndex = 234
        Me.Text24.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Text25
        '
        Me.Text25.AcceptsReturn = True
        Me.Text25.BackColor = System.Drawing.SystemColors.Window
        Me.Text25.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text25.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text25.Location = New System.Drawing.Point(47, 196)
        Me.Text25.MaxLength = 10
        Me.Text25.Name = "Text25"
        Me.Text25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text25.Size = New System.Drawing.Size(59, 22)
        Me.Text25.TabIndex = 245
        Me.Text25.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Text26
        '
        Me.Text26.AcceptsReturn = True
        Me.Text26.BackColor = System.Drawing.SystemColors.Window
        Me.Text26.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text26.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text26.Location = New System.Drawing.Point(501, 41)
        Me.Text26.MaxLength = 10
        Me.Text26.Name = "Text26"
        Me.Text26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text26.Size = New System.Drawing.Size(58, 22)
        Me.Text26.TabIndex = 239
        Me.Text26.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Text28
        '
        Me.Text28.AcceptsReturn = True
        Me.Text28.BackColor = System.Drawing.SystemColors.Window
        Me.Text28.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text28.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text28.Location = New System.Drawing.Point(436, 41)
        Me.Text28.MaxLength = 10
        Me.Text28.Name = "Text28"
        Me.Text28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text28.Size = New System.Drawing.Size(65, 22)
        Me.Text28.TabIndex = 238
        Me.Text28.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MaskEdBox1
        '
        Me.MaskEdBox1.AllowPromptAsInput = False
        Me.MaskEdBox1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskEdBox1.Location = New System.Drawing.Point(403, 196)
        Me.MaskEdBox1.Mask = "##/####"
        Me.MaskEdBox1.Name = "MaskEdBox1"
        Me.MaskEdBox1.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskEdBox1.Size = New System.Drawing.Size(71, 20)
        Me.MaskEdBox1.TabIndex = 248
        '
        'Text29
        '
        Me.Text29.AllowPromptAsInput = False
        Me.Text29.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text29.Location = New System.Drawing.Point(516, 196)
        Me.Text29.Mask = "##/##/####"
        Me.Text29.Name = "Text29"
        Me.Text29.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.Text29.Size = New System.Drawing.Size(71, 20)
        Me.Text29.TabIndex = 249
        '
        'LblToutTax
        '
        Me.LblToutTax.AutoSize = True
        Me.LblToutTax.BackColor = System.Drawing.Color.Transparent
        Me.LblToutTax.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblToutTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblToutTax.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblToutTax.Location = New System.Drawing.Point(684, 21)
        Me.LblToutTax.Name = "LblToutTax"
        Me.LblToutTax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblToutTax.Size = New System.Drawing.Size(61, 16)
        Me.LblToutTax.TabIndex = 269
        Me.LblToutTax.Text = "Tout Tax"
        Me.LblToutTax.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LblSaleTax
        '
        Me.LblSaleTax.AutoSize = True
        Me.LblSaleTax.BackColor = System.Drawing.Color.Transparent
        Me.LblSaleTax.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblSaleTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSaleTax.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblSaleTax.Location = New System.Drawing.Point(618, 21)
        Me.LblSaleTax.Name = "LblSaleTax"
        Me.LblSaleTax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblSaleTax.Size = New System.Drawing.Size(62, 16)
        Me.LblSaleTax.TabIndex = 268
        Me.LblSaleTax.Text = "Sale Tax"
        Me.LblSaleTax.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.BackColor = System.Drawing.Color.Transparent
        Me.Label71.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label71.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label71.Location = New System.Drawing.Point(356, 196)
        Me.Label71.Name = "Label71"
        Me.Label71.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label71.Size = New System.Drawing.Size(46, 16)
        Me.Label71.TabIndex = 266
        Me.Label71.Text = "Mfg Dt"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.BackColor = System.Drawing.Color.Transparent
        Me.Label67.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label67.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label67.Location = New System.Drawing.Point(218, 196)
        Me.Label67.Name = "Label67"
        Me.Label67.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label67.Size = New System.Drawing.Size(58, 16)
        Me.Label67.TabIndex = 265
        Me.Label67.Text = "Godown"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label50.Location = New System.Drawing.Point(812, 21)
        Me.Label50.Name = "Label50"
        Me.Label50.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label50.Size = New System.Drawing.Size(43, 16)
        Me.Label50.TabIndex = 263
        Me.Label50.Text = "Dis.%"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.BackColor = System.Drawing.Color.Transparent
        Me.Label45.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label45.Location = New System.Drawing.Point(258, 22)
        Me.Label45.Name = "Label45"
        Me.Label45.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label45.Size = New System.Drawing.Size(57, 16)
        Me.Label45.TabIndex = 262
        Me.Label45.Text = "Cur. Qty."
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(1, 22)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(66, 16)
        Me.Label20.TabIndex = 261
        Me.Label20.Text = "Batch No."
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label26.Location = New System.Drawing.Point(139, 22)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(55, 16)
        Me.Label26.TabIndex = 260
        Me.Label26.Text = "Op. Qty."
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(559, 21)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(50, 16)
        Me.Label27.TabIndex = 259
        Me.Label27.Text = "Pur. Rt."
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label28.Location = New System.Drawing.Point(377, 22)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(55, 16)
        Me.Label28.TabIndex = 258
        Me.Label28.Text = "Sale Rt."
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.Location = New System.Drawing.Point(110, 196)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label29.Size = New System.Drawing.Size(48, 16)
        Me.Label29.TabIndex = 257
        Me.Label29.Text = "Net Rt."
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label30.Location = New System.Drawing.Point(317, 22)
        Me.Label30.Name = "Label30"
        Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label30.Size = New System.Drawing.Size(47, 16)
        Me.Label30.TabIndex = 256
        Me.Label30.Text = "M.R.P."
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label31.Location = New System.Drawing.Point(198, 22)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label31.Size = New System.Drawing.Size(57, 16)
        Me.Label31.TabIndex = 255
        Me.Label31.Text = "Op.Free"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label32.Location = New System.Drawing.Point(1, 196)
        Me.Label32.Name = "Label32"
        Me.Label32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label32.Size = New System.Drawing.Size(48, 16)
        Me.Label32.TabIndex = 254
        Me.Label32.Text = "Excise"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label33.Location = New System.Drawing.Point(501, 22)
        Me.Label33.Name = "Label33"
        Me.Label33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label33.Size = New System.Drawing.Size(50, 16)
        Me.Label33.TabIndex = 253
        Me.Label33.Text = "Inst. Rt."
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label34.Location = New System.Drawing.Point(66, 22)
        Me.Label34.Name = "Label34"
        Me.Label34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label34.Size = New System.Drawing.Size(66, 16)
        Me.Label34.TabIndex = 252
        Me.Label34.Text = "Exp. Date"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label35.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label35.Location = New System.Drawing.Point(434, 22)
        Me.Label35.Name = "Label35"
        Me.Label35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label35.Size = New System.Drawing.Size(64, 16)
        Me.Label35.TabIndex = 251
        Me.Label35.Text = "Trade Rt."
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label36.Location = New System.Drawing.Point(477, 196)
        Me.Label36.Name = "Label36"
        Me.Label36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label36.Size = New System.Drawing.Size(42, 16)
        Me.Label36.TabIndex = 250
        Me.Label36.Text = "St. Dt."
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.BackColor = System.Drawing.Color.Transparent
        Me.Label51.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label51.Location = New System.Drawing.Point(748, 21)
        Me.Label51.Name = "Label51"
        Me.Label51.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label51.Size = New System.Drawing.Size(58, 16)
        Me.Label51.TabIndex = 264
        Me.Label51.Text = "Scheme"
        '
        'List2
        '
        Me.List2.BackColor = System.Drawing.SystemColors.Window
        Me.List2.Cursor = System.Windows.Forms.Cursors.Default
        Me.List2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List2.ItemHeight = 16
        Me.List2.Location = New System.Drawing.Point(1, 41)
        Me.List2.Name = "List2"
        Me.List2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List2.Size = New System.Drawing.Size(64, 100)
        Me.List2.TabIndex = 273
        Me.List2.TabStop = False
        '
        'TxtRemoveFileName
        '
        Me.TxtRemoveFileName.AcceptsReturn = True
        Me.TxtRemoveFileName.BackColor = System.Drawing.SystemColors.Window
        Me.TxtRemoveFileName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtRemoveFileName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtRemoveFileName.Location = New System.Drawing.Point(46, 630)
        Me.TxtRemoveFileName.MaxLength = 0
        Me.TxtRemoveFileName.Name = "TxtRemoveFileName"
        Me.TxtRemoveFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtRemoveFileName.Size = New System.Drawing.Size(230, 20)
        Me.TxtRemoveFileName.TabIndex = 232
        Me.TxtRemoveFileName.TabStop = False
        Me.TxtRemoveFileName.Visible = False
        '
        'Text53
        '
        Me.Text53.AcceptsReturn = True
        Me.Text53.BackColor = System.Drawing.SystemColors.Window
        Me.Text53.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text53.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text53.Location = New System.Drawing.Point(46, 618)
        Me.Text53.MaxLength = 0
        Me.Text53.Name = "Text53"
        Me.Text53.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text53.Size = New System.Drawing.Size(230, 20)
        Me.Text53.TabIndex = 231
        Me.Text53.TabStop = False
        Me.Text53.Visible = False
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.Frame5.CausesValidation = False
        Me.Frame5.Controls.Add(Me.BtnDelete)
        Me.Frame5.Controls.Add(Me.Command1)
        Me.Frame5.Controls.Add(Me.Command2)
        Me.Frame5.Controls.Add(Me.Button1)
        Me.Frame5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(703, 567)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(211, 56)
        Me.Frame5.TabIndex = 229
        '
        'BtnDelete
        '
        Me.BtnDelete.BackColor = System.Drawing.Color.Lime
        Me.BtnDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnDelete.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtnDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnDelete.Location = New System.Drawing.Point(74, 18)
        Me.BtnDelete.Name = "BtnDelete"
        Me.BtnDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnDelete.Size = New System.Drawing.Size(64, 24)
        Me.BtnDelete.TabIndex = 65
        Me.BtnDelete.Text = "&Delete"
        Me.BtnDelete.UseVisualStyleBackColor = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.Color.Lime
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(8, 18)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(64, 24)
        Me.Command1.TabIndex = 63
        Me.Command1.Text = "&Accept"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.Color.Lime
        Me.Command2.CausesValidation = False
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(142, 18)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(64, 24)
        Me.Command2.TabIndex = 64
        Me.Command2.Text = "&Close"
        Me.Command2.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Lime
        Me.Button1.CausesValidation = False
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button1.Location = New System.Drawing.Point(142, 18)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(64, 21)
        Me.Button1.TabIndex = 245
        Me.Button1.Text = "&Reject"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Label72
        '
        Me.Label72.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label72.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label72.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.ForeColor = System.Drawing.Color.Black
        Me.Label72.Location = New System.Drawing.Point(9, 567)
        Me.Label72.Name = "Label72"
        Me.Label72.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label72.Size = New System.Drawing.Size(257, 41)
        Me.Label72.TabIndex = 230
        Me.Label72.Text = "If no scheme given while making the product and free quantity found then the sch" & _
    "me will be made using entered Op.Qty and Op.Free."
        '
        'Check1
        '
        Me.Check1.BackColor = System.Drawing.Color.Transparent
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Check1.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.Location = New System.Drawing.Point(11, 315)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(158, 19)
        Me.Check1.TabIndex = 233
        Me.Check1.Text = "Product Wise Opening Stock"
        Me.Check1.UseVisualStyleBackColor = False
        '
        'Frame8
        '
        Me.Frame8.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.Frame8.Controls.Add(Me.Text50)
        Me.Frame8.Controls.Add(Me.Combo10)
        Me.Frame8.Controls.Add(Me.Combo8)
        Me.Frame8.Controls.Add(Me.Combo9)
        Me.Frame8.Controls.Add(Me.Text49)
        Me.Frame8.Controls.Add(Me.Text48)
        Me.Frame8.Controls.Add(Me.Combo12)
        Me.Frame8.Controls.Add(Me.Combo13)
        Me.Frame8.Controls.Add(Me._Label56_4)
        Me.Frame8.Controls.Add(Me._Label56_3)
        Me.Frame8.Controls.Add(Me._Label56_2)
        Me.Frame8.Controls.Add(Me._Label56_0)
        Me.Frame8.Controls.Add(Me._Label56_1)
        Me.Frame8.Controls.Add(Me.Label79)
        Me.Frame8.Controls.Add(Me.Label81)
        Me.Frame8.Controls.Add(Me.Label83)
        Me.Frame8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame8.Location = New System.Drawing.Point(494, 678)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame8.Size = New System.Drawing.Size(666, 57)
        Me.Frame8.TabIndex = 238
        Me.Frame8.Visible = False
        '
        'Text50
        '
        Me.Text50.AcceptsReturn = True
        Me.Text50.BackColor = System.Drawing.SystemColors.Window
        Me.Text50.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text50.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text50.Location = New System.Drawing.Point(168, -43)
        Me.Text50.MaxLength = 40
        Me.Text50.Name = "Text50"
        Me.Text50.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text50.Size = New System.Drawing.Size(169, 20)
        Me.Text50.TabIndex = 117
        '
        'Combo10
        '
        Me.Combo10.BackColor = System.Drawing.SystemColors.Window
        Me.Combo10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo10.Location = New System.Drawing.Point(168, -20)
        Me.Combo10.Name = "Combo10"
        Me.Combo10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo10.Size = New System.Drawing.Size(169, 22)
        Me.Combo10.Sorted = True
        Me.Combo10.TabIndex = 116
        '
        'Combo8
        '
        Me.Combo8.BackColor = System.Drawing.SystemColors.Window
        Me.Combo8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo8.Location = New System.Drawing.Point(84, 0)
        Me.Combo8.Name = "Combo8"
        Me.Combo8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo8.Size = New System.Drawing.Size(127, 22)
        Me.Combo8.Sorted = True
        Me.Combo8.TabIndex = 110
        Me.Combo8.Text = "  "
        '
        'Combo9
        '
        Me.Combo9.BackColor = System.Drawing.SystemColors.Window
        Me.Combo9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo9.Location = New System.Drawing.Point(270, 0)
        Me.Combo9.Name = "Combo9"
        Me.Combo9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo9.Size = New System.Drawing.Size(155, 22)
        Me.Combo9.Sorted = True
        Me.Combo9.TabIndex = 111
        '
        'Text49
        '
        Me.Text49.AcceptsReturn = True
        Me.Text49.BackColor = System.Drawing.SystemColors.Window
        Me.Text49.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text49.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text49.Location = New System.Drawing.Point(491, 0)
        Me.Text49.MaxLength = 30
        Me.Text49.Name = "Text49"
        Me.Text49.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text49.Size = New System.Drawing.Size(169, 20)
        Me.Text49.TabIndex = 112
        '
        'Text48
        '
        Me.Text48.AcceptsReturn = True
        Me.Text48.BackColor = System.Drawing.SystemColors.Window
        Me.Text48.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text48.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text48.Location = New System.Drawing.Point(84, 28)
        Me.Text48.MaxLength = 5
        Me.Text48.Name = "Text48"
        Me.Text48.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text48.Size = New System.Drawing.Size(36, 20)
        Me.Text48.TabIndex = 113
        '
        'Combo12
        '
        Me.Combo12.BackColor = System.Drawing.SystemColors.Window
        Me.Combo12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo12.Location = New System.Drawing.Point(273, 28)
        Me.Combo12.Name = "Combo12"
        Me.Combo12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo12.Size = New System.Drawing.Size(85, 22)
        Me.Combo12.Sorted = True
        Me.Combo12.TabIndex = 114
        '
        'Combo13
        '
        Me.Combo13.BackColor = System.Drawing.SystemColors.Window
        Me.Combo13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo13.Location = New System.Drawing.Point(491, 20)
        Me.Combo13.Name = "Combo13"
        Me.Combo13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo13.Size = New System.Drawing.Size(85, 22)
        Me.Combo13.Sorted = True
        Me.Combo13.TabIndex = 115
        '
        '_Label56_4
        '
        Me._Label56_4.BackColor = System.Drawing.Color.Transparent
        Me._Label56_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label56_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label56_4.Location = New System.Drawing.Point(428, 0)
        Me._Label56_4.Name = "_Label56_4"
        Me._Label56_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label56_4.Size = New System.Drawing.Size(78, 15)
        Me._Label56_4.TabIndex = 257
        Me._Label56_4.Text = "Mfg. By."
        '
        '_Label56_3
        '
        Me._Label56_3.BackColor = System.Drawing.Color.Transparent
        Me._Label56_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label56_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label56_3.Location = New System.Drawing.Point(189, 28)
        Me._Label56_3.Name = "_Label56_3"
        Me._Label56_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label56_3.Size = New System.Drawing.Size(78, 15)
        Me._Label56_3.TabIndex = 251
        Me._Label56_3.Text = "Purchase Tax"
        '
        '_Label56_2
        '
        Me._Label56_2.BackColor = System.Drawing.Color.Transparent
        Me._Label56_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label56_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label56_2.Location = New System.Drawing.Point(210, 0)
        Me._Label56_2.Name = "_Label56_2"
        Me._Label56_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label56_2.Size = New System.Drawing.Size(78, 15)
        Me._Label56_2.TabIndex = 250
        Me._Label56_2.Text = "Company"
        '
        '_Label56_0
        '
        Me._Label56_0.BackColor = System.Drawing.Color.Transparent
        Me._Label56_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label56_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label56_0.Location = New System.Drawing.Point(8, 28)
        Me._Label56_0.Name = "_Label56_0"
        Me._Label56_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label56_0.Size = New System.Drawing.Size(78, 15)
        Me._Label56_0.TabIndex = 249
        Me._Label56_0.Text = "Purchase Dis. %"
        '
        '_Label56_1
        '
        Me._Label56_1.BackColor = System.Drawing.Color.Transparent
        Me._Label56_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label56_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label56_1.Location = New System.Drawing.Point(8, 0)
        Me._Label56_1.Name = "_Label56_1"
        Me._Label56_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label56_1.Size = New System.Drawing.Size(78, 15)
        Me._Label56_1.TabIndex = 248
        Me._Label56_1.Text = "Group Name"
        '
        'Label79
        '
        Me.Label79.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label79.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label79.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label79.Location = New System.Drawing.Point(92, -43)
        Me.Label79.Name = "Label79"
        Me.Label79.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label79.Size = New System.Drawing.Size(71, 15)
        Me.Label79.TabIndex = 120
        Me.Label79.Text = "Product Name"
        '
        'Label81
        '
        Me.Label81.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label81.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label81.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label81.Location = New System.Drawing.Point(92, -20)
        Me.Label81.Name = "Label81"
        Me.Label81.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label81.Size = New System.Drawing.Size(57, 15)
        Me.Label81.TabIndex = 119
        Me.Label81.Text = "Company"
        Me.Label81.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label83
        '
        Me.Label83.BackColor = System.Drawing.Color.Transparent
        Me.Label83.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label83.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label83.Location = New System.Drawing.Point(428, 20)
        Me.Label83.Name = "Label83"
        Me.Label83.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label83.Size = New System.Drawing.Size(57, 15)
        Me.Label83.TabIndex = 118
        Me.Label83.Text = "Sales Tax"
        '
        'dg
        '
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.dg.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dg.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.dg.ColumnHeadersHeight = 22
        Me.dg.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dg.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3})
        Me.dg.GridColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.dg.Location = New System.Drawing.Point(928, 74)
        Me.dg.Name = "dg"

    End Sub

End Class
