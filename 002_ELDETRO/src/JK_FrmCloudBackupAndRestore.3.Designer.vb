Partial Class JK_FrmCloudBackupAndRestore
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(JK_FrmCloudBackupAndRestore))
        Me.lblSpaceUsed.BackColor = System.Drawing.Color.Transparent
        Me.lblSpaceUsed.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpaceUsed.ForeColor = System.Drawing.Color.Transparent
        Me.lblSpaceUsed.Location = New System.Drawing.Point(149, 48)
        Me.lblSpaceUsed.Name = "lblSpaceUsed"
        Me.lblSpaceUsed.Size = New System.Drawing.Size(71, 19)
        Me.lblSpaceUsed.TabIndex = 7
        Me.lblSpaceUsed.Text = "0000"
        Me.lblSpaceUsed.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSpaceAlloted
        '
        Me.lblSpaceAlloted.BackColor = System.Drawing.Color.Transparent
        Me.lblSpaceAlloted.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpaceAlloted.ForeColor = System.Drawing.Color.Transparent
        Me.lblSpaceAlloted.Location = New System.Drawing.Point(149, 27)
        Me.lblSpaceAlloted.Name = "lblSpaceAlloted"
        Me.lblSpaceAlloted.Size = New System.Drawing.Size(71, 19)
        Me.lblSpaceAlloted.TabIndex = 7
        Me.lblSpaceAlloted.Text = "0000"
        Me.lblSpaceAlloted.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Transparent
        Me.Label26.Location = New System.Drawing.Point(5, 27)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(58, 20)
        Me.Label26.TabIndex = 7
        Me.Label26.Text = "Alloted"
        '
        'pnlAlert
        '
        Me.pnlAlert.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlAlert.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAlert.Controls.Add(Me.PictureBox1)
        Me.pnlAlert.Controls.Add(Me.Label5)
        Me.pnlAlert.Controls.Add(Me.Label12)
        Me.pnlAlert.Controls.Add(Me.Label13)
        Me.pnlAlert.Controls.Add(Me.Label6)
        Me.pnlAlert.Controls.Add(Me.Label11)
        Me.pnlAlert.Controls.Add(Me.Label7)
        Me.pnlAlert.Controls.Add(Me.Label10)
        Me.pnlAlert.Controls.Add(Me.Label8)
        Me.pnlAlert.Controls.Add(Me.Label9)
        Me.pnlAlert.Location = New System.Drawing.Point(260, 87)
        Me.pnlAlert.Name = "pnlAlert"
        Me.pnlAlert.Size = New System.Drawing.Size(345, 88)
        Me.pnlAlert.TabIndex = 9
        Me.pnlAlert.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Image = Global.ELDETRO.My.Resources.Resources.pcsdelete
        Me.PictureBox1.Location = New System.Drawing.Point(325, 5)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(15, 16)
        Me.PictureBox1.TabIndex = 8
        Me.PictureBox1.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(20, 32)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 19)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Total Files:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(184, 54)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(91, 19)
        Me.Label12.TabIndex = 7
        Me.Label12.Text = "Total Failed:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label13.Location = New System.Drawing.Point(20, 6)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(194, 19)
        Me.Label13.TabIndex = 7
        Me.Label13.Text = "PMS Cloude Upload Details"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label6.Location = New System.Drawing.Point(137, 34)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(17, 19)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "0"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(22, 54)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(117, 19)
        Me.Label11.TabIndex = 7
        Me.Label11.Text = "Total Uploaded:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label7.Location = New System.Drawing.Point(137, 54)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(17, 19)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "0"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(184, 32)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(104, 19)
        Me.Label10.TabIndex = 7
        Me.Label10.Text = "Total Ignored:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label8.Location = New System.Drawing.Point(309, 32)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(17, 19)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "0"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label9.Location = New System.Drawing.Point(309, 54)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(17, 19)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "0"
        '
        'dg
        '
        Me.dg.AllowUserToAddRows = False
        Me.dg.AllowUserToResizeRows = False
        Me.dg.BackgroundColor = System.Drawing.Color.White
        Me.dg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dg.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.dg.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle25.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle25.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle25.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle25.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle25.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dg.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle25
        Me.dg.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column6, Me.Column5, Me.Column7, Me.Column12, Me.Column13})
        Me.dg.Cursor = System.Windows.Forms.Cursors.Hand
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle26.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle26.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle26.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle26.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle26.SelectionForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle26.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dg.DefaultCellStyle = DataGridViewCellStyle26
        Me.dg.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dg.EnableHeadersVisualStyles = False
        Me.dg.GridColor = System.Drawing.SystemColors.ControlLight
        Me.dg.Location = New System.Drawing.Point(0, 0)
        Me.dg.Name = "dg"
        Me.dg.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle27.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle27.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle27.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle27.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle27.SelectionForeColor = System.Drawing.SystemColors.GradientActiveCaption
        DataGridViewCellStyle27.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dg.RowHeadersDefaultCellStyle = DataGridViewCellStyle27
        Me.dg.RowHeadersVisible = False
        Me.dg.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dg.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.dg.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dg.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Blue
        Me.dg.RowTemplate.Height = 31
        Me.dg.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dg.Size = New System.Drawing.Size(942, 272)
        Me.dg.TabIndex = 2
        '
        'Column1
        '
        Me.Column1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Column1.Frozen = True
        Me.Column1.HeaderText = ""
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 25
        '
        'Column2
        '
        Me.Column2.HeaderText = "Database For"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 355
        '
        'Column3
        '
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle28
        Me.Column3.HeaderText = "Size (MB)"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 120
        '
        'Column4
        '
        Me.Column4.HeaderText = "Last Inv Date"
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 140
        '
        'Column6
        '
        Me.Column6.HeaderText = ""
        Me.Column6.Name = "Column6"
        Me.Column6.Width = 20
        '
        'Column5
        '
        Me.Column5.HeaderText = "Status"
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 140
        '
        'Column7
        '
        Me.Column7.HeaderText = "Lic No"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        Me.Column7.Visible = False
        '
        'Column12
        '
        Me.Column12.HeaderText = "File Name"
        Me.Column12.Name = "Column12"
        Me.Column12.Width = 130
        '
        'Column13
        '
        Me.Column13.HeaderText = "Last Inv Time"
        Me.Column13.Name = "Column13"
        Me.Column13.Visible = False
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Panel9)
        Me.TabPage3.Location = New System.Drawing.Point(4, 27)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(949, 386)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Clear My Drive "
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.Panel12)
        Me.Panel9.Controls.Add(Me.pnlAlertC)
        Me.Panel9.Controls.Add(Me.CheckBox1)
        Me.Panel9.Controls.Add(Me.Panel10)
        Me.Panel9.Controls.Add(Me.dg2)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel9.Location = New System.Drawing.Point(0, 0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(949, 386)
        Me.Panel9.TabIndex = 1
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.Label48)
        Me.Panel12.Controls.Add(Me.Label49)
        Me.Panel12.Controls.Add(Me.lblTotalFailed3)
        Me.Panel12.Controls.Add(Me.Label64)
        Me.Panel12.Controls.Add(Me.lblTotalIgnored3)
        Me.Panel12.Controls.Add(Me.btnClean)
        Me.Panel12.Controls.Add(Me.Label68)
        Me.Panel12.Controls.Add(Me.lblTotalUploaded3)
        Me.Panel12.Controls.Add(Me.Label66)
        Me.Panel12.Controls.Add(Me.Label53)
        Me.Panel12.Controls.Add(Me.lblUploadingSize3)
        Me.Panel12.Controls.Add(Me.lblTotalFiles3)
        Me.Panel12.Controls.Add(Me.Label71)
        Me.Panel12.Location = New System.Drawing.Point(0, 281)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(640, 100)
        Me.Panel12.TabIndex = 22
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.BackColor = System.Drawing.Color.Transparent
        Me.Label48.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label48.Location = New System.Drawing.Point(203, 3)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(98, 20)
        Me.Label48.TabIndex = 14
        Me.Label48.Text = "Cleaning Size"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.BackColor = System.Drawing.Color.Transparent
        Me.Label49.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label49.Location = New System.Drawing.Point(298, 3)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(12, 20)
        Me.Label49.TabIndex = 13
        Me.Label49.Text = ":"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.BackColor = System.Drawing.Color.White
        Me.Label64.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label64.Location = New System.Drawing.Point(470, 46)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(88, 20)
        Me.Label64.TabIndex = 17
        Me.Label64.Text = "Total Failed:"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.BackColor = System.Drawing.Color.White
        Me.Label68.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label68.Location = New System.Drawing.Point(469, 24)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(101, 20)
        Me.Label68.TabIndex = 13
        Me.Label68.Text = "Total Ignored:"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.BackColor = System.Drawing.Color.White
        Me.Label66.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label66.Location = New System.Drawing.Point(470, 3)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(103, 20)
        Me.Label66.TabIndex = 15
        Me.Label66.Text = "Total Remove:"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.BackColor = System.Drawing.Color.Transparent
        Me.Label53.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label53.Location = New System.Drawing.Point(369, 3)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(31, 20)
        Me.Label53.TabIndex = 10
        Me.Label53.Text = "MB"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUploadingSize3
        '
        Me.lblUploadingSize3.BackColor = System.Drawing.Color.Transparent
        Me.lblUploadingSize3.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUploadingSize3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblUploadingSize3.Location = New System.Drawing.Point(316, 3)
        Me.lblUploadingSize3.Name = "lblUploadingSize3"
        Me.lblUploadingSize3.Size = New System.Drawing.Size(49, 19)
        Me.lblUploadingSize3.TabIndex = 7
        Me.lblUploadingSize3.Text = "0000"
        Me.lblUploadingSize3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.BackColor = System.Drawing.Color.White
        Me.Label71.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.Location = New System.Drawing.Point(4, 3)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(82, 20)
        Me.Label71.TabIndex = 12
        Me.Label71.Text = "Total Files :"
        '
        'pnlAlertC
        '
        Me.pnlAlertC.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlAlertC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAlertC.Controls.Add(Me.PictureBox2)
        Me.pnlAlertC.Controls.Add(Me.Label72)
        Me.pnlAlertC.Controls.Add(Me.Label73)
        Me.pnlAlertC.Controls.Add(Me.Label74)
        Me.pnlAlertC.Controls.Add(Me.Label6C)
        Me.pnlAlertC.Controls.Add(Me.Label76)
        Me.pnlAlertC.Controls.Add(Me.Label7C)
        Me.pnlAlertC.Controls.Add(Me.Label78)
        Me.pnlAlertC.Controls.Add(Me.Label8C)
        Me.pnlAlertC.Controls.Add(Me.Label9C)
        Me.pnlAlertC.Location = New System.Drawing.Point(260, 87)
        Me.pnlAlertC.Name = "pnlAlertC"
        Me.pnlAlertC.Size = New System.Drawing.Size(345, 88)
        Me.pnlAlertC.TabIndex = 21
        Me.pnlAlertC.Visible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox2.Image = Global.ELDETRO.My.Resources.Resources.pcsdelete
        Me.PictureBox2.Location = New System.Drawing.Point(325, 5)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(15, 16)
        Me.PictureBox2.TabIndex = 8
        Me.PictureBox2.TabStop = False
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.BackColor = System.Drawing.Color.Transparent
        Me.Label72.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label72.Location = New System.Drawing.Point(20, 32)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(80, 19)
        Me.Label72.TabIndex = 7
        Me.Label72.Text = "Total Files:"
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.BackColor = System.Drawing.Color.Transparent
        Me.Label73.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label73.Location = New System.Drawing.Point(184, 54)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(91, 19)
        Me.Label73.TabIndex = 7
        Me.Label73.Text = "Total Failed:"
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.BackColor = System.Drawing.Color.Transparent
        Me.Label74.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label74.Location = New System.Drawing.Point(20, 6)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(194, 19)
        Me.Label74.TabIndex = 7
        Me.Label74.Text = "PMS Cloude Upload Details"
        '
        'Label6C
        '
        Me.Label6C.AutoSize = True
        Me.Label6C.BackColor = System.Drawing.Color.Transparent
        Me.Label6C.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6C.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label6C.Location = New System.Drawing.Point(137, 34)
        Me.Label6C.Name = "Label6C"
        Me.Label6C.Size = New System.Drawing.Size(17, 19)
        Me.Label6C.TabIndex = 7
        Me.Label6C.Text = "0"
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.BackColor = System.Drawing.Color.Transparent
        Me.Label76.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label76.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label76.Location = New System.Drawing.Point(22, 54)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(106, 19)
        Me.Label76.TabIndex = 7
        Me.Label76.Text = "Total Remove:"
        '
        'Label7C
        '
        Me.Label7C.AutoSize = True
        Me.Label7C.BackColor = System.Drawing.Color.Transparent
        Me.Label7C.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7C.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label7C.Location = New System.Drawing.Point(137, 54)
        Me.Label7C.Name = "Label7C"
        Me.Label7C.Size = New System.Drawing.Size(17, 19)
        Me.Label7C.TabIndex = 7
        Me.Label7C.Text = "0"
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.BackColor = System.Drawing.Color.Transparent
        Me.Label78.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label78.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label78.Location = New System.Drawing.Point(184, 32)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(104, 19)
        Me.Label78.TabIndex = 7
        Me.Label78.Text = "Total Ignored:"
        '
        'Label8C
        '
        Me.Label8C.AutoSize = True
        Me.Label8C.BackColor = System.Drawing.Color.Transparent
        Me.Label8C.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8C.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label8C.Location = New System.Drawing.Point(309, 32)
        Me.Label8C.Name = "Label8C"
        Me.Label8C.Size = New System.Drawing.Size(17, 19)
        Me.Label8C.TabIndex = 7
        Me.Label8C.Text = "0"
        '
        'Label9C
        '
        Me.Label9C.AutoSize = True
        Me.Label9C.BackColor = System.Drawing.Color.Transparent
        Me.Label9C.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9C.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label9C.Location = New System.Drawing.Point(309, 54)
        Me.Label9C.Name = "Label9C"
        Me.Label9C.Size = New System.Drawing.Size(17, 19)
        Me.Label9C.TabIndex = 7
        Me.Label9C.Text = "0"
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.White
        Me.Panel10.BackgroundImage = Global.ELDETRO.My.Resources.Resources.Header
        Me.Panel10.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel10.Controls.Add(Me.Label46)
        Me.Panel10.Controls.Add(Me.Label50)
        Me.Panel10.Controls.Add(Me.Label51)
        Me.Panel10.Controls.Add(Me.Label52)
        Me.Panel10.Controls.Add(Me.Label54)
        Me.Panel10.Controls.Add(Me.Label55)
        Me.Panel10.Controls.Add(Me.Label56)
        Me.Panel10.Controls.Add(Me.Label57)
        Me.Panel10.Controls.Add(Me.Label59)
        Me.Panel10.Controls.Add(Me.lblSpaceFree3)
        Me.Panel10.Controls.Add(Me.lblSpaceUsed3)
        Me.Panel10.Controls.Add(Me.lblSpaceAlloted3)
        Me.Panel10.Controls.Add(Me.Label63)
        Me.Panel10.Location = New System.Drawing.Point(646, 281)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(297, 100)
        Me.Panel10.TabIndex = 19
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(37, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.Label46.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.White
        Me.Label46.Location = New System.Drawing.Point(0, 0)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(301, 21)
        Me.Label46.TabIndex = 15
        Me.Label46.Text = "Cloud Space Information"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.Color.Transparent
        Me.Label50.Location = New System.Drawing.Point(119, 70)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(13, 20)
        Me.Label50.TabIndex = 13
        Me.Label50.Text = ":"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.BackColor = System.Drawing.Color.Transparent
        Me.Label51.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.Color.Transparent
        Me.Label51.Location = New System.Drawing.Point(119, 48)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(13, 20)
        Me.Label51.TabIndex = 12
        Me.Label51.Text = ":"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.BackColor = System.Drawing.Color.Transparent
        Me.Label52.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.Color.Transparent
        Me.Label52.Location = New System.Drawing.Point(119, 27)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(13, 20)
        Me.Label52.TabIndex = 11
        Me.Label52.Text = ":"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.BackColor = System.Drawing.Color.Transparent
        Me.Label54.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.ForeColor = System.Drawing.Color.Transparent
        Me.Label54.Location = New System.Drawing.Point(229, 70)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(31, 20)
        Me.Label54.TabIndex = 10
        Me.Label54.Text = "MB"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.BackColor = System.Drawing.Color.Transparent
        Me.Label55.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.ForeColor = System.Drawing.Color.Transparent
        Me.Label55.Location = New System.Drawing.Point(229, 48)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(31, 20)
        Me.Label55.TabIndex = 9
        Me.Label55.Text = "MB"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.BackColor = System.Drawing.Color.Transparent
        Me.Label56.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.ForeColor = System.Drawing.Color.Transparent
        Me.Label56.Location = New System.Drawing.Point(229, 27)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(31, 20)
        Me.Label56.TabIndex = 8
        Me.Label56.Text = "MB"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.BackColor = System.Drawing.Color.Transparent
        Me.Label57.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.ForeColor = System.Drawing.Color.Transparent
        Me.Label57.Location = New System.Drawing.Point(5, 70)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(37, 20)
        Me.Label57.TabIndex = 7
        Me.Label57.Text = "Free"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.BackColor = System.Drawing.Color.Transparent
        Me.Label59.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.ForeColor = System.Drawing.Color.Transparent
        Me.Label59.Location = New System.Drawing.Point(5, 48)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(42, 20)
        Me.Label59.TabIndex = 7
        Me.Label59.Text = "Used"
        '
        'lblSpaceFree3
        '
        Me.lblSpaceFree3.BackColor = System.Drawing.Color.Transparent
        Me.lblSpaceFree3.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpaceFree3.ForeColor = System.Drawing.Color.Transparent
        Me.lblSpaceFree3.Location = New System.Drawing.Point(149, 70)
        Me.lblSpaceFree3.Name = "lblSpaceFree3"
        Me.lblSpaceFree3.Size = New System.Drawing.Size(71, 19)
        Me.lblSpaceFree3.TabIndex = 7
        Me.lblSpaceFree3.Text = "0000"
        Me.lblSpaceFree3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSpaceUsed3
        '
        Me.lblSpaceUsed3.BackColor = System.Drawing.Color.Transparent
        Me.lblSpaceUsed3.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpaceUsed3.ForeColor = System.Drawing.Color.Transparent
        Me.lblSpaceUsed3.Location = New System.Drawing.Point(149, 48)
        Me.lblSpaceUsed3.Name = "lblSpaceUsed3"
        Me.lblSpaceUsed3.Size = New System.Drawing.Size(71, 19)
        Me.lblSpaceUsed3.TabIndex = 7
        Me.lblSpaceUsed3.Text = "0000"
        Me.lblSpaceUsed3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSpaceAlloted3
        '
        Me.lblSpaceAlloted3.BackColor = System.Drawing.Color.Transparent
        Me.lblSpaceAlloted3.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpaceAlloted3.ForeColor = System.Drawing.Color.Transparent
        Me.lblSpaceAlloted3.Location = New System.Drawing.Point(149, 27)
        Me.lblSpaceAlloted3.Name = "lblSpaceAlloted3"
        Me.lblSpaceAlloted3.Size = New System.Drawing.Size(71, 19)
        Me.lblSpaceAlloted3.TabIndex = 7
        Me.lblSpaceAlloted3.Text = "0000"
        Me.lblSpaceAlloted3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.BackColor = System.Drawing.Color.Transparent
        Me.Label63.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.ForeColor = System.Drawing.Color.Transparent
        Me.Label63.Location = New System.Drawing.Point(5, 27)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(58, 20)
        Me.Label63.TabIndex = 7
        Me.Label63.Text = "Alloted"
        '
        'dg2
        '
        Me.dg2.AllowUserToAddRows = False
        Me.dg2.AllowUserToResizeRows = False
        Me.dg2.BackgroundColor = System.Drawing.Color.White
        Me.dg2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dg2.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.dg2.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle29.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle29.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle29.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle29.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle29.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle29.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dg2.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle29
        Me.dg2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn2, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.Column9, Me.DataGridViewImageColumn2, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn9, Me.Column11})
        Me.dg2.Cursor = System.Windows.Forms.Cursors.Hand
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle30.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle30.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle30.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle30.SelectionForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle30.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dg2.DefaultCellStyle = DataGridViewCellStyle30
        Me.dg2.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dg2.EnableHeadersVisualStyles = False
        Me.dg2.GridColor = System.Drawing.SystemColors.ControlLight
        Me.dg2.Location = New System.Drawing.Point(0, 0)
        Me.dg2.Name = "dg2"
        Me.dg2.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dg2.RowHeadersVisible = False
        Me.dg2.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dg2.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.dg2.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dg2.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Blue
        Me.dg2.RowTemplate.Height = 31
        Me.dg2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dg2.Size = New System.Drawing.Size(946, 272)
        Me.dg2.TabIndex = 2
        '
        'DataGridViewCheckBoxColumn2
        '
        Me.DataGridViewCheckBoxColumn2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DataGridViewCheckBoxColumn2.Frozen = True
        Me.DataGridViewCheckBoxColumn2.HeaderText = ""
        Me.DataGridViewCheckBoxColumn2.Name = "DataGridViewCheckBoxColumn2"
        Me.DataGridViewCheckBoxColumn2.Width = 25
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "Database For"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.Width = 355
        '
        'DataGridViewTextBoxColumn6
        '
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle31
        Me.DataGridViewTextBoxColumn6.HeaderText = "Size (MB)"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.Width = 120
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "Last Inv Date"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.Width = 140
        '
        'Column9
        '
        Me.Column9.HeaderText = "Last Inv Time"
        Me.Column9.Name = "Column9"
        Me.Column9.Width = 140
        '
        'DataGridViewImageColumn2
        '
        Me.DataGridViewImageColumn2.HeaderText = ""
        Me.DataGridViewImageColumn2.Name = "DataGridViewImageColumn2"
        Me.DataGridViewImageColumn2.Width = 20
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.FillWeight = 150.0!
        Me.DataGridViewTextBoxColumn8.HeaderText = "Cleaning Status"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.Visible = False
        Me.DataGridViewTextBoxColumn8.Width = 200
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.HeaderText = "Lic No"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.Visible = False
        '
        'Column11
        '
        Me.Column11.HeaderText = "File Name"
        Me.Column11.Name = "Column11"
        Me.Column11.Width = 130
        '
        'Label30
        '
        Me.Label30.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label30.Location = New System.Drawing.Point(347, 20)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(80, 22)
        Me.Label30.TabIndex = 18
        Me.Label30.Text = "License No"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label30.Visible = False
        '
        'Panellic
        '
        Me.Panellic.Controls.Add(Me.GroupBoxPwdVerify)
        Me.Panellic.Controls.Add(Me.GroupBoxotpverification)
        Me.Panellic.Controls.Add(Me.GbapplyPwdProtection)
        Me.Panellic.Controls.Add(Me.GBoxChangePwd)
        Me.Panellic.Controls.Add(Me.GbActivateCdrive)
        Me.Panellic.Controls.Add(Me.GBRenewal)
        Me.Panellic.Controls.Add(Me.GbnoInternet)
        Me.Panellic.Controls.Add(Me.GBfreeTrialFor)
        Me.Panellic.Controls.Add(Me.GbremovePwdProtection)
        Me.Panellic.Controls.Add(Me.GbLicenseExpired)
        Me.Panellic.Location = New System.Drawing.Point(0, 49)
        Me.Panellic.Name = "Panellic"
        Me.Panellic.Size = New System.Drawing.Size(370, 56)
        Me.Panellic.TabIndex = 95
        '
        'GroupBoxPwdVerify
        '
        Me.GroupBoxPwdVerify.BackColor = System.Drawing.Color.Transparent
        Me.GroupBoxPwdVerify.Controls.Add(Me.btnForgotpwd)
        Me.GroupBoxPwdVerify.Controls.Add(Me.GroupBox10)
        Me.GroupBoxPwdVerify.Controls.Add(Me.MenuStrip1)
        Me.GroupBoxPwdVerify.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBoxPwdVerify.Location = New System.Drawing.Point(101, 19)
        Me.GroupBoxPwdVerify.Name = "GroupBoxPwdVerify"
        Me.GroupBoxPwdVerify.Size = New System.Drawing.Size(65, 114)
        Me.GroupBoxPwdVerify.TabIndex = 0
        Me.GroupBoxPwdVerify.TabStop = False
        Me.GroupBoxPwdVerify.Text = "Login to your PMS Cloud Drive"
        Me.GroupBoxPwdVerify.Visible = False
        '
        'btnForgotpwd
        '
        Me.btnForgotpwd.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnForgotpwd.AutoSize = True
        Me.btnForgotpwd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnForgotpwd.Font = New System.Drawing.Font("Arial", 11.25!)
        Me.btnForgotpwd.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnForgotpwd.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.btnForgotpwd.LinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnForgotpwd.Location = New System.Drawing.Point(290, 290)
        Me.btnForgotpwd.Name = "btnForgotpwd"
        Me.btnForgotpwd.Size = New System.Drawing.Size(150, 17)
        Me.btnForgotpwd.TabIndex = 101
        Me.btnForgotpwd.TabStop = True
        Me.btnForgotpwd.Text = "Forgotten password ?"
        Me.btnForgotpwd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.Label88)
        Me.GroupBox10.Controls.Add(Me.chkSavePwd)
        Me.GroupBox10.Controls.Add(Me.txtlicno_pv)
        Me.GroupBox10.Controls.Add(Me.txtpwd_pv)
        Me.GroupBox10.Controls.Add(Me.btnregister)
        Me.GroupBox10.Controls.Add(Me.Label61)
        Me.GroupBox10.Location = New System.Drawing.Point(136, 116)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(470, 158)
        Me.GroupBox10.TabIndex = 99
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Please Enter Your License No && Password"
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.BackColor = System.Drawing.Color.Transparent
        Me.Label88.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label88.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label88.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label88.Location = New System.Drawing.Point(92, 34)
        Me.Label88.Name = "Label88"
        Me.Label88.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label88.Size = New System.Drawing.Size(84, 18)
        Me.Label88.TabIndex = 39
        Me.Label88.Text = "License no"
        Me.Label88.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.BackColor = System.Drawing.Color.Transparent
        Me.Label61.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label61.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label61.Location = New System.Drawing.Point(92, 71)
        Me.Label61.Name = "Label61"
        Me.Label61.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label61.Size = New System.Drawing.Size(78, 18)
        Me.Label61.TabIndex = 96
        Me.Label61.Text = "Password"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.Transparent
        Me.MenuStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem0})
        Me.MenuStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.MenuStrip1.Location = New System.Drawing.Point(714, 10)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.MenuStrip1.Size = New System.Drawing.Size(36, 24)
        Me.MenuStrip1.TabIndex = 95
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ToolStripMenuItem0
        '
        Me.ToolStripMenuItem0.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HomeToolStripMenuItem, Me.ToolStripMenuItem2, Me.RenewalToolStripMenuItem})
        Me.ToolStripMenuItem0.Image = Global.ELDETRO.My.Resources.Resources.qa_icon
        Me.ToolStripMenuItem0.Name = "ToolStripMenuItem0"
        Me.ToolStripMenuItem0.Size = New System.Drawing.Size(28, 20)
        '
        'HomeToolStripMenuItem
        '
        Me.HomeToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HomeToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.HomeToolStripMenuItem.Image = Global.ELDETRO.My.Resources.Resources.home
        Me.HomeToolStripMenuItem.Name = "HomeToolStripMenuItem"
        Me.HomeToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.HomeToolStripMenuItem.Text = "&Home"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ChangePasswordToolStripMenuItem, Me.RemovePasswordProtectionToolStripMenuItem, Me.ApplyPasswordProtectionToolStripMenuItem})
        Me.ToolStripMenuItem2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripMenuItem2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ToolStripMenuItem2.Image = Global.ELDETRO.My.Resources.Resources.icon18_wrench_allbkg
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(123, 22)
        Me.ToolStripMenuItem2.Text = "&Settings"
        '
        'ChangePasswordToolStripMenuItem
        '
        Me.ChangePasswordToolStripMenuItem.Name = "ChangePasswordToolStripMenuItem"
        Me.ChangePasswordToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.ChangePasswordToolStripMenuItem.Text = "Change Password"
        '
        'RemovePasswordProtectionToolStripMenuItem
        '
        Me.RemovePasswordProtectionToolStripMenuItem.Name = "RemovePasswordProtectionToolStripMenuItem"
        Me.RemovePasswordProtectionToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.RemovePasswordProtectionToolStripMenuItem.Text = "Remove Password Protection"
        '
        'ApplyPasswordProtectionToolStripMenuItem
        '
        Me.ApplyPasswordProtectionToolStripMenuItem.Name = "ApplyPasswordProtectionToolStripMenuItem"
        Me.ApplyPasswordProtectionToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.ApplyPasswordProtectionToolStripMenuItem.Text = "Apply Password Protection"
        '
        'RenewalToolStripMenuItem
        '
        Me.RenewalToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RenewalToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.RenewalToolStripMenuItem.Image = Global.ELDETRO.My.Resources.Resources.renewal
        Me.RenewalToolStripMenuItem.Name = "RenewalToolStripMenuItem"
        Me.RenewalToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.RenewalToolStripMenuItem.Text = "&Renewal"
        '
        'GroupBoxotpverification
        '
        Me.GroupBoxotpverification.BackColor = System.Drawing.Color.Transparent
        Me.GroupBoxotpverification.Controls.Add(Me.txtvalidemail)
        Me.GroupBoxotpverification.Controls.Add(Me.txtvalidmobileno)
        Me.GroupBoxotpverification.Controls.Add(Me.emailsentotp)
        Me.GroupBoxotpverification.Controls.Add(Me.mnosentotp)
        Me.GroupBoxotpverification.Controls.Add(Me.btnverify)
        Me.GroupBoxotpverification.Controls.Add(Me.Label58)
        Me.GroupBoxotpverification.Controls.Add(Me.txtotp)
        Me.GroupBoxotpverification.Controls.Add(Me.txtfillotp)
        Me.GroupBoxotpverification.Controls.Add(Me.Label60)
        Me.GroupBoxotpverification.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GroupBoxotpverification.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBoxotpverification.Location = New System.Drawing.Point(578, 19)
        Me.GroupBoxotpverification.Name = "GroupBoxotpverification"
        Me.GroupBoxotpverification.Size = New System.Drawing.Size(69, 60)
        Me.GroupBoxotpverification.TabIndex = 43
        Me.GroupBoxotpverification.TabStop = False
        Me.GroupBoxotpverification.Text = "OTP Verification"
        Me.GroupBoxotpverification.Visible = False
        '
        'txtvalidemail
        '
        Me.txtvalidemail.Location = New System.Drawing.Point(606, 106)
        Me.txtvalidemail.Name = "txtvalidemail"
        Me.txtvalidemail.Size = New System.Drawing.Size(23, 20)
        Me.txtvalidemail.TabIndex = 42
        Me.txtvalidemail.Visible = False
        '
        'txtvalidmobileno
        '
        Me.txtvalidmobileno.Location = New System.Drawing.Point(579, 104)
        Me.txtvalidmobileno.Name = "txtvalidmobileno"
        Me.txtvalidmobileno.Size = New System.Drawing.Size(21, 20)
        Me.txtvalidmobileno.TabIndex = 41
        Me.txtvalidmobileno.Visible = False
        '
        'emailsentotp
        '
        Me.emailsentotp.AutoSize = True
        Me.emailsentotp.BackColor = System.Drawing.Color.Transparent
        Me.emailsentotp.Cursor = System.Windows.Forms.Cursors.Default
        Me.emailsentotp.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.emailsentotp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.emailsentotp.Location = New System.Drawing.Point(267, 155)
        Me.emailsentotp.Name = "emailsentotp"
        Me.emailsentotp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.emailsentotp.Size = New System.Drawing.Size(254, 17)
        Me.emailsentotp.TabIndex = 40
        Me.emailsentotp.Text = "An OTP has sent to  **ab@mail.example"
        '
        'mnosentotp
        '
        Me.mnosentotp.AutoSize = True
        Me.mnosentotp.BackColor = System.Drawing.Color.Transparent
        Me.mnosentotp.Cursor = System.Windows.Forms.Cursors.Default
        Me.mnosentotp.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnosentotp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.mnosentotp.Location = New System.Drawing.Point(267, 128)
        Me.mnosentotp.Name = "mnosentotp"
        Me.mnosentotp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.mnosentotp.Size = New System.Drawing.Size(210, 17)
        Me.mnosentotp.TabIndex = 39
        Me.mnosentotp.Text = "An OTP has sent to  *******555"
        '
        'Label58
        '
        Me.Label58.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label58.Location = New System.Drawing.Point(162, 279)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(475, 84)
        Me.Label58.TabIndex = 36
        Me.Label58.Text = resources.GetString("Label58.Text")
        '
        'txtotp
        '
        Me.txtotp.Location = New System.Drawing.Point(570, 81)
        Me.txtotp.Name = "txtotp"
        Me.txtotp.Size = New System.Drawing.Size(75, 20)
        Me.txtotp.TabIndex = 34
        Me.txtotp.TabStop = False
        Me.txtotp.Visible = False
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.BackColor = System.Drawing.Color.Transparent
        Me.Label60.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label60.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label60.Location = New System.Drawing.Point(211, 76)
        Me.Label60.Name = "Label60"
        Me.Label60.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label60.Size = New System.Drawing.Size(81, 18)
        Me.Label60.TabIndex = 28
        Me.Label60.Text = "Enter OTP"
        '
        'GbapplyPwdProtection
        '
        Me.GbapplyPwdProtection.BackColor = System.Drawing.Color.Transparent
        Me.GbapplyPwdProtection.Controls.Add(Me.GroupBox8)
        Me.GbapplyPwdProtection.Controls.Add(Me.GroupBox9)
        Me.GbapplyPwdProtection.Controls.Add(Me.MenuStrip5)
        Me.GbapplyPwdProtection.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GbapplyPwdProtection.Location = New System.Drawing.Point(360, 19)
        Me.GbapplyPwdProtection.Name = "GbapplyPwdProtection"
        Me.GbapplyPwdProtection.Size = New System.Drawing.Size(67, 69)
        Me.GbapplyPwdProtection.TabIndex = 46
        Me.GbapplyPwdProtection.TabStop = False
        Me.GbapplyPwdProtection.Text = "Apply Password Protection"
        Me.GbapplyPwdProtection.Visible = False
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.lbstatus_apwdp)
        Me.GroupBox8.Controls.Add(Me.btnaccept_apwdp)
        Me.GroupBox8.Controls.Add(Me.txtotp_apwdp)
        Me.GroupBox8.Controls.Add(Me.Label82)
        Me.GroupBox8.Location = New System.Drawing.Point(115, 175)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(470, 144)
        Me.GroupBox8.TabIndex = 112
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Apply password protection after OTP validation or using password"
        '
        'lbstatus_apwdp
        '
        Me.lbstatus_apwdp.AutoSize = True
        Me.lbstatus_apwdp.BackColor = System.Drawing.Color.White
        Me.lbstatus_apwdp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbstatus_apwdp.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbstatus_apwdp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lbstatus_apwdp.Image = Global.ELDETRO.My.Resources.Resources.pin
        Me.lbstatus_apwdp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbstatus_apwdp.Location = New System.Drawing.Point(140, 115)
        Me.lbstatus_apwdp.Name = "lbstatus_apwdp"
        Me.lbstatus_apwdp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbstatus_apwdp.Size = New System.Drawing.Size(313, 18)
        Me.lbstatus_apwdp.TabIndex = 110
        Me.lbstatus_apwdp.Text = "     Password protection applied successfully"
        Me.lbstatus_apwdp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbstatus_apwdp.Visible = False
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.BackColor = System.Drawing.Color.Transparent
        Me.Label82.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label82.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label82.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label82.Location = New System.Drawing.Point(13, 38)
        Me.Label82.Name = "Label82"
        Me.Label82.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label82.Size = New System.Drawing.Size(173, 18)
        Me.Label82.TabIndex = 105
        Me.Label82.Text = "Enter OTP or Password"
        Me.Label82.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.Label89)
        Me.GroupBox9.Controls.Add(Me.txtlicno_apwdp)
        Me.GroupBox9.Controls.Add(Me.btnRequestOTP_apwdp)
        Me.GroupBox9.Controls.Add(Me.lbmnosentotp_apwdp)
        Me.GroupBox9.Controls.Add(Me.lbemailsentotp_apwdp)
        Me.GroupBox9.Location = New System.Drawing.Point(115, 34)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(470, 122)
        Me.GroupBox9.TabIndex = 111
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Get OTP"
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.BackColor = System.Drawing.Color.Transparent
        Me.Label89.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label89.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label89.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label89.Location = New System.Drawing.Point(13, 25)
        Me.Label89.Name = "Label89"
        Me.Label89.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label89.Size = New System.Drawing.Size(87, 18)
        Me.Label89.TabIndex = 39
        Me.Label89.Text = "License No"
    End Sub

End Class
