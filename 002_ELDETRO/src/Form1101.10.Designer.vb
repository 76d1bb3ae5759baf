Partial Class Form1101
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1101))
        Me._txtDiscCommon_4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtDiscCommon_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_4, CType(4, Short))
        Me._txtDiscCommon_4.Location = New System.Drawing.Point(21, 56)
        Me._txtDiscCommon_4.MaxLength = 30
        Me._txtDiscCommon_4.Name = "_txtDiscCommon_4"
        Me._txtDiscCommon_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDiscCommon_4.Size = New System.Drawing.Size(40, 22)
        Me._txtDiscCommon_4.TabIndex = 0
        '
        'pnlDiscConv
        '
        Me.pnlDiscConv.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDiscConv.Controls.Add(Me._txtDiscCommon_3)
        Me.pnlDiscConv.Controls.Add(Me._LabelShow_40)
        Me.pnlDiscConv.Controls.Add(Me._txtDiscCommon_2)
        Me.pnlDiscConv.Controls.Add(Me._LabelShow_41)
        Me.pnlDiscConv.Controls.Add(Me._txtDiscCommon_1)
        Me.pnlDiscConv.Controls.Add(Me._LabelShow_42)
        Me.pnlDiscConv.Controls.Add(Me._txtDiscCommon_0)
        Me.pnlDiscConv.Controls.Add(Me._LabelShow_43)
        Me.pnlDiscConv.Location = New System.Drawing.Point(21, 3)
        Me.pnlDiscConv.Name = "pnlDiscConv"
        Me.pnlDiscConv.Size = New System.Drawing.Size(173, 36)
        Me.pnlDiscConv.TabIndex = 4
        '
        '_LabelShow_40
        '
        Me._LabelShow_40.AutoSize = True
        Me._LabelShow_40.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LabelShow_40.Cursor = System.Windows.Forms.Cursors.Default
        Me._LabelShow_40.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._LabelShow_40.ForeColor = System.Drawing.SystemColors.ControlText
        Me._LabelShow_40.Location = New System.Drawing.Point(-4, -2)
        Me._LabelShow_40.Name = "_LabelShow_40"
        Me._LabelShow_40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LabelShow_40.Size = New System.Drawing.Size(45, 14)
        Me._LabelShow_40.TabIndex = 301
        Me._LabelShow_40.Text = "Conv-1"
        '
        '_LabelShow_41
        '
        Me._LabelShow_41.AutoSize = True
        Me._LabelShow_41.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LabelShow_41.Cursor = System.Windows.Forms.Cursors.Default
        Me._LabelShow_41.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._LabelShow_41.ForeColor = System.Drawing.SystemColors.ControlText
        Me._LabelShow_41.Location = New System.Drawing.Point(38, -2)
        Me._LabelShow_41.Name = "_LabelShow_41"
        Me._LabelShow_41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LabelShow_41.Size = New System.Drawing.Size(45, 14)
        Me._LabelShow_41.TabIndex = 302
        Me._LabelShow_41.Text = "Conv-2"
        '
        '_LabelShow_42
        '
        Me._LabelShow_42.AutoSize = True
        Me._LabelShow_42.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LabelShow_42.Cursor = System.Windows.Forms.Cursors.Default
        Me._LabelShow_42.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._LabelShow_42.ForeColor = System.Drawing.SystemColors.ControlText
        Me._LabelShow_42.Location = New System.Drawing.Point(82, -2)
        Me._LabelShow_42.Name = "_LabelShow_42"
        Me._LabelShow_42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LabelShow_42.Size = New System.Drawing.Size(45, 14)
        Me._LabelShow_42.TabIndex = 303
        Me._LabelShow_42.Text = "Conv-3"
        '
        '_LabelShow_43
        '
        Me._LabelShow_43.AutoSize = True
        Me._LabelShow_43.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LabelShow_43.Cursor = System.Windows.Forms.Cursors.Default
        Me._LabelShow_43.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._LabelShow_43.ForeColor = System.Drawing.SystemColors.ControlText
        Me._LabelShow_43.Location = New System.Drawing.Point(126, -2)
        Me._LabelShow_43.Name = "_LabelShow_43"
        Me._LabelShow_43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LabelShow_43.Size = New System.Drawing.Size(45, 14)
        Me._LabelShow_43.TabIndex = 304
        Me._LabelShow_43.Text = "Conv-4"
        '
        '_txtDiscCommon_5
        '
        Me._txtDiscCommon_5.AcceptsReturn = True
        Me._txtDiscCommon_5.AccessibleDescription = "Calculation on AFTER ALL."
        Me._txtDiscCommon_5.BackColor = System.Drawing.SystemColors.Window
        Me._txtDiscCommon_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtDiscCommon_5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtDiscCommon_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_5, CType(5, Short))
        Me._txtDiscCommon_5.Location = New System.Drawing.Point(63, 56)
        Me._txtDiscCommon_5.MaxLength = 30
        Me._txtDiscCommon_5.Name = "_txtDiscCommon_5"
        Me._txtDiscCommon_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDiscCommon_5.Size = New System.Drawing.Size(42, 22)
        Me._txtDiscCommon_5.TabIndex = 1
        '
        '_LabelShow_45
        '
        Me._LabelShow_45.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LabelShow_45.Cursor = System.Windows.Forms.Cursors.Default
        Me._LabelShow_45.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._LabelShow_45.ForeColor = System.Drawing.SystemColors.ControlText
        Me._LabelShow_45.Location = New System.Drawing.Point(21, 40)
        Me._LabelShow_45.Name = "_LabelShow_45"
        Me._LabelShow_45.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LabelShow_45.Size = New System.Drawing.Size(43, 15)
        Me._LabelShow_45.TabIndex = 309
        Me._LabelShow_45.Text = "Disc1%"
        '
        '_txtDiscCommon_6
        '
        Me._txtDiscCommon_6.AcceptsReturn = True
        Me._txtDiscCommon_6.AccessibleDescription = "Calculation on AFTER ALL."
        Me._txtDiscCommon_6.BackColor = System.Drawing.SystemColors.Window
        Me._txtDiscCommon_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtDiscCommon_6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtDiscCommon_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_6, CType(6, Short))
        Me._txtDiscCommon_6.Location = New System.Drawing.Point(106, 56)
        Me._txtDiscCommon_6.MaxLength = 30
        Me._txtDiscCommon_6.Name = "_txtDiscCommon_6"
        Me._txtDiscCommon_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDiscCommon_6.Size = New System.Drawing.Size(44, 22)
        Me._txtDiscCommon_6.TabIndex = 2
        '
        '_LabelShow_48
        '
        Me._LabelShow_48.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LabelShow_48.Cursor = System.Windows.Forms.Cursors.Default
        Me._LabelShow_48.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._LabelShow_48.ForeColor = System.Drawing.SystemColors.ControlText
        Me._LabelShow_48.Location = New System.Drawing.Point(151, 40)
        Me._LabelShow_48.Name = "_LabelShow_48"
        Me._LabelShow_48.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LabelShow_48.Size = New System.Drawing.Size(42, 15)
        Me._LabelShow_48.TabIndex = 306
        Me._LabelShow_48.Text = "Disc4%"
        '
        '_txtDiscCommon_7
        '
        Me._txtDiscCommon_7.AcceptsReturn = True
        Me._txtDiscCommon_7.AccessibleDescription = "Calculation on AFTER ALL."
        Me._txtDiscCommon_7.BackColor = System.Drawing.SystemColors.Window
        Me._txtDiscCommon_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtDiscCommon_7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtDiscCommon_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_7, CType(7, Short))
        Me._txtDiscCommon_7.Location = New System.Drawing.Point(152, 56)
        Me._txtDiscCommon_7.MaxLength = 30
        Me._txtDiscCommon_7.Name = "_txtDiscCommon_7"
        Me._txtDiscCommon_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDiscCommon_7.Size = New System.Drawing.Size(42, 22)
        Me._txtDiscCommon_7.TabIndex = 3
        '
        '_LabelShow_47
        '
        Me._LabelShow_47.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LabelShow_47.Cursor = System.Windows.Forms.Cursors.Default
        Me._LabelShow_47.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._LabelShow_47.ForeColor = System.Drawing.SystemColors.ControlText
        Me._LabelShow_47.Location = New System.Drawing.Point(107, 40)
        Me._LabelShow_47.Name = "_LabelShow_47"
        Me._LabelShow_47.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LabelShow_47.Size = New System.Drawing.Size(46, 15)
        Me._LabelShow_47.TabIndex = 307
        Me._LabelShow_47.Text = "Disc3%"
        '
        '_LabelShow_46
        '
        Me._LabelShow_46.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LabelShow_46.Cursor = System.Windows.Forms.Cursors.Default
        Me._LabelShow_46.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._LabelShow_46.ForeColor = System.Drawing.SystemColors.ControlText
        Me._LabelShow_46.Location = New System.Drawing.Point(64, 40)
        Me._LabelShow_46.Name = "_LabelShow_46"
        Me._LabelShow_46.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LabelShow_46.Size = New System.Drawing.Size(43, 15)
        Me._LabelShow_46.TabIndex = 308
        Me._LabelShow_46.Text = "Disc2%"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.txtMUnitShow)
        Me.Panel2.Controls.Add(Me._Label3_10)
        Me.Panel2.Controls.Add(Me.cmdAddlInfo)
        Me.Panel2.Controls.Add(Me._Label3_9)
        Me.Panel2.Controls.Add(Me._Command22_1)
        Me.Panel2.Location = New System.Drawing.Point(-3, -2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(787, asToutPatientRowHeight)
        Me.Panel2.TabIndex = 303
        '
        'txtMUnitShow
        '
        Me.txtMUnitShow.AcceptsReturn = True
        Me.txtMUnitShow.BackColor = System.Drawing.SystemColors.Window
        Me.txtMUnitShow.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMUnitShow.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMUnitShow.Location = New System.Drawing.Point(238, 5)
        Me.txtMUnitShow.MaxLength = 0
        Me.txtMUnitShow.Name = "txtMUnitShow"
        Me.txtMUnitShow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMUnitShow.Size = New System.Drawing.Size(19, 20)
        Me.txtMUnitShow.TabIndex = 269
        Me.txtMUnitShow.Text = " "
        Me.txtMUnitShow.Visible = False
        '
        '_Label3_10
        '
        Me._Label3_10.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Label3_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_10.Font = New System.Drawing.Font("Wingdings", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me._Label3_10.ForeColor = System.Drawing.Color.Blue
        Me.Label3.SetIndex(Me._Label3_10, CType(10, Short))
        Me._Label3_10.Location = New System.Drawing.Point(3, 6)
        Me._Label3_10.Name = "_Label3_10"
        Me._Label3_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_10.Size = New System.Drawing.Size(24, 16)
        Me._Label3_10.TabIndex = 248
        Me._Label3_10.Text = "J"
        '
        'cmdAddlInfo
        '
        Me.cmdAddlInfo.BackColor = System.Drawing.Color.Lime
        Me.cmdAddlInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddlInfo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAddlInfo.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddlInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAddlInfo.Location = New System.Drawing.Point(590, 3)
        Me.cmdAddlInfo.Name = "cmdAddlInfo"
        Me.cmdAddlInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddlInfo.Size = New System.Drawing.Size(73, 21)
        Me.cmdAddlInfo.TabIndex = 302
        Me.cmdAddlInfo.TabStop = False
        Me.cmdAddlInfo.Text = "Addl Info"
        Me.cmdAddlInfo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdAddlInfo.UseVisualStyleBackColor = False
        '
        '_Label3_9
        '
        Me._Label3_9.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Label3_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_9.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label3_9.ForeColor = System.Drawing.Color.Black
        Me.Label3.SetIndex(Me._Label3_9, CType(9, Short))
        Me._Label3_9.Location = New System.Drawing.Point(33, 5)
        Me._Label3_9.Name = "_Label3_9"
        Me._Label3_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_9.Size = New System.Drawing.Size(140, 17)
        Me._Label3_9.TabIndex = 247
        Me._Label3_9.Text = "Party Information"
        '
        '_txtCommon_4
        '
        Me._txtCommon_4.AcceptsReturn = True
        Me._txtCommon_4.BackColor = System.Drawing.SystemColors.Window
        Me._txtCommon_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtCommon_4.Enabled = False
        Me._txtCommon_4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtCommon_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCommon.SetIndex(Me._txtCommon_4, CType(4, Short))
        Me._txtCommon_4.Location = New System.Drawing.Point(577, 46)
        Me._txtCommon_4.MaxLength = 30
        Me._txtCommon_4.Name = "_txtCommon_4"
        Me._txtCommon_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtCommon_4.Size = New System.Drawing.Size(162, 22)
        Me._txtCommon_4.TabIndex = 9
        '
        '_Label3_27
        '
        Me._Label3_27.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._Label3_27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Label3_27.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_27.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label3_27.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label3.SetIndex(Me._Label3_27, CType(27, Short))
        Me._Label3_27.Location = New System.Drawing.Point(577, 72)
        Me._Label3_27.Name = "_Label3_27"
        Me._Label3_27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_27.Size = New System.Drawing.Size(128, 19)
        Me._Label3_27.TabIndex = 288
        '
        '_txtCommon_5
        '
        Me._txtCommon_5.AcceptsReturn = True
        Me._txtCommon_5.BackColor = System.Drawing.SystemColors.Window
        Me._txtCommon_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtCommon_5.Enabled = False
        Me._txtCommon_5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtCommon_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCommon.SetIndex(Me._txtCommon_5, CType(5, Short))
        Me._txtCommon_5.Location = New System.Drawing.Point(739, 46)
        Me._txtCommon_5.MaxLength = 0
        Me._txtCommon_5.Name = "_txtCommon_5"
        Me._txtCommon_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtCommon_5.Size = New System.Drawing.Size(asToutPatientLayoutDelta, 22)
        Me._txtCommon_5.TabIndex = 284
        Me._txtCommon_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_LabelShow_39
        '
        Me._LabelShow_39.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._LabelShow_39.Cursor = System.Windows.Forms.Cursors.Default
        Me._LabelShow_39.Font = New System.Drawing.Font("Arial", 13.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._LabelShow_39.ForeColor = System.Drawing.Color.Yellow
        Me.LabelShow.SetIndex(Me._LabelShow_39, CType(39, Short))
        Me._LabelShow_39.Location = New System.Drawing.Point(709, 69)
        Me._LabelShow_39.Name = "_LabelShow_39"
        Me._LabelShow_39.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LabelShow_39.Size = New System.Drawing.Size(58, 18)
        Me._LabelShow_39.TabIndex = 292
        Me._LabelShow_39.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._LabelShow_39.Visible = False
        '
        '_Label3_13
        '
        Me._Label3_13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._Label3_13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Label3_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label3_13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label3.SetIndex(Me._Label3_13, CType(13, Short))
        Me._Label3_13.Location = New System.Drawing.Point(363, 70)
        Me._Label3_13.Name = "_Label3_13"
        Me._Label3_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_13.Size = New System.Drawing.Size(151, 19)
        Me._Label3_13.TabIndex = 286
        '
        '_Label3_7
        '
        Me._Label3_7.BackColor = System.Drawing.Color.Transparent
        Me._Label3_7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Label3_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label3_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label3.SetIndex(Me._Label3_7, CType(7, Short))
        Me._Label3_7.Location = New System.Drawing.Point(577, asToutPatientRowHeight)
        Me._Label3_7.Name = "_Label3_7"
        Me._Label3_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_7.Size = New System.Drawing.Size(191, 18)
        Me._Label3_7.TabIndex = 246
        '
        '_Label3_6
        '
        Me._Label3_6.AutoSize = True
        Me._Label3_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label3_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label3_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label3.SetIndex(Me._Label3_6, CType(6, Short))
        Me._Label3_6.Location = New System.Drawing.Point(514, 26)
        Me._Label3_6.Name = "_Label3_6"
        Me._Label3_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_6.Size = New System.Drawing.Size(55, 16)
        Me._Label3_6.TabIndex = 245
        Me._Label3_6.Text = "Cur Bal"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label27.Location = New System.Drawing.Point(asToutPatientRowWidth, 438)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(97, 19)
        Me.Label27.TabIndex = 264
        Me.Label27.Text = "Grand Total"
        '
        '_Label3_14
        '
        Me._Label3_14.AutoSize = True
        Me._Label3_14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label3_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label3_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.SetIndex(Me._Label3_14, CType(14, Short))
        Me._Label3_14.Location = New System.Drawing.Point(514, 71)
        Me._Label3_14.Name = "_Label3_14"
        Me._Label3_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_14.Size = New System.Drawing.Size(65, 16)
        Me._Label3_14.TabIndex = 287
        Me._Label3_14.Text = "Inv Type "
        '
        '_Label3_0
        '
        Me._Label3_0.AutoSize = True
        Me._Label3_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.SetIndex(Me._Label3_0, CType(0, Short))
        Me._Label3_0.Location = New System.Drawing.Point(292, 26)
        Me._Label3_0.Name = "_Label3_0"
        Me._Label3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_0.Size = New System.Drawing.Size(48, 16)
        Me._Label3_0.TabIndex = 282
        Me._Label3_0.Text = "GSTIN"
        '
        '_Label3_5
        '
        Me._Label3_5.AutoSize = True
        Me._Label3_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label3_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label3_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label3.SetIndex(Me._Label3_5, CType(5, Short))
        Me._Label3_5.Location = New System.Drawing.Point(4, 48)
        Me._Label3_5.Name = "_Label3_5"
        Me._Label3_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_5.Size = New System.Drawing.Size(32, 16)
        Me._Label3_5.TabIndex = 244
        Me._Label3_5.Text = "City"
        '
        'Text99
        '
        Me.Text99.AcceptsReturn = True
        Me.Text99.BackColor = System.Drawing.SystemColors.Window
        Me.Text99.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text99.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text99.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text99.Location = New System.Drawing.Point(296, 17)
        Me.Text99.MaxLength = 0
        Me.Text99.Name = "Text99"
        Me.Text99.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text99.Size = New System.Drawing.Size(42, 20)
        Me.Text99.TabIndex = 195
        Me.Text99.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(646, 184)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(46, 16)
        Me.Label12.TabIndex = 300
        Me.Label12.Text = "Disc%"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(610, 183)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(27, 16)
        Me.Label6.TabIndex = 299
        Me.Label6.Text = "Rpl"
        '
        '_Label3_2
        '
        Me._Label3_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label3_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label3_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.SetIndex(Me._Label3_2, CType(2, Short))
        Me._Label3_2.Location = New System.Drawing.Point(292, 72)
        Me._Label3_2.Name = "_Label3_2"
        Me._Label3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_2.Size = New System.Drawing.Size(74, 16)
        Me._Label3_2.TabIndex = 285
        Me._Label3_2.Text = "Inv Status"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(552, 183)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(34, 16)
        Me.Label5.TabIndex = 298
        Me.Label5.Text = "Free"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(499, 183)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(32, 16)
        Me.Label2.TabIndex = 297
        Me.Label2.Text = "Qty."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Text53)
        Me.Panel1.Controls.Add(Me._Label29_6)
        Me.Panel1.Location = New System.Drawing.Point(453, 390)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(71, 48)
        Me.Panel1.TabIndex = 265
        '
        'Text53
        '
        Me.Text53.AcceptsReturn = True
        Me.Text53.BackColor = System.Drawing.SystemColors.Window
        Me.Text53.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text53.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text53.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text53.Location = New System.Drawing.Point(3, 19)
        Me.Text53.MaxLength = 20
        Me.Text53.Name = "Text53"
        Me.Text53.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text53.Size = New System.Drawing.Size(64, asToutPatientRowHeight)
        Me.Text53.TabIndex = 265
        Me.Text53.TabStop = False
        Me.Text53.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_Label29_6
        '
        Me._Label29_6.AutoSize = True
        Me._Label29_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label29_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label29_6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label29_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.SetIndex(Me._Label29_6, CType(6, Short))
        Me._Label29_6.Location = New System.Drawing.Point(1, 1)
        Me._Label29_6.Name = "_Label29_6"
        Me._Label29_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label29_6.Size = New System.Drawing.Size(70, 16)
        Me._Label29_6.TabIndex = 279
        Me._Label29_6.Text = "Curr Stock"
        '
        '_Label3_4
        '
        Me._Label3_4.AutoSize = True
        Me._Label3_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label3_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label3_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label3.SetIndex(Me._Label3_4, CType(4, Short))
        Me._Label3_4.Location = New System.Drawing.Point(4, 26)
        Me._Label3_4.Name = "_Label3_4"
        Me._Label3_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_4.Size = New System.Drawing.Size(41, 16)
        Me._Label3_4.TabIndex = 243
        Me._Label3_4.Text = "Party"
        '
        'txttoutrate1
        '
        Me.txttoutrate1.AcceptsReturn = True
        Me.txttoutrate1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txttoutrate1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txttoutrate1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txttoutrate1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txttoutrate1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txttoutrate1.Location = New System.Drawing.Point(415, 184)
        Me.txttoutrate1.MaxLength = 15
        Me.txttoutrate1.Name = "txttoutrate1"
        Me.txttoutrate1.ReadOnly = True
        Me.txttoutrate1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txttoutrate1.Size = New System.Drawing.Size(68, 15)
        Me.txttoutrate1.TabIndex = 293
        Me.txttoutrate1.TabStop = False
        Me.txttoutrate1.Tag = "Rate"
        Me.txttoutrate1.Text = "Rate"
        Me.txttoutrate1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtRefundAmount
        '
        Me.txtRefundAmount.AcceptsReturn = True
        Me.txtRefundAmount.BackColor = System.Drawing.SystemColors.Window
        Me.txtRefundAmount.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRefundAmount.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRefundAmount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRefundAmount.Location = New System.Drawing.Point(525, 400)
        Me.txtRefundAmount.MaxLength = 0
        Me.txtRefundAmount.Name = "txtRefundAmount"
        Me.txtRefundAmount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRefundAmount.Size = New System.Drawing.Size(67, 20)
        Me.txtRefundAmount.TabIndex = 270
        Me.txtRefundAmount.TabStop = False
        Me.txtRefundAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDisAmt
        '
        Me.txtDisAmt.AcceptsReturn = True
        Me.txtDisAmt.BackColor = System.Drawing.SystemColors.Window
        Me.txtDisAmt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDisAmt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDisAmt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDisAmt.Location = New System.Drawing.Point(456, 345)
        Me.txtDisAmt.MaxLength = 0
        Me.txtDisAmt.Name = "txtDisAmt"
        Me.txtDisAmt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDisAmt.Size = New System.Drawing.Size(53, 20)
        Me.txtDisAmt.TabIndex = 41
        Me.txtDisAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FText
        '
        Me.FText.AcceptsReturn = True
        Me.FText.BackColor = System.Drawing.SystemColors.Window
        Me.FText.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.FText.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FText.Location = New System.Drawing.Point(80, 327)
        Me.FText.MaxLength = 0
        Me.FText.Name = "FText"
        Me.FText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FText.Size = New System.Drawing.Size(73, 20)
        Me.FText.TabIndex = 207
        Me.FText.Text = "FText"
        Me.FText.Visible = False
        '
        'ListPrddetail
        '
        Me.ListPrddetail.BackColor = System.Drawing.SystemColors.Window
        Me.ListPrddetail.Cursor = System.Windows.Forms.Cursors.Default
        Me.ListPrddetail.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListPrddetail.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListPrddetail.ItemHeight = 14
        Me.ListPrddetail.Location = New System.Drawing.Point(344, 394)
        Me.ListPrddetail.Name = "ListPrddetail"
        Me.ListPrddetail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ListPrddetail.Size = New System.Drawing.Size(129, 74)
        Me.ListPrddetail.TabIndex = 206
        Me.ListPrddetail.TabStop = False
        Me.ListPrddetail.Visible = False
        '
        'Frame8
        '
        Me.Frame8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame8.Controls.Add(Me.Textprddetail)
        Me.Frame8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame8.Location = New System.Drawing.Point(49, 368)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame8.Size = New System.Drawing.Size(211, 93)
        Me.Frame8.TabIndex = 42
        Me.Frame8.TabStop = False
        Me.Frame8.Text = "Product Information"
        Me.Frame8.Visible = False
        '
        'Textprddetail
        '
        Me.Textprddetail.Location = New System.Drawing.Point(5, 18)
        Me.Textprddetail.Multiline = True
        Me.Textprddetail.Name = "Textprddetail"
        Me.Textprddetail.Size = New System.Drawing.Size(201, 71)
        Me.Textprddetail.TabIndex = 0
        '
        'Check9
        '
        Me.Check9.BackColor = System.Drawing.SystemColors.Control
        Me.Check9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check9.Location = New System.Drawing.Point(168, 180)
        Me.Check9.Name = "Check9"
        Me.Check9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check9.Size = New System.Drawing.Size(57, 17)
        Me.Check9.TabIndex = 194
        Me.Check9.Text = "Check9"
        Me.Check9.UseVisualStyleBackColor = False
        Me.Check9.Visible = False
        '
        'Check8
        '
        Me.Check8.BackColor = System.Drawing.SystemColors.Control
        Me.Check8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check8.Location = New System.Drawing.Point(9, 187)
        Me.Check8.Name = "Check8"
        Me.Check8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check8.Size = New System.Drawing.Size(65, 12)
        Me.Check8.TabIndex = 193
        Me.Check8.Text = "Check8"
        Me.Check8.UseVisualStyleBackColor = False
        Me.Check8.Visible = False
        '
        'Text70
        '
        Me.Text70.AcceptsReturn = True
        Me.Text70.BackColor = System.Drawing.SystemColors.Window
        Me.Text70.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text70.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text70.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text70.Location = New System.Drawing.Point(224, 180)
        Me.Text70.MaxLength = 0
        Me.Text70.Name = "Text70"
        Me.Text70.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text70.Size = New System.Drawing.Size(17, 20)
        Me.Text70.TabIndex = 191
        Me.Text70.Visible = False
        '
        'List43
        '
        Me.List43.BackColor = System.Drawing.SystemColors.Window
        Me.List43.Cursor = System.Windows.Forms.Cursors.Default
        Me.List43.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List43.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List43.ItemHeight = 16
        Me.List43.Location = New System.Drawing.Point(304, 442)
        Me.List43.Name = "List43"
        Me.List43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List43.Size = New System.Drawing.Size(65, 20)
        Me.List43.TabIndex = 190
        Me.List43.TabStop = False
        Me.List43.Visible = False
        '
        'Text35
        '
        Me.Text35.AcceptsReturn = True
        Me.Text35.BackColor = System.Drawing.SystemColors.Window
        Me.Text35.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text35.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text35.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text35.Location = New System.Drawing.Point(8, 327)
        Me.Text35.MaxLength = 14
        Me.Text35.Name = "Text35"
        Me.Text35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text35.Size = New System.Drawing.Size(57, 22)
        Me.Text35.TabIndex = 63
        Me.Text35.TabStop = False
        Me.Text35.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Text35.Visible = False
        '
        'ListGrid
        '
        Me.ListGrid.CausesValidation = False
        Me.ListGrid.DataSource = Nothing
        Me.ListGrid.Location = New System.Drawing.Point(5, 228)
        Me.ListGrid.Name = "ListGrid"
        Me.ListGrid.OcxState = CType(resources.GetObject("ListGrid.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ListGrid.Size = New System.Drawing.Size(772, 111)
        Me.ListGrid.TabIndex = 201
        '
        'txtFalseFocus
        '
        Me.txtFalseFocus.AcceptsReturn = True
        Me.txtFalseFocus.BackColor = System.Drawing.SystemColors.Window
        Me.txtFalseFocus.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFalseFocus.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFalseFocus.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFalseFocus.Location = New System.Drawing.Point(186, 203)
        Me.txtFalseFocus.MaxLength = 0
        Me.txtFalseFocus.Name = "txtFalseFocus"
        Me.txtFalseFocus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFalseFocus.Size = New System.Drawing.Size(34, 20)
        Me.txtFalseFocus.TabIndex = 269
        Me.txtFalseFocus.Text = "Text36"
        '
        '_Label29_7
        '
        Me._Label29_7.AutoSize = True
        Me._Label29_7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label29_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label29_7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label29_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.SetIndex(Me._Label29_7, CType(7, Short))
        Me._Label29_7.Location = New System.Drawing.Point(523, 386)
        Me._Label29_7.Name = "_Label29_7"
        Me._Label29_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label29_7.Size = New System.Drawing.Size(75, 16)
        Me._Label29_7.TabIndex = 280
        Me._Label29_7.Text = "Refund Amt"
        '
        '_Label29_4
        '
        Me._Label29_4.AutoSize = True
        Me._Label29_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label29_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label29_4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label29_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.SetIndex(Me._Label29_4, CType(4, Short))
        Me._Label29_4.Location = New System.Drawing.Point(607, 411)
        Me._Label29_4.Name = "_Label29_4"
        Me._Label29_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label29_4.Size = New System.Drawing.Size(79, 16)
        Me._Label29_4.TabIndex = 273
        Me._Label29_4.Text = "Rounded Off"
        '
        '_Label29_3
        '
        Me._Label29_3.AutoSize = True
        Me._Label29_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label29_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label29_3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label29_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.SetIndex(Me._Label29_3, CType(3, Short))
        Me._Label29_3.Location = New System.Drawing.Point(623, 390)
        Me._Label29_3.Name = "_Label29_3"
        Me._Label29_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label29_3.Size = New System.Drawing.Size(62, 16)
        Me._Label29_3.TabIndex = 272
        Me._Label29_3.Text = "Other Adj"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Enabled = False
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(670, 369)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(17, 16)
        Me.Label9.TabIndex = 84
        Me.Label9.Text = "%"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label3_23
        '
        Me._Label3_23.AutoSize = True
        Me._Label3_23.BackColor = System.Drawing.Color.Transparent
        Me._Label3_23.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_23.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label3_23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.SetIndex(Me._Label3_23, CType(23, Short))
        Me._Label3_23.Location = New System.Drawing.Point(678, 164)
        Me._Label3_23.Name = "_Label3_23"
        Me._Label3_23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_23.Size = New System.Drawing.Size(38, 16)
        Me._Label3_23.TabIndex = 260
        Me._Label3_23.Text = "Dis-2"
        Me._Label3_23.Visible = False
        '
        '_Label3_22
        '
        Me._Label3_22.AutoSize = True
        Me._Label3_22.BackColor = System.Drawing.Color.Transparent
        Me._Label3_22.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_22.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label3_22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.SetIndex(Me._Label3_22, CType(22, Short))
        Me._Label3_22.Location = New System.Drawing.Point(587, 164)
        Me._Label3_22.Name = "_Label3_22"
        Me._Label3_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_22.Size = New System.Drawing.Size(38, 16)
        Me._Label3_22.TabIndex = 259
        Me._Label3_22.Text = "Dis-1"
        Me._Label3_22.Visible = False
        '
        '_Label3_21
        '
        Me._Label3_21.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Label3_21.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_21.Font = New System.Drawing.Font("Wingdings", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me._Label3_21.ForeColor = System.Drawing.Color.Blue
        Me.Label3.SetIndex(Me._Label3_21, CType(21, Short))
        Me._Label3_21.Location = New System.Drawing.Point(6, 162)
        Me._Label3_21.Name = "_Label3_21"
        Me._Label3_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_21.Size = New System.Drawing.Size(27, 19)
        Me._Label3_21.TabIndex = 258
        Me._Label3_21.Text = "J"
        '
        '_Label3_20
        '
        Me._Label3_20.AutoSize = True
        Me._Label3_20.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Label3_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_20.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label3_20.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label3.SetIndex(Me._Label3_20, CType(20, Short))
        Me._Label3_20.Location = New System.Drawing.Point(33, 162)
        Me._Label3_20.Name = "_Label3_20"
        Me._Label3_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_20.Size = New System.Drawing.Size(161, 19)
        Me._Label3_20.TabIndex = 257
        Me._Label3_20.Text = "Product Information"
        '
        '_Shape3_6
        '
        Me._Shape3_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Shape3_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Shape3.SetIndex(Me._Shape3_6, CType(6, Short))
        Me._Shape3_6.Location = New System.Drawing.Point(3, 161)
        Me._Shape3_6.Name = "_Shape3_6"
        Me._Shape3_6.Size = New System.Drawing.Size(775, 21)
        Me._Shape3_6.TabIndex = 295
        '
        '_Label3_19
        '
        Me._Label3_19.AutoSize = True
        Me._Label3_19.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label3_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_19.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label3_19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.SetIndex(Me._Label3_19, CType(19, Short))
        Me._Label3_19.Location = New System.Drawing.Point(168, 390)
        Me._Label3_19.Name = "_Label3_19"
        Me._Label3_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_19.Size = New System.Drawing.Size(59, 16)
        Me._Label3_19.TabIndex = 256
        Me._Label3_19.Text = "Net Amt."
        '
        '_Label3_18
        '
        Me._Label3_18.AutoSize = True
        Me._Label3_18.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label3_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_18.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label3_18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.SetIndex(Me._Label3_18, CType(18, Short))
        Me._Label3_18.Location = New System.Drawing.Point(168, 369)
        Me._Label3_18.Name = "_Label3_18"
        Me._Label3_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_18.Size = New System.Drawing.Size(62, 16)
        Me._Label3_18.TabIndex = 255
        Me._Label3_18.Text = "Total Dis."
        '
        '_Label3_17
        '
        Me._Label3_17.AutoSize = True
        Me._Label3_17.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label3_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_17.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label3_17.ForeColor = System.Drawing.Color.Black
        Me.Label3.SetIndex(Me._Label3_17, CType(17, Short))
        Me._Label3_17.Location = New System.Drawing.Point(5, 410)
        Me._Label3_17.Name = "_Label3_17"
        Me._Label3_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_17.Size = New System.Drawing.Size(70, 16)
        Me._Label3_17.TabIndex = 253
        Me._Label3_17.Text = "No Of Item"
        '
        '_Label3_16
        '
        Me._Label3_16.AutoSize = True
        Me._Label3_16.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label3_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label3_16.ForeColor = System.Drawing.Color.Black
        Me.Label3.SetIndex(Me._Label3_16, CType(16, Short))
        Me._Label3_16.Location = New System.Drawing.Point(5, 391)
        Me._Label3_16.Name = "_Label3_16"
        Me._Label3_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_16.Size = New System.Drawing.Size(59, 16)
        Me._Label3_16.TabIndex = 252
        Me._Label3_16.Text = "Net Rate"
        '
        '_Label3_15
        '
        Me._Label3_15.AutoSize = True
        Me._Label3_15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label3_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label3_15.ForeColor = System.Drawing.Color.Black
        Me.Label3.SetIndex(Me._Label3_15, CType(15, Short))
        Me._Label3_15.Location = New System.Drawing.Point(5, 369)
        Me._Label3_15.Name = "_Label3_15"
        Me._Label3_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_15.Size = New System.Drawing.Size(59, 16)
        Me._Label3_15.TabIndex = 251
        Me._Label3_15.Text = "Total Tax"
        '
        'lblExcise
        '
        Me.lblExcise.AutoSize = True
        Me.lblExcise.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblExcise.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblExcise.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExcise.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblExcise.Location = New System.Drawing.Point(427, 369)
        Me.lblExcise.Name = "lblExcise"
        Me.lblExcise.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblExcise.Size = New System.Drawing.Size(48, 16)
        Me.lblExcise.TabIndex = 231
        Me.lblExcise.Text = "Excise"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label31.Location = New System.Drawing.Point(401, 348)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label31.Size = New System.Drawing.Size(55, 15)
        Me.Label31.TabIndex = 210
        Me.Label31.Text = "Dis(Amt)"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(235, 348)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(48, 15)
        Me.Label24.TabIndex = 209
        Me.Label24.Text = "Rs(Qty)"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label36.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label36.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label36.Location = New System.Drawing.Point(297, 369)
        Me.Label36.Name = "Label36"
        Me.Label36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label36.Size = New System.Drawing.Size(69, 16)
        Me.Label36.TabIndex = 208
        Me.Label36.Text = "ExptoPrint"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label53.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label53.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label53.Location = New System.Drawing.Point(168, 407)
        Me.Label53.Name = "Label53"
        Me.Label53.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label53.Size = New System.Drawing.Size(55, 16)
        Me.Label53.TabIndex = 189
        Me.Label53.Text = "Packing"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label10.Location = New System.Drawing.Point(300, 388)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(151, 19)
        Me.Label10.TabIndex = 188
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(315, 347)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(51, 16)
        Me.Label16.TabIndex = 185
        Me.Label16.Text = "Dis(Rs)"
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label28.Location = New System.Drawing.Point(80, 430)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(371, 22)
        Me.Label28.TabIndex = 183
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(5, 427)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(63, 16)
        Me.Label18.TabIndex = 182
        Me.Label18.Text = "Company"
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label94.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label94.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label94.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label94.Location = New System.Drawing.Point(508, 346)
        Me.Label94.Name = "Label94"
        Me.Label94.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label94.Size = New System.Drawing.Size(55, 16)
        Me.Label94.TabIndex = 174
        Me.Label94.Text = "Godown"
        Me.Label94.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label94.Visible = False
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label46.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label46.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label46.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label46.Location = New System.Drawing.Point(300, 408)
        Me.Label46.Name = "Label46"
        Me.Label46.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label46.Size = New System.Drawing.Size(151, 19)
        Me.Label46.TabIndex = 97
        Me.Label46.Text = "Box (Unit):"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label47.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label47.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.Color.Black
        Me.Label47.Location = New System.Drawing.Point(5, 348)
        Me.Label47.Name = "Label47"
        Me.Label47.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label47.Size = New System.Drawing.Size(43, 15)
        Me.Label47.TabIndex = 87
        Me.Label47.Text = "B Print"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    End Sub

End Class
