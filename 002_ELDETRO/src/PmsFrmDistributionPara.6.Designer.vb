Partial Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart7()
        Me.TextNewRecordName.TabIndex = 37
        Me.ToolTip1.SetToolTip(Me.TextNewRecordName, "Please Enter New Record Name.")
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(5, 19)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(123, 16)
        Me.Label32.TabIndex = 36
        Me.Label32.Text = "New Record Name"
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.PictureBox2)
        Me.Panel5.Controls.Add(Me.Label31)
        Me.Panel5.Location = New System.Drawing.Point(-92, -5)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(491, 24)
        Me.Panel5.TabIndex = 35
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = Global.ELDETRO.My.Resources.Resources.img2
        Me.PictureBox2.Location = New System.Drawing.Point(96, 4)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(18, 17)
        Me.PictureBox2.TabIndex = 33
        Me.PictureBox2.TabStop = False
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(119, 5)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(159, 16)
        Me.Label31.TabIndex = 32
        Me.Label31.Text = "Clone/Copy Print Record "
        '
        'PicRecName
        '
        Me.PicRecName.Image = Global.ELDETRO.My.Resources.Resources.img2
        Me.PicRecName.Location = New System.Drawing.Point(393, 33)
        Me.PicRecName.Name = "PicRecName"
        Me.PicRecName.Size = New System.Drawing.Size(18, 17)
        Me.PicRecName.TabIndex = 27
        Me.PicRecName.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicRecName, "Please Click Here To Copy Of Current Record Name.")
        '
        'TextReCordName
        '
        Me.TextReCordName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextReCordName.Location = New System.Drawing.Point(121, 32)
        Me.TextReCordName.Name = "TextReCordName"
        Me.TextReCordName.Size = New System.Drawing.Size(269, 22)
        Me.TextReCordName.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.TextReCordName, "Please Enter Record Name.")
        '
        'TextInvoiceType
        '
        Me.TextInvoiceType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextInvoiceType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextInvoiceType.Location = New System.Drawing.Point(121, 5)
        Me.TextInvoiceType.Name = "TextInvoiceType"
        Me.TextInvoiceType.Size = New System.Drawing.Size(269, 22)
        Me.TextInvoiceType.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.TextInvoiceType, "Press Enter/Double To Select Invoice Type.")
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(6, 32)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(93, 16)
        Me.Label30.TabIndex = 2
        Me.Label30.Text = "Record Name"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(6, 5)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(86, 16)
        Me.Label27.TabIndex = 0
        Me.Label27.Text = "Invoice Type"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage10)
        Me.TabControl1.Controls.Add(Me.TabPage11)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage12)
        Me.TabControl1.Controls.Add(Me.TabPage13)
        Me.TabControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(0, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(798, 560)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage10
        '
        Me.TabPage10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TabPage10.Controls.Add(Me.Panel15)
        Me.TabPage10.Location = New System.Drawing.Point(4, 24)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage10.Size = New System.Drawing.Size(790, 532)
        Me.TabPage10.TabIndex = 3
        Me.TabPage10.Text = " Window Print "
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.Panel23)
        Me.Panel15.Controls.Add(Me.Panel22)
        Me.Panel15.Controls.Add(Me.Panel19)
        Me.Panel15.Controls.Add(Me.Panel18)
        Me.Panel15.Controls.Add(Me.Panel17)
        Me.Panel15.Controls.Add(Me.Panel16)
        Me.Panel15.Controls.Add(Me.Label101)
        Me.Panel15.Controls.Add(Me.Label26)
        Me.Panel15.Controls.Add(Me.PnlWinNewRec)
        Me.Panel15.Controls.Add(Me.Label100)
        Me.Panel15.Controls.Add(Me.PicWinPreview)
        Me.Panel15.Controls.Add(Me.TxtRecordName)
        Me.Panel15.Controls.Add(Me.PicWinRecName)
        Me.Panel15.Controls.Add(Me.Label99)
        Me.Panel15.Controls.Add(Me.Label98)
        Me.Panel15.Controls.Add(Me.Label25)
        Me.Panel15.Controls.Add(Me.TxtRptFileName)
        Me.Panel15.Controls.Add(Me.Label24)
        Me.Panel15.Controls.Add(Me.Label97)
        Me.Panel15.Controls.Add(Me.CmbInvoceType)
        Me.Panel15.Controls.Add(Me.GroupBox2)
        Me.Panel15.Controls.Add(Me.GroupBox1)
        Me.Panel15.Location = New System.Drawing.Point(6, 7)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(781, 521)
        Me.Panel15.TabIndex = 0
        '
        'Panel23
        '
        Me.Panel23.BackgroundImage = Global.ELDETRO.My.Resources.Resources.rptBack
        Me.Panel23.Controls.Add(Me.PictureBox7)
        Me.Panel23.Controls.Add(Me.Label147)
        Me.Panel23.Location = New System.Drawing.Point(561, 3)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(217, 32)
        Me.Panel23.TabIndex = 667
        '
        'PictureBox7
        '
        Me.PictureBox7.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox7.Image = Global.ELDETRO.My.Resources.Resources.cms_faq
        Me.PictureBox7.Location = New System.Drawing.Point(4, 5)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(21, 22)
        Me.PictureBox7.TabIndex = 1
        Me.PictureBox7.TabStop = False
        '
        'Label147
        '
        Me.Label147.AutoSize = True
        Me.Label147.BackColor = System.Drawing.Color.Transparent
        Me.Label147.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label147.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label147.ForeColor = System.Drawing.Color.Black
        Me.Label147.Location = New System.Drawing.Point(35, 7)
        Me.Label147.Name = "Label147"
        Me.Label147.Size = New System.Drawing.Size(180, 19)
        Me.Label147.TabIndex = 0
        Me.Label147.Text = "Help For Window Print"
        '
        'Panel22
        '
        Me.Panel22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel22.Controls.Add(Me.RdbCR13Rpt)
        Me.Panel22.Controls.Add(Me.RdbCR9Rpt)
        Me.Panel22.Location = New System.Drawing.Point(136, 3)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(177, 18)
        Me.Panel22.TabIndex = 56
        '
        'RdbCR13Rpt
        '
        Me.RdbCR13Rpt.AutoSize = True
        Me.RdbCR13Rpt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RdbCR13Rpt.Location = New System.Drawing.Point(83, -2)
        Me.RdbCR13Rpt.Name = "RdbCR13Rpt"
        Me.RdbCR13Rpt.Size = New System.Drawing.Size(91, 19)
        Me.RdbCR13Rpt.TabIndex = 6
        Me.RdbCR13Rpt.TabStop = True
        Me.RdbCR13Rpt.Text = "CR13 New"
        Me.ToolTip1.SetToolTip(Me.RdbCR13Rpt, "Please Checked CR13 New Design Records.")
        Me.RdbCR13Rpt.UseVisualStyleBackColor = True
        '
        'RdbCR9Rpt
        '
        Me.RdbCR9Rpt.AutoSize = True
        Me.RdbCR9Rpt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RdbCR9Rpt.Location = New System.Drawing.Point(3, -2)
        Me.RdbCR9Rpt.Name = "RdbCR9Rpt"
        Me.RdbCR9Rpt.Size = New System.Drawing.Size(51, 19)
        Me.RdbCR9Rpt.TabIndex = 5
        Me.RdbCR9Rpt.TabStop = True
        Me.RdbCR9Rpt.Text = "CR9"
        Me.ToolTip1.SetToolTip(Me.RdbCR9Rpt, "Please Checked CR9 Old Design Records.")
        Me.RdbCR9Rpt.UseVisualStyleBackColor = True
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.ChkPrePrintedInvoce)
        Me.Panel19.Location = New System.Drawing.Point(0, 299)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(693, 21)
        Me.Panel19.TabIndex = 6
        '
        'ChkPrePrintedInvoce
        '
        Me.ChkPrePrintedInvoce.AutoSize = True
        Me.ChkPrePrintedInvoce.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkPrePrintedInvoce.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkPrePrintedInvoce.Location = New System.Drawing.Point(8, 2)
        Me.ChkPrePrintedInvoce.Name = "ChkPrePrintedInvoce"
        Me.ChkPrePrintedInvoce.Size = New System.Drawing.Size(219, 19)
        Me.ChkPrePrintedInvoce.TabIndex = 0
        Me.ChkPrePrintedInvoce.Text = "Setting For Pre-Printed Invoice"
        Me.ToolTip1.SetToolTip(Me.ChkPrePrintedInvoce, "Please Checked Setting For Pre-Printed Invoice")
        Me.ChkPrePrintedInvoce.UseVisualStyleBackColor = False
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.ChkPrintPartyCurrentBalance)
        Me.Panel18.Location = New System.Drawing.Point(0, 132)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(693, 21)
        Me.Panel18.TabIndex = 3
        '
        'ChkPrintPartyCurrentBalance
        '
        Me.ChkPrintPartyCurrentBalance.AutoSize = True
        Me.ChkPrintPartyCurrentBalance.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkPrintPartyCurrentBalance.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkPrintPartyCurrentBalance.Location = New System.Drawing.Point(8, 1)
        Me.ChkPrintPartyCurrentBalance.Name = "ChkPrintPartyCurrentBalance"
        Me.ChkPrintPartyCurrentBalance.Size = New System.Drawing.Size(207, 19)
        Me.ChkPrintPartyCurrentBalance.TabIndex = 0
        Me.ChkPrintPartyCurrentBalance.Text = "Print Party's Current Balance"
        Me.ToolTip1.SetToolTip(Me.ChkPrintPartyCurrentBalance, "Please Checked Print Party's Current Balance.")
        Me.ChkPrintPartyCurrentBalance.UseVisualStyleBackColor = False
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.RdOrderByProductEntry)
        Me.Panel17.Controls.Add(Me.RdOrderByProductName)
        Me.Panel17.Controls.Add(Me.Label96)
        Me.Panel17.Controls.Add(Me.ChkPrintAdjustmentDetails)
        Me.Panel17.Location = New System.Drawing.Point(0, 214)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(693, 80)
        Me.Panel17.TabIndex = 5
        '
        'RdOrderByProductEntry
        '
        Me.RdOrderByProductEntry.AutoSize = True
        Me.RdOrderByProductEntry.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RdOrderByProductEntry.Location = New System.Drawing.Point(39, 19)
        Me.RdOrderByProductEntry.Name = "RdOrderByProductEntry"
        Me.RdOrderByProductEntry.Size = New System.Drawing.Size(168, 19)
        Me.RdOrderByProductEntry.TabIndex = 6
        Me.RdOrderByProductEntry.TabStop = True
        Me.RdOrderByProductEntry.Text = "Order By Product Entry"
        Me.ToolTip1.SetToolTip(Me.RdOrderByProductEntry, "Please Ckecked Order By Product Entry.")
        Me.RdOrderByProductEntry.UseVisualStyleBackColor = True
        '
        'RdOrderByProductName
        '
        Me.RdOrderByProductName.AutoSize = True
        Me.RdOrderByProductName.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RdOrderByProductName.Location = New System.Drawing.Point(39, 39)
        Me.RdOrderByProductName.Name = "RdOrderByProductName"
        Me.RdOrderByProductName.Size = New System.Drawing.Size(174, 19)
        Me.RdOrderByProductName.TabIndex = 7
        Me.RdOrderByProductName.TabStop = True
        Me.RdOrderByProductName.Text = "Order By Product Name"
        Me.ToolTip1.SetToolTip(Me.RdOrderByProductName, "Please Checked Order By Product Name.")
        Me.RdOrderByProductName.UseVisualStyleBackColor = True
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label96.Location = New System.Drawing.Point(6, 2)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(120, 16)
        Me.Label96.TabIndex = 45
        Me.Label96.Text = "Product Print Order"
        '
        'ChkPrintAdjustmentDetails
        '
        Me.ChkPrintAdjustmentDetails.AutoSize = True
        Me.ChkPrintAdjustmentDetails.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkPrintAdjustmentDetails.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkPrintAdjustmentDetails.Location = New System.Drawing.Point(8, 60)
        Me.ChkPrintAdjustmentDetails.Name = "ChkPrintAdjustmentDetails"
        Me.ChkPrintAdjustmentDetails.Size = New System.Drawing.Size(177, 19)
        Me.ChkPrintAdjustmentDetails.TabIndex = 8
        Me.ChkPrintAdjustmentDetails.Text = "Print Adjustment Details"
        Me.ToolTip1.SetToolTip(Me.ChkPrintAdjustmentDetails, "Please Checked Print Adjustment Details.")
        Me.ChkPrintAdjustmentDetails.UseVisualStyleBackColor = False
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.BtnClose)
        Me.Panel16.Controls.Add(Me.BtnDelete)
        Me.Panel16.Controls.Add(Me.BtnAccept)
        Me.Panel16.Location = New System.Drawing.Point(0, 472)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(693, 45)
        Me.Panel16.TabIndex = 8
        '
        'BtnClose
        '
        Me.BtnClose.BackColor = System.Drawing.Color.Lime
        Me.BtnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnClose.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnClose.Location = New System.Drawing.Point(590, 6)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(98, 30)
        Me.BtnClose.TabIndex = 22
        Me.BtnClose.Text = "&Close"
        Me.ToolTip1.SetToolTip(Me.BtnClose, "Press Alt+C To Close.")
        Me.BtnClose.UseVisualStyleBackColor = False
        '
        'BtnDelete
        '
        Me.BtnDelete.BackColor = System.Drawing.Color.Lime
        Me.BtnDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnDelete.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnDelete.Location = New System.Drawing.Point(481, 6)
        Me.BtnDelete.Name = "BtnDelete"
        Me.BtnDelete.Size = New System.Drawing.Size(98, 30)
        Me.BtnDelete.TabIndex = 21
        Me.BtnDelete.Text = "&Delete"
        Me.ToolTip1.SetToolTip(Me.BtnDelete, "Press Alt+D To Delete.")
        Me.BtnDelete.UseVisualStyleBackColor = False
        '
        'BtnAccept
        '
        Me.BtnAccept.BackColor = System.Drawing.Color.Lime
        Me.BtnAccept.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnAccept.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnAccept.Location = New System.Drawing.Point(369, 6)
        Me.BtnAccept.Name = "BtnAccept"
        Me.BtnAccept.Size = New System.Drawing.Size(98, 30)
        Me.BtnAccept.TabIndex = 20
        Me.BtnAccept.Text = "&Accept"
        Me.ToolTip1.SetToolTip(Me.BtnAccept, "Press Alt+A/M To Accept/Modify.")
        Me.BtnAccept.UseVisualStyleBackColor = False
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label101.Location = New System.Drawing.Point(8, 26)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(86, 16)
        Me.Label101.TabIndex = 33
        Me.Label101.Text = "Invoice Type"
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Gray
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(-44, 469)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(910, 1)
        Me.Label26.TabIndex = 54
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'PnlWinNewRec
        '
        Me.PnlWinNewRec.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PnlWinNewRec.Controls.Add(Me.Panel4)
        Me.PnlWinNewRec.Controls.Add(Me.BtnCloseNewRecord)
        Me.PnlWinNewRec.Controls.Add(Me.Label28)
        Me.PnlWinNewRec.Controls.Add(Me.BtnSave)
        Me.PnlWinNewRec.Controls.Add(Me.TxtNewRecordName)
        Me.PnlWinNewRec.Location = New System.Drawing.Point(401, 22)
        Me.PnlWinNewRec.Name = "PnlWinNewRec"
        Me.PnlWinNewRec.Size = New System.Drawing.Size(292, 101)
        Me.PnlWinNewRec.TabIndex = 9
        Me.PnlWinNewRec.Visible = False
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.PicCopyPrintRecord)
        Me.Panel4.Controls.Add(Me.Label29)
        Me.Panel4.Location = New System.Drawing.Point(-93, -3)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(491, 24)
        Me.Panel4.TabIndex = 34
        '
        'PicCopyPrintRecord
        '
        Me.PicCopyPrintRecord.Image = Global.ELDETRO.My.Resources.Resources.img2
        Me.PicCopyPrintRecord.Location = New System.Drawing.Point(96, 2)
        Me.PicCopyPrintRecord.Name = "PicCopyPrintRecord"
        Me.PicCopyPrintRecord.Size = New System.Drawing.Size(18, 17)
        Me.PicCopyPrintRecord.TabIndex = 33
        Me.PicCopyPrintRecord.TabStop = False
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(119, 4)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(159, 16)
        Me.Label29.TabIndex = 32
        Me.Label29.Text = "Clone/Copy Print Record "
        '
        'BtnCloseNewRecord
        '
        Me.BtnCloseNewRecord.BackColor = System.Drawing.Color.Lime
        Me.BtnCloseNewRecord.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnCloseNewRecord.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCloseNewRecord.Location = New System.Drawing.Point(205, 70)
        Me.BtnCloseNewRecord.Name = "BtnCloseNewRecord"
        Me.BtnCloseNewRecord.Size = New System.Drawing.Size(81, 27)
        Me.BtnCloseNewRecord.TabIndex = 33
        Me.BtnCloseNewRecord.Text = "C&lose"
        Me.ToolTip1.SetToolTip(Me.BtnCloseNewRecord, "Press L To Close.")
        Me.BtnCloseNewRecord.UseVisualStyleBackColor = False
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(1, 26)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(123, 16)
        Me.Label28.TabIndex = 29
        Me.Label28.Text = "New Record Name"
        '
        'BtnSave
        '
        Me.BtnSave.BackColor = System.Drawing.Color.Lime
        Me.BtnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnSave.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnSave.Location = New System.Drawing.Point(96, 70)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(81, 27)
        Me.BtnSave.TabIndex = 31
        Me.BtnSave.Text = "&Save"
        Me.ToolTip1.SetToolTip(Me.BtnSave, "Press Alt+S To Save New Record Name" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.BtnSave.UseVisualStyleBackColor = False
        '
        'TxtNewRecordName
        '
        Me.TxtNewRecordName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtNewRecordName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNewRecordName.Location = New System.Drawing.Point(2, 44)
        Me.TxtNewRecordName.Name = "TxtNewRecordName"
        Me.TxtNewRecordName.Size = New System.Drawing.Size(284, 22)
        Me.TxtNewRecordName.TabIndex = 28
        Me.ToolTip1.SetToolTip(Me.TxtNewRecordName, "Please Enter New Record Name.")
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label100.Location = New System.Drawing.Point(8, 53)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(93, 16)
        Me.Label100.TabIndex = 39
        Me.Label100.Text = "Record Name"
        '
        'PicWinPreview
        '
        Me.PicWinPreview.BackgroundImage = Global.ELDETRO.My.Resources.Resources.PrintPreview
        Me.PicWinPreview.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PicWinPreview.Location = New System.Drawing.Point(369, 93)
        Me.PicWinPreview.Name = "PicWinPreview"
        Me.PicWinPreview.Size = New System.Drawing.Size(24, 20)
        Me.PicWinPreview.TabIndex = 55
        Me.PicWinPreview.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicWinPreview, "Click Here For Preview.")
        '
        'TxtRecordName
        '
        Me.TxtRecordName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtRecordName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRecordName.Location = New System.Drawing.Point(120, 52)
        Me.TxtRecordName.Name = "TxtRecordName"
        Me.TxtRecordName.Size = New System.Drawing.Size(250, 22)
        Me.TxtRecordName.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.TxtRecordName, "Please Enter Record Name.")
        '
        'PicWinRecName
        '
        Me.PicWinRecName.Image = Global.ELDETRO.My.Resources.Resources.img2
        Me.PicWinRecName.Location = New System.Drawing.Point(371, 53)
        Me.PicWinRecName.Name = "PicWinRecName"
        Me.PicWinRecName.Size = New System.Drawing.Size(18, 17)
        Me.PicWinRecName.TabIndex = 55
        Me.PicWinRecName.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicWinRecName, "Please Click Here To Copy Of Current Record Name.")
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label99.ForeColor = System.Drawing.Color.Gray
        Me.Label99.Location = New System.Drawing.Point(119, 74)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(268, 13)
        Me.Label99.TabIndex = 37
        Me.Label99.Text = "Name of Printing Format To Be Displayed While printing"
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label98.Location = New System.Drawing.Point(8, 91)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(94, 16)
        Me.Label98.TabIndex = 42
        Me.Label98.Text = "Rpt File Name"
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Gray
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(-67, 296)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(910, 1)
        Me.Label25.TabIndex = 27
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'TxtRptFileName
        '
        Me.TxtRptFileName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtRptFileName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRptFileName.Location = New System.Drawing.Point(120, 92)
        Me.TxtRptFileName.Name = "TxtRptFileName"
        Me.TxtRptFileName.Size = New System.Drawing.Size(250, 22)
        Me.TxtRptFileName.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.TxtRptFileName, "Please Enter Rpt File Name.")
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Gray
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(-21, 130)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(910, 1)
        Me.Label24.TabIndex = 25
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label97.ForeColor = System.Drawing.Color.Gray
        Me.Label97.Location = New System.Drawing.Point(120, 114)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(138, 13)
        Me.Label97.TabIndex = 41
        Me.Label97.Text = "Name of Crystal Report File."
        '
        'CmbInvoceType
        '
        Me.CmbInvoceType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CmbInvoceType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CmbInvoceType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbInvoceType.Location = New System.Drawing.Point(120, 26)
        Me.CmbInvoceType.Name = "CmbInvoceType"
        Me.CmbInvoceType.Size = New System.Drawing.Size(269, 22)
        Me.CmbInvoceType.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.CmbInvoceType, "Press Enter/Dubble Click To  Select Invoce Type.")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RdProductGroupWise)
        Me.GroupBox2.Controls.Add(Me.RdCompanyWise)
        Me.GroupBox2.Controls.Add(Me.Label36)
        Me.GroupBox2.Location = New System.Drawing.Point(0, 154)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(693, 59)
        Me.GroupBox2.TabIndex = 4
        '
        'RdProductGroupWise
        '
        Me.RdProductGroupWise.AutoSize = True
        Me.RdProductGroupWise.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RdProductGroupWise.Location = New System.Drawing.Point(39, 38)
        Me.RdProductGroupWise.Name = "RdProductGroupWise"
        Me.RdProductGroupWise.Size = New System.Drawing.Size(155, 19)
        Me.RdProductGroupWise.TabIndex = 5
        Me.RdProductGroupWise.TabStop = True
        Me.RdProductGroupWise.Text = " Product Group Wise"
        Me.ToolTip1.SetToolTip(Me.RdProductGroupWise, "Please Checked Product Group Wise.")
        Me.RdProductGroupWise.UseVisualStyleBackColor = True
        '
        'RdCompanyWise
        '
        Me.RdCompanyWise.AutoSize = True
        Me.RdCompanyWise.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RdCompanyWise.Location = New System.Drawing.Point(39, 18)
        Me.RdCompanyWise.Name = "RdCompanyWise"
        Me.RdCompanyWise.Size = New System.Drawing.Size(118, 19)
        Me.RdCompanyWise.TabIndex = 4
        Me.RdCompanyWise.TabStop = True
        Me.RdCompanyWise.Text = "Company Wise"
        Me.ToolTip1.SetToolTip(Me.RdCompanyWise, "Please Checked Company Wise.")
        Me.RdCompanyWise.UseVisualStyleBackColor = True
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(6, 3)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(202, 16)
        Me.Label36.TabIndex = 0
        Me.Label36.Text = "Print Discount And Tax Summary"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label37)
        Me.GroupBox1.Controls.Add(Me.TxtWidth)
        Me.GroupBox1.Controls.Add(Me.TxtHeight)
        Me.GroupBox1.Controls.Add(Me.Label39)
        Me.GroupBox1.Controls.Add(Me.Label64)
        Me.GroupBox1.Controls.Add(Me.Panel13)
        Me.GroupBox1.Controls.Add(Me.TxtRight)
        Me.GroupBox1.Controls.Add(Me.TxtLeft)
        Me.GroupBox1.Controls.Add(Me.TxtBottom)
        Me.GroupBox1.Controls.Add(Me.TxtTop)
        Me.GroupBox1.Controls.Add(Me.Label68)
        Me.GroupBox1.Controls.Add(Me.Label70)
        Me.GroupBox1.Controls.Add(Me.Label75)
        Me.GroupBox1.Controls.Add(Me.Label92)
        Me.GroupBox1.Controls.Add(Me.ChkCustomPaperSizeAndPageMargin)
        Me.GroupBox1.Controls.Add(Me.RdLandscape)
        Me.GroupBox1.Controls.Add(Me.RdPortrait)
        Me.GroupBox1.Controls.Add(Me.Label94)
        Me.GroupBox1.Controls.Add(Me.ChkProductDetailsHeader)
        Me.GroupBox1.Controls.Add(Me.Panel14)
        Me.GroupBox1.Location = New System.Drawing.Point(37, 322)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(656, 145)
        Me.GroupBox1.TabIndex = 7
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.Color.Gray
        Me.Label37.Location = New System.Drawing.Point(203, 5)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(300, 13)
        Me.Label37.TabIndex = 1
        Me.Label37.Text = "Check True If You have printed Invoice With Product Header."
        '
        'TxtWidth
        '
        Me.TxtWidth.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtWidth.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWidth.Location = New System.Drawing.Point(96, 119)
        Me.TxtWidth.Name = "TxtWidth"
        Me.TxtWidth.Size = New System.Drawing.Size(63, 22)
        Me.TxtWidth.TabIndex = 15
        Me.TxtWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtWidth, "Please Enter Width.")
        '
        'TxtHeight
        '
        Me.TxtHeight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtHeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHeight.Location = New System.Drawing.Point(29, 119)
        Me.TxtHeight.Name = "TxtHeight"
        Me.TxtHeight.Size = New System.Drawing.Size(63, 22)
        Me.TxtHeight.TabIndex = 14
        Me.TxtHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtHeight, "Please Enter Height.")
        '
        'Label39
        '
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(96, 99)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(63, 17)
        Me.Label39.TabIndex = 27
        Me.Label39.Text = "Width"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label64
        '
        Me.Label64.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.Location = New System.Drawing.Point(29, 99)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(67, 17)
        Me.Label64.TabIndex = 26
        Me.Label64.Text = "Height"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel13
        '
        Me.Panel13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel13.Controls.Add(Me.Label65)
        Me.Panel13.Location = New System.Drawing.Point(48, 73)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(90, 37)
        Me.Panel13.TabIndex = 32
        '
        'Label65
        '
        Me.Label65.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label65.Location = New System.Drawing.Point(3, 3)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(83, 17)
        Me.Label65.TabIndex = 0
        Me.Label65.Text = "Paper Size"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtRight
        '
        Me.TxtRight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRight.Location = New System.Drawing.Point(391, 119)
        Me.TxtRight.Name = "TxtRight"
        Me.TxtRight.Size = New System.Drawing.Size(63, 22)
        Me.TxtRight.TabIndex = 19
        Me.TxtRight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtRight, "Please Enter Right.")
        '
        'TxtLeft
        '
        Me.TxtLeft.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLeft.Location = New System.Drawing.Point(324, 119)
        Me.TxtLeft.Name = "TxtLeft"
        Me.TxtLeft.Size = New System.Drawing.Size(63, 22)
        Me.TxtLeft.TabIndex = 18
        Me.TxtLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtLeft, "Please Enter Left.")
        '
        'TxtBottom
        '
        Me.TxtBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtBottom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBottom.Location = New System.Drawing.Point(257, 119)
        Me.TxtBottom.Name = "TxtBottom"
        Me.TxtBottom.Size = New System.Drawing.Size(63, 22)
        Me.TxtBottom.TabIndex = 17
        Me.TxtBottom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtBottom, "Please Enter Bottom.")
        '
        'TxtTop
        '
        Me.TxtTop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTop.Location = New System.Drawing.Point(190, 119)
        Me.TxtTop.Name = "TxtTop"
        Me.TxtTop.Size = New System.Drawing.Size(63, 22)
        Me.TxtTop.TabIndex = 16
        Me.TxtTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtTop, "Please Enter Top.")
        '
        'Label68
        '
        Me.Label68.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.Location = New System.Drawing.Point(389, 99)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(65, 21)
        Me.Label68.TabIndex = 31
        Me.Label68.Text = "Right"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label70
        '
        Me.Label70.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.Location = New System.Drawing.Point(322, 99)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(67, 21)
        Me.Label70.TabIndex = 30
        Me.Label70.Text = "Left"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label75
        '
        Me.Label75.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.Location = New System.Drawing.Point(255, 99)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(66, 19)
        Me.Label75.TabIndex = 29
        Me.Label75.Text = "Bottom"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label92
        '
        Me.Label92.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label92.Location = New System.Drawing.Point(190, 99)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(65, 22)
        Me.Label92.TabIndex = 28
        Me.Label92.Text = "Top" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label92.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChkCustomPaperSizeAndPageMargin
        '
        Me.ChkCustomPaperSizeAndPageMargin.AutoSize = True
        Me.ChkCustomPaperSizeAndPageMargin.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkCustomPaperSizeAndPageMargin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkCustomPaperSizeAndPageMargin.Location = New System.Drawing.Point(1, 50)
        Me.ChkCustomPaperSizeAndPageMargin.Name = "ChkCustomPaperSizeAndPageMargin"
        Me.ChkCustomPaperSizeAndPageMargin.Size = New System.Drawing.Size(259, 19)
        Me.ChkCustomPaperSizeAndPageMargin.TabIndex = 13
        Me.ChkCustomPaperSizeAndPageMargin.Text = "Custom Paper Size And Page Margin"
        Me.ToolTip1.SetToolTip(Me.ChkCustomPaperSizeAndPageMargin, "Please Checked Custom Paper Size And Page Margin")
        Me.ChkCustomPaperSizeAndPageMargin.UseVisualStyleBackColor = False
        '
        'RdLandscape
        '
        Me.RdLandscape.AutoSize = True
        Me.RdLandscape.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RdLandscape.Location = New System.Drawing.Point(213, 26)
        Me.RdLandscape.Name = "RdLandscape"
        Me.RdLandscape.Size = New System.Drawing.Size(94, 19)
        Me.RdLandscape.TabIndex = 12
        Me.RdLandscape.TabStop = True
        Me.RdLandscape.Text = "Landscape"
        Me.ToolTip1.SetToolTip(Me.RdLandscape, "Please Checked Landscape.")
        Me.RdLandscape.UseVisualStyleBackColor = True
        '
        'RdPortrait
        '
        Me.RdPortrait.AutoSize = True
        Me.RdPortrait.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RdPortrait.Location = New System.Drawing.Point(125, 26)
        Me.RdPortrait.Name = "RdPortrait"
        Me.RdPortrait.Size = New System.Drawing.Size(71, 19)
        Me.RdPortrait.TabIndex = 11
        Me.RdPortrait.TabStop = True
        Me.RdPortrait.Text = "Portrait"
        Me.ToolTip1.SetToolTip(Me.RdPortrait, "Please Checked Portrait.")
        Me.RdPortrait.UseVisualStyleBackColor = True
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label94.Location = New System.Drawing.Point(-2, 25)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(112, 16)
        Me.Label94.TabIndex = 2
        Me.Label94.Text = "Paper Orientation"
        '
        'ChkProductDetailsHeader
        '
        Me.ChkProductDetailsHeader.AutoSize = True
        Me.ChkProductDetailsHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkProductDetailsHeader.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkProductDetailsHeader.Location = New System.Drawing.Point(1, 1)
        Me.ChkProductDetailsHeader.Name = "ChkProductDetailsHeader"
        Me.ChkProductDetailsHeader.Size = New System.Drawing.Size(206, 19)
        Me.ChkProductDetailsHeader.TabIndex = 10
        Me.ChkProductDetailsHeader.Text = "Hide Product Details Header"
        Me.ToolTip1.SetToolTip(Me.ChkProductDetailsHeader, "Please Checked Hide Product Details Header")
        Me.ChkProductDetailsHeader.UseVisualStyleBackColor = False
        '
        'Panel14
        '
        Me.Panel14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel14.Controls.Add(Me.Label95)
        Me.Panel14.Location = New System.Drawing.Point(216, 73)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(204, 43)
        Me.Panel14.TabIndex = 32
        '
        'Label95
        '
        Me.Label95.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label95.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label95.Location = New System.Drawing.Point(3, 3)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(196, 18)
        Me.Label95.TabIndex = 0
        Me.Label95.Text = "Paper Margin"
        Me.Label95.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabPage11
        '
        Me.TabPage11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TabPage11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage11.Controls.Add(Me.TxtTaxPrintsize)
        Me.TabPage11.Controls.Add(Me.Label161)
        Me.TabPage11.Controls.Add(Me.TxtTaxCol)
        Me.TabPage11.Controls.Add(Me.Label162)
        Me.TabPage11.Controls.Add(Me.ChkPrinttaxtype)
        Me.TabPage11.Controls.Add(Me.TxtGetUpSize)
        Me.TabPage11.Controls.Add(Me.Label151)
        Me.TabPage11.Controls.Add(Me.txtGetupCol)
        Me.TabPage11.Controls.Add(Me.Label143)
        Me.TabPage11.Controls.Add(Me.ChkGetUp)
        Me.TabPage11.Controls.Add(Me.Panel27)
        Me.TabPage11.Controls.Add(Me.Label135)
        Me.TabPage11.Controls.Add(Me.Label136)
        Me.TabPage11.Controls.Add(Me.ChkRack)
        Me.TabPage11.Controls.Add(Me.TxtRackCol)
        Me.TabPage11.Controls.Add(Me.TxtRackPrintName)
        Me.TabPage11.Controls.Add(Me.Label133)
        Me.TabPage11.Controls.Add(Me.TxtProdGroupPrintsize)
        Me.TabPage11.Controls.Add(Me.TxtProdGroupCol)
        Me.TabPage11.Controls.Add(Me.Label134)
        Me.TabPage11.Controls.Add(Me.ChkProdGroup)
        Me.TabPage11.Controls.Add(Me.Label131)
        Me.TabPage11.Controls.Add(Me.TxtProductPrintNamePrintSize)
        Me.TabPage11.Controls.Add(Me.TxtProductPrintNameCol)
        Me.TabPage11.Controls.Add(Me.Label132)
        Me.TabPage11.Controls.Add(Me.TxtProductCodeStyle)
        Me.TabPage11.Controls.Add(Me.TxtMrpStyle)
        Me.TabPage11.Controls.Add(Me.TxtPrintMidStyle)
        Me.TabPage11.Controls.Add(Me.Label128)
        Me.TabPage11.Controls.Add(Me.Label126)
        Me.TabPage11.Controls.Add(Me.TxtExpDateCol)
        Me.TabPage11.Controls.Add(Me.TxtExpDatePrint)
        Me.TabPage11.Controls.Add(Me.ChkExpDate)
        Me.TabPage11.Controls.Add(Me.Label124)
        Me.TabPage11.Controls.Add(Me.TxtMfgDateCol)
        Me.TabPage11.Controls.Add(Me.TxtMfgDatePrint)
        Me.TabPage11.Controls.Add(Me.ChkMfgDate)
        Me.TabPage11.Controls.Add(Me.TxtExpDateFormat)
        Me.TabPage11.Controls.Add(Me.Label123)
        Me.TabPage11.Controls.Add(Me.TxtProductCodePrintSize)
        Me.TabPage11.Controls.Add(Me.TxtProductCodeCol)
        Me.TabPage11.Controls.Add(Me.ChkProductCode)
        Me.TabPage11.Controls.Add(Me.Label120)
        Me.TabPage11.Controls.Add(Me.Label117)
        Me.TabPage11.Controls.Add(Me.TxtTradeRateCol)
        Me.TabPage11.Controls.Add(Me.TxtTradeRatePrint)
        Me.TabPage11.Controls.Add(Me.ChkTradeRate)
        Me.TabPage11.Controls.Add(Me.Label116)
        Me.TabPage11.Controls.Add(Me.TxtSaleRateCol)
        Me.TabPage11.Controls.Add(Me.TxtSaleRatePrint)
        Me.TabPage11.Controls.Add(Me.ChkSaleRate)
        Me.TabPage11.Controls.Add(Me.Label113)
        Me.TabPage11.Controls.Add(Me.TxtMrpCol)
        Me.TabPage11.Controls.Add(Me.TxtMrpPrint)
        Me.TabPage11.Controls.Add(Me.ChkMrp)
        Me.TabPage11.Controls.Add(Me.BtnBarCodeClose)
        Me.TabPage11.Controls.Add(Me.BtnBarCodeDelete)
        Me.TabPage11.Controls.Add(Me.BtnBarCodeAccept)
        Me.TabPage11.Controls.Add(Me.Label112)
        Me.TabPage11.Controls.Add(Me.ChkQty)
        Me.TabPage11.Controls.Add(Me.TxtQtyCol)
        Me.TabPage11.Controls.Add(Me.Label110)
        Me.TabPage11.Controls.Add(Me.Label111)
        Me.TabPage11.Controls.Add(Me.TxtMfgPrintSize)
        Me.TabPage11.Controls.Add(Me.TxtMfgCol)
        Me.TabPage11.Controls.Add(Me.ChkMfg)
        Me.TabPage11.Controls.Add(Me.Label109)
        Me.TabPage11.Controls.Add(Me.Label108)
        Me.TabPage11.Controls.Add(Me.txtBatchPrintSize)
        Me.TabPage11.Controls.Add(Me.TxtBatchCol)
        Me.TabPage11.Controls.Add(Me.ChkBatch)
        Me.TabPage11.Controls.Add(Me.Label107)
        Me.TabPage11.Controls.Add(Me.TxtProductPrintSize)
        Me.TabPage11.Controls.Add(Me.Txtproductcol)
        Me.TabPage11.Controls.Add(Me.Chkproduct)
        Me.TabPage11.Controls.Add(Me.Label106)
        Me.TabPage11.Controls.Add(Me.txtSnoCol)
        Me.TabPage11.Controls.Add(Me.ChkSno)
        Me.TabPage11.Controls.Add(Me.Label104)
        Me.TabPage11.Controls.Add(Me.Label105)
        Me.TabPage11.Controls.Add(Me.TxtBarCodeRecordName)
        Me.TabPage11.Controls.Add(Me.PictureBox1)
        Me.TabPage11.Controls.Add(Me.TxtBarCodeInvoice)
        Me.TabPage11.Controls.Add(Me.TxtPage2Pos)
        Me.TabPage11.Controls.Add(Me.TxtPage2PosLine)
        Me.TabPage11.Controls.Add(Me.ChkPage2)
        Me.TabPage11.Controls.Add(Me.Label102)
        Me.TabPage11.Controls.Add(Me.Label103)
        Me.TabPage11.Controls.Add(Me.TxtMfgStyle)
        Me.TabPage11.Controls.Add(Me.Label20)
        Me.TabPage11.Controls.Add(Me.TxtLine2)
        Me.TabPage11.Controls.Add(Me.Label19)
        Me.TabPage11.Controls.Add(Me.TxtLine1)
        Me.TabPage11.Controls.Add(Me.Label18)
        Me.TabPage11.Controls.Add(Me.TxtPrintPosLine)
        Me.TabPage11.Controls.Add(Me.Label17)
        Me.TabPage11.Controls.Add(Me.TxtPrintPos)
        Me.TabPage11.Controls.Add(Me.Label16)
        Me.TabPage11.Controls.Add(Me.TxtPrint2)
        Me.TabPage11.Controls.Add(Me.Label15)
        Me.TabPage11.Controls.Add(Me.Label115)
        Me.TabPage11.Controls.Add(Me.Label119)
        Me.TabPage11.Controls.Add(Me.Label121)
        Me.TabPage11.Controls.Add(Me.Label122)
        Me.TabPage11.Controls.Add(Me.ChkProductPrintName)
        Me.TabPage11.Controls.Add(Me.Label114)
        Me.TabPage11.Controls.Add(Me.Label129)
        Me.TabPage11.Controls.Add(Me.Label130)
        Me.TabPage11.Controls.Add(Me.Label125)
        Me.TabPage11.Controls.Add(Me.Label127)
        Me.TabPage11.Location = New System.Drawing.Point(4, 24)
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage11.Size = New System.Drawing.Size(790, 532)
        Me.TabPage11.TabIndex = 4
        Me.TabPage11.Text = " BarCode "
        '
        'TxtTaxPrintsize
        '
        Me.TxtTaxPrintsize.AcceptsReturn = True
        Me.TxtTaxPrintsize.BackColor = System.Drawing.SystemColors.Window
        Me.TxtTaxPrintsize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTaxPrintsize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtTaxPrintsize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTaxPrintsize.Location = New System.Drawing.Point(646, 446)
        Me.TxtTaxPrintsize.MaxLength = 3
        Me.TxtTaxPrintsize.Name = "TxtTaxPrintsize"
        Me.TxtTaxPrintsize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtTaxPrintsize.Size = New System.Drawing.Size(100, 22)
        Me.TxtTaxPrintsize.TabIndex = 57
        Me.TxtTaxPrintsize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtTaxPrintsize, "Please Enter Size Of Product Name.")
        '
        'Label161
        '
        Me.Label161.AutoSize = True
        Me.Label161.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label161.Location = New System.Drawing.Point(607, 449)
        Me.Label161.Name = "Label161"
        Me.Label161.Size = New System.Drawing.Size(34, 16)
        Me.Label161.TabIndex = 745
        Me.Label161.Text = "Size"
        '
        'TxtTaxCol
        '
        Me.TxtTaxCol.AcceptsReturn = True
        Me.TxtTaxCol.BackColor = System.Drawing.SystemColors.Window
        Me.TxtTaxCol.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTaxCol.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtTaxCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTaxCol.Location = New System.Drawing.Point(546, 448)
        Me.TxtTaxCol.MaxLength = 3
        Me.TxtTaxCol.Name = "TxtTaxCol"
        Me.TxtTaxCol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtTaxCol.Size = New System.Drawing.Size(55, 22)
        Me.TxtTaxCol.TabIndex = 56
        Me.TxtTaxCol.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label162
        '
        Me.Label162.AutoSize = True
        Me.Label162.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label162.Location = New System.Drawing.Point(511, 451)
        Me.Label162.Name = "Label162"
        Me.Label162.Size = New System.Drawing.Size(32, 16)
        Me.Label162.TabIndex = 743
        Me.Label162.Text = "Pos"
        '
        'ChkPrinttaxtype
        '
        Me.ChkPrinttaxtype.AutoSize = True
        Me.ChkPrinttaxtype.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkPrinttaxtype.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkPrinttaxtype.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPrinttaxtype.Location = New System.Drawing.Point(426, 449)
        Me.ChkPrinttaxtype.Name = "ChkPrinttaxtype"
        Me.ChkPrinttaxtype.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkPrinttaxtype.Size = New System.Drawing.Size(71, 20)
        Me.ChkPrinttaxtype.TabIndex = 55
        Me.ChkPrinttaxtype.Text = "TaxPer"
        Me.ChkPrinttaxtype.UseVisualStyleBackColor = False
        '
        'TxtGetUpSize
        '
        Me.TxtGetUpSize.AcceptsReturn = True
        Me.TxtGetUpSize.BackColor = System.Drawing.SystemColors.Window
        Me.TxtGetUpSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtGetUpSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtGetUpSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtGetUpSize.Location = New System.Drawing.Point(646, 422)
        Me.TxtGetUpSize.MaxLength = 3
        Me.TxtGetUpSize.Name = "TxtGetUpSize"
        Me.TxtGetUpSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtGetUpSize.Size = New System.Drawing.Size(100, 22)
        Me.TxtGetUpSize.TabIndex = 54
        Me.TxtGetUpSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtGetUpSize, "Please Enter Size Of Product Name.")
        '
        'Label151
        '
        Me.Label151.AutoSize = True
        Me.Label151.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label151.Location = New System.Drawing.Point(606, 425)
        Me.Label151.Name = "Label151"
        Me.Label151.Size = New System.Drawing.Size(34, 16)
        Me.Label151.TabIndex = 740
        Me.Label151.Text = "Size"
        '
        'txtGetupCol
        '
        Me.txtGetupCol.AcceptsReturn = True
        Me.txtGetupCol.BackColor = System.Drawing.SystemColors.Window
        Me.txtGetupCol.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtGetupCol.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtGetupCol.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGetupCol.Location = New System.Drawing.Point(545, 424)
        Me.txtGetupCol.MaxLength = 3
        Me.txtGetupCol.Name = "txtGetupCol"
        Me.txtGetupCol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtGetupCol.Size = New System.Drawing.Size(55, 22)
        Me.txtGetupCol.TabIndex = 53
        Me.txtGetupCol.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label143
        '
        Me.Label143.AutoSize = True
        Me.Label143.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label143.Location = New System.Drawing.Point(510, 427)
    End Sub

End Class
