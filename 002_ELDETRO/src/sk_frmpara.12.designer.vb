Partial Class Sk_FrmPara
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()
        Me.ToolTip1.SetToolTip(Me.Chkmasterlock, "Check or UnCheck.")
        Me.Chkmasterlock.UseVisualStyleBackColor = False
        Me.Chkcomboascdec.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Chkcomboascdec.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Chkcomboascdec.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chkcomboascdec.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chkcomboascdec.Location = New System.Drawing.Point(255, 255)
        Me.Chkcomboascdec.Name = "Chkcomboascdec"
        Me.Chkcomboascdec.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chkcomboascdec.Size = New System.Drawing.Size(219, 18)
        Me.Chkcomboascdec.TabIndex = 24
        Me.Chkcomboascdec.Text = "Combo Asc Dec"
        Me.ToolTip1.SetToolTip(Me.Chkcomboascdec, "Check or UnCheck.")
        Me.Chkcomboascdec.UseVisualStyleBackColor = False
        Me.Chkdefaultmboxcancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Chkdefaultmboxcancel.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Chkdefaultmboxcancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chkdefaultmboxcancel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chkdefaultmboxcancel.Location = New System.Drawing.Point(255, 278)
        Me.Chkdefaultmboxcancel.Name = "Chkdefaultmboxcancel"
        Me.Chkdefaultmboxcancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chkdefaultmboxcancel.Size = New System.Drawing.Size(219, 18)
        Me.Chkdefaultmboxcancel.TabIndex = 25
        Me.Chkdefaultmboxcancel.Text = "Default M Box Cancel"
        Me.ToolTip1.SetToolTip(Me.Chkdefaultmboxcancel, "Check or UnCheck.")
        Me.Chkdefaultmboxcancel.UseVisualStyleBackColor = False
        Me.Chkfreecalculationinfraction.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Chkfreecalculationinfraction.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Chkfreecalculationinfraction.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chkfreecalculationinfraction.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chkfreecalculationinfraction.Location = New System.Drawing.Point(255, 301)
        Me.Chkfreecalculationinfraction.Name = "Chkfreecalculationinfraction"
        Me.Chkfreecalculationinfraction.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chkfreecalculationinfraction.Size = New System.Drawing.Size(219, 18)
        Me.Chkfreecalculationinfraction.TabIndex = 26
        Me.Chkfreecalculationinfraction.Text = "Free Calculation In Fraction"
        Me.ToolTip1.SetToolTip(Me.Chkfreecalculationinfraction, "Check or UnCheck.")
        Me.Chkfreecalculationinfraction.UseVisualStyleBackColor = False
        Me.ChkmessageboxonschemeRNI.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkmessageboxonschemeRNI.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkmessageboxonschemeRNI.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkmessageboxonschemeRNI.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkmessageboxonschemeRNI.Location = New System.Drawing.Point(255, 323)
        Me.ChkmessageboxonschemeRNI.Name = "ChkmessageboxonschemeRNI"
        Me.ChkmessageboxonschemeRNI.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkmessageboxonschemeRNI.Size = New System.Drawing.Size(219, 20)
        Me.ChkmessageboxonschemeRNI.TabIndex = 27
        Me.ChkmessageboxonschemeRNI.Text = "MessageBox on SchemeRNI"
        Me.ToolTip1.SetToolTip(Me.ChkmessageboxonschemeRNI, "Check or UnCheck.")
        Me.ChkmessageboxonschemeRNI.UseVisualStyleBackColor = False
        Me.fraScrlData.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fraScrlData.Controls.Add(Me.optScrlData4)
        Me.fraScrlData.Controls.Add(Me.optScrlData3)
        Me.fraScrlData.Controls.Add(Me.optScrlData2)
        Me.fraScrlData.Controls.Add(Me.optScrlData1)
        Me.fraScrlData.Location = New System.Drawing.Point(501, 282)
        Me.fraScrlData.Name = "fraScrlData"
        Me.fraScrlData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraScrlData.Size = New System.Drawing.Size(199, 105)
        Me.fraScrlData.TabIndex = 40
        Me.fraScrlData.TabStop = False
        Me.fraScrlData.Text = " Scroll Data "
        Me.ToolTip1.SetToolTip(Me.fraScrlData, "Checked  a Single Option from The List.")
        Me.optScrlData4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.optScrlData4.Cursor = System.Windows.Forms.Cursors.Default
        Me.optScrlData4.Location = New System.Drawing.Point(9, 77)
        Me.optScrlData4.Name = "optScrlData4"
        Me.optScrlData4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optScrlData4.Size = New System.Drawing.Size(98, 22)
        Me.optScrlData4.TabIndex = 3
        Me.optScrlData4.TabStop = True
        Me.optScrlData4.Text = "opt4"
        Me.optScrlData4.UseVisualStyleBackColor = False
        Me.optScrlData3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.optScrlData3.Cursor = System.Windows.Forms.Cursors.Default
        Me.optScrlData3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optScrlData3.Location = New System.Drawing.Point(9, 55)
        Me.optScrlData3.Name = "optScrlData3"
        Me.optScrlData3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optScrlData3.Size = New System.Drawing.Size(97, 20)
        Me.optScrlData3.TabIndex = 2
        Me.optScrlData3.TabStop = True
        Me.optScrlData3.Text = "opt3"
        Me.optScrlData3.UseVisualStyleBackColor = False
        Me.optScrlData2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.optScrlData2.Cursor = System.Windows.Forms.Cursors.Default
        Me.optScrlData2.Location = New System.Drawing.Point(9, 36)
        Me.optScrlData2.Name = "optScrlData2"
        Me.optScrlData2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optScrlData2.Size = New System.Drawing.Size(97, 19)
        Me.optScrlData2.TabIndex = 1
        Me.optScrlData2.TabStop = True
        Me.optScrlData2.Text = "opt2"
        Me.optScrlData2.UseVisualStyleBackColor = False
        Me.optScrlData1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.optScrlData1.Cursor = System.Windows.Forms.Cursors.Default
        Me.optScrlData1.Location = New System.Drawing.Point(9, 15)
        Me.optScrlData1.Name = "optScrlData1"
        Me.optScrlData1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optScrlData1.Size = New System.Drawing.Size(97, 21)
        Me.optScrlData1.TabIndex = 0
        Me.optScrlData1.TabStop = True
        Me.optScrlData1.Text = "opt1"
        Me.optScrlData1.UseVisualStyleBackColor = False
        Me.Txtshowsaleperson.AcceptsReturn = True
        Me.Txtshowsaleperson.BackColor = System.Drawing.SystemColors.Window
        Me.Txtshowsaleperson.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txtshowsaleperson.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txtshowsaleperson.Location = New System.Drawing.Point(336, 114)
        Me.Txtshowsaleperson.MaxLength = 2
        Me.Txtshowsaleperson.Name = "Txtshowsaleperson"
        Me.Txtshowsaleperson.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txtshowsaleperson.Size = New System.Drawing.Size(105, 20)
        Me.Txtshowsaleperson.TabIndex = 9
        Me.Txtshowsaleperson.Text = " "
        Me.Txtshowsaleperson.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Txtshowsaleperson, "Enter Value.")
        Me.Comb3Disc.BackColor = System.Drawing.SystemColors.Window
        Me.Comb3Disc.Cursor = System.Windows.Forms.Cursors.Default
        Me.Comb3Disc.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Comb3Disc.Location = New System.Drawing.Point(96, 116)
        Me.Comb3Disc.Name = "Comb3Disc"
        Me.Comb3Disc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Comb3Disc.Size = New System.Drawing.Size(100, 22)
        Me.Comb3Disc.TabIndex = 4
        Me.Comb3Disc.Text = " "
        Me.ToolTip1.SetToolTip(Me.Comb3Disc, "Select a Value.")
        Me._cmbDistLock_3.BackColor = System.Drawing.SystemColors.Window
        Me._cmbDistLock_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbDistLock_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDistLock.SetIndex(Me._cmbDistLock_3, CType(3, Short))
        Me._cmbDistLock_3.Location = New System.Drawing.Point(573, 92)
        Me._cmbDistLock_3.Name = "_cmbDistLock_3"
        Me._cmbDistLock_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbDistLock_3.Size = New System.Drawing.Size(93, 22)
        Me._cmbDistLock_3.TabIndex = 13
        Me._cmbDistLock_3.Text = " "
        Me.ToolTip1.SetToolTip(Me._cmbDistLock_3, "Select a Value.")
        Me._cmbDistLock_2.BackColor = System.Drawing.SystemColors.Window
        Me._cmbDistLock_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbDistLock_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDistLock.SetIndex(Me._cmbDistLock_2, CType(2, Short))
        Me._cmbDistLock_2.Location = New System.Drawing.Point(336, 92)
        Me._cmbDistLock_2.Name = "_cmbDistLock_2"
        Me._cmbDistLock_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbDistLock_2.Size = New System.Drawing.Size(107, 22)
        Me._cmbDistLock_2.TabIndex = 8
        Me._cmbDistLock_2.Text = " "
        Me.ToolTip1.SetToolTip(Me._cmbDistLock_2, "Select a Value.")
        Me._cmbDistLock_1.BackColor = System.Drawing.SystemColors.Window
        Me._cmbDistLock_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbDistLock_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDistLock.SetIndex(Me._cmbDistLock_1, CType(1, Short))
        Me._cmbDistLock_1.Location = New System.Drawing.Point(96, 92)
        Me._cmbDistLock_1.Name = "_cmbDistLock_1"
        Me._cmbDistLock_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbDistLock_1.Size = New System.Drawing.Size(100, 22)
        Me._cmbDistLock_1.TabIndex = 3
        Me._cmbDistLock_1.Text = " "
        Me.ToolTip1.SetToolTip(Me._cmbDistLock_1, "Select a Value.")
        Me.TxtBookNo.AcceptsReturn = True
        Me.TxtBookNo.BackColor = System.Drawing.SystemColors.Window
        Me.TxtBookNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtBookNo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBookNo.Location = New System.Drawing.Point(573, 67)
        Me.TxtBookNo.MaxLength = 2
        Me.TxtBookNo.Name = "TxtBookNo"
        Me.TxtBookNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtBookNo.Size = New System.Drawing.Size(93, 20)
        Me.TxtBookNo.TabIndex = 12
        Me.TxtBookNo.Text = " "
        Me.TxtBookNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtBookNo, "Enter Value.")
        Me.TxtPvtMarkAuto.AcceptsReturn = True
        Me.TxtPvtMarkAuto.BackColor = System.Drawing.SystemColors.Window
        Me.TxtPvtMarkAuto.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPvtMarkAuto.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPvtMarkAuto.Location = New System.Drawing.Point(573, 41)
        Me.TxtPvtMarkAuto.MaxLength = 2
        Me.TxtPvtMarkAuto.Name = "TxtPvtMarkAuto"
        Me.TxtPvtMarkAuto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPvtMarkAuto.Size = New System.Drawing.Size(93, 20)
        Me.TxtPvtMarkAuto.TabIndex = 11
        Me.TxtPvtMarkAuto.Text = " "
        Me.ToolTip1.SetToolTip(Me.TxtPvtMarkAuto, "Enter Text.")
        Me.TxtSaleDefPcode.AcceptsReturn = True
        Me.TxtSaleDefPcode.BackColor = System.Drawing.SystemColors.Window
        Me.TxtSaleDefPcode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtSaleDefPcode.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSaleDefPcode.Location = New System.Drawing.Point(573, 15)
        Me.TxtSaleDefPcode.MaxLength = 10
        Me.TxtSaleDefPcode.Name = "TxtSaleDefPcode"
        Me.TxtSaleDefPcode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtSaleDefPcode.Size = New System.Drawing.Size(93, 20)
        Me.TxtSaleDefPcode.TabIndex = 10
        Me.TxtSaleDefPcode.Text = " "
        Me.TxtSaleDefPcode.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtSaleDefPcode, "Enter Value.")
        Me.cmbSpftCtrl.BackColor = System.Drawing.SystemColors.Window
        Me.cmbSpftCtrl.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbSpftCtrl.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSpftCtrl.Location = New System.Drawing.Point(336, 67)
        Me.cmbSpftCtrl.Name = "cmbSpftCtrl"
        Me.cmbSpftCtrl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbSpftCtrl.Size = New System.Drawing.Size(107, 22)
        Me.cmbSpftCtrl.TabIndex = 7
        Me.cmbSpftCtrl.Text = " "
        Me.ToolTip1.SetToolTip(Me.cmbSpftCtrl, "Select a Value.")
        Me.cmbAutoSchemeSale.BackColor = System.Drawing.SystemColors.Window
        Me.cmbAutoSchemeSale.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbAutoSchemeSale.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAutoSchemeSale.Location = New System.Drawing.Point(96, 67)
        Me.cmbAutoSchemeSale.Name = "cmbAutoSchemeSale"
        Me.cmbAutoSchemeSale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbAutoSchemeSale.Size = New System.Drawing.Size(100, 22)
        Me.cmbAutoSchemeSale.TabIndex = 2
        Me.cmbAutoSchemeSale.Text = " "
        Me.ToolTip1.SetToolTip(Me.cmbAutoSchemeSale, "Select a Value.")
        Me.cmbDistStock.BackColor = System.Drawing.SystemColors.Window
        Me.cmbDistStock.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbDistStock.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDistStock.Location = New System.Drawing.Point(96, 15)
        Me.cmbDistStock.Name = "cmbDistStock"
        Me.cmbDistStock.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbDistStock.Size = New System.Drawing.Size(100, 22)
        Me.cmbDistStock.TabIndex = 0
        Me.cmbDistStock.Text = " "
        Me.ToolTip1.SetToolTip(Me.cmbDistStock, "Select a Value.")
        Me._cmbDistLock_0.BackColor = System.Drawing.SystemColors.Window
        Me._cmbDistLock_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmbDistLock_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDistLock.SetIndex(Me._cmbDistLock_0, CType(0, Short))
        Me._cmbDistLock_0.Location = New System.Drawing.Point(96, 41)
        Me._cmbDistLock_0.Name = "_cmbDistLock_0"
        Me._cmbDistLock_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmbDistLock_0.Size = New System.Drawing.Size(100, 22)
        Me._cmbDistLock_0.TabIndex = 1
        Me._cmbDistLock_0.Text = " "
        Me.ToolTip1.SetToolTip(Me._cmbDistLock_0, "Select a Value.")
        Me.cmbSshPurRate.BackColor = System.Drawing.SystemColors.Window
        Me.cmbSshPurRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbSshPurRate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSshPurRate.Location = New System.Drawing.Point(336, 15)
        Me.cmbSshPurRate.Name = "cmbSshPurRate"
        Me.cmbSshPurRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbSshPurRate.Size = New System.Drawing.Size(107, 22)
        Me.cmbSshPurRate.TabIndex = 5
        Me.cmbSshPurRate.Text = " "
        Me.ToolTip1.SetToolTip(Me.cmbSshPurRate, "Select a Value.")
        Me.cmbSshNetRate.BackColor = System.Drawing.SystemColors.Window
        Me.cmbSshNetRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbSshNetRate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSshNetRate.Location = New System.Drawing.Point(336, 41)
        Me.cmbSshNetRate.Name = "cmbSshNetRate"
        Me.cmbSshNetRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbSshNetRate.Size = New System.Drawing.Size(107, 22)
        Me.cmbSshNetRate.TabIndex = 6
        Me.cmbSshNetRate.Text = " "
        Me.ToolTip1.SetToolTip(Me.cmbSshNetRate, "Select a Value.")
        Me.TxtDis5.AcceptsReturn = True
        Me.TxtDis5.BackColor = System.Drawing.SystemColors.Window
        Me.TxtDis5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDis5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDis5.Location = New System.Drawing.Point(579, 197)
        Me.TxtDis5.MaxLength = 4
        Me.TxtDis5.Name = "TxtDis5"
        Me.TxtDis5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtDis5.Size = New System.Drawing.Size(85, 20)
        Me.TxtDis5.TabIndex = 40
        Me.TxtDis5.Text = " "
        Me.TxtDis5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtDis5, "Enter Value.")
        Me.TxtDis4.AcceptsReturn = True
        Me.TxtDis4.BackColor = System.Drawing.SystemColors.Window
        Me.TxtDis4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDis4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDis4.Location = New System.Drawing.Point(579, 175)
        Me.TxtDis4.MaxLength = 4
        Me.TxtDis4.Name = "TxtDis4"
        Me.TxtDis4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtDis4.Size = New System.Drawing.Size(85, 20)
        Me.TxtDis4.TabIndex = 39
        Me.TxtDis4.Text = " "
        Me.TxtDis4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtDis4, "Enter Value.")
        Me.TxtDis3.AcceptsReturn = True
        Me.TxtDis3.BackColor = System.Drawing.SystemColors.Window
        Me.TxtDis3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDis3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDis3.Location = New System.Drawing.Point(579, 152)
        Me.TxtDis3.MaxLength = 4
        Me.TxtDis3.Name = "TxtDis3"
        Me.TxtDis3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtDis3.Size = New System.Drawing.Size(85, 20)
        Me.TxtDis3.TabIndex = 38
        Me.TxtDis3.Text = " "
        Me.TxtDis3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtDis3, "Enter Value.")
        Me.TxtDis2.AcceptsReturn = True
        Me.TxtDis2.BackColor = System.Drawing.SystemColors.Window
        Me.TxtDis2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDis2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDis2.Location = New System.Drawing.Point(579, 130)
        Me.TxtDis2.MaxLength = 4
        Me.TxtDis2.Name = "TxtDis2"
        Me.TxtDis2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtDis2.Size = New System.Drawing.Size(85, 20)
        Me.TxtDis2.TabIndex = 37
        Me.TxtDis2.Text = " "
        Me.TxtDis2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtDis2, "Enter Value.")
        Me.TxtDis1.AcceptsReturn = True
        Me.TxtDis1.BackColor = System.Drawing.SystemColors.Window
        Me.TxtDis1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDis1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDis1.Location = New System.Drawing.Point(579, 108)
        Me.TxtDis1.MaxLength = 4
        Me.TxtDis1.Name = "TxtDis1"
        Me.TxtDis1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtDis1.Size = New System.Drawing.Size(85, 20)
        Me.TxtDis1.TabIndex = 36
        Me.TxtDis1.Text = " "
        Me.TxtDis1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtDis1, "Enter Value.")
        Me.ChkMultiuser.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkMultiuser.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkMultiuser.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkMultiuser.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkMultiuser.Location = New System.Drawing.Point(477, 47)
        Me.ChkMultiuser.Name = "ChkMultiuser"
        Me.ChkMultiuser.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkMultiuser.Size = New System.Drawing.Size(187, 18)
        Me.ChkMultiuser.TabIndex = 34
        Me.ChkMultiuser.Text = "Multi User"
        Me.ToolTip1.SetToolTip(Me.ChkMultiuser, "Check or UnCheck.")
        Me.ChkMultiuser.UseVisualStyleBackColor = False
        Me.Chkdiffmarginamount.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Chkdiffmarginamount.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Chkdiffmarginamount.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chkdiffmarginamount.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chkdiffmarginamount.Location = New System.Drawing.Point(309, 85)
        Me.Chkdiffmarginamount.Name = "Chkdiffmarginamount"
        Me.Chkdiffmarginamount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chkdiffmarginamount.Size = New System.Drawing.Size(163, 20)
        Me.Chkdiffmarginamount.TabIndex = 26
        Me.Chkdiffmarginamount.Text = "vvi Margin Amount"
        Me.ToolTip1.SetToolTip(Me.Chkdiffmarginamount, "Check or UnCheck.")
        Me.Chkdiffmarginamount.UseVisualStyleBackColor = False
        Me.ChkVPurrate.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkVPurrate.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkVPurrate.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkVPurrate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkVPurrate.Location = New System.Drawing.Point(309, 66)
        Me.ChkVPurrate.Name = "ChkVPurrate"
        Me.ChkVPurrate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkVPurrate.Size = New System.Drawing.Size(163, 18)
        Me.ChkVPurrate.TabIndex = 25
        Me.ChkVPurrate.Text = "vvi Purchase Rate"
        Me.ToolTip1.SetToolTip(Me.ChkVPurrate, "Check or UnCheck.")
        Me.ChkVPurrate.UseVisualStyleBackColor = False
        Me.ChkSetfocusoninvno.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkSetfocusoninvno.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkSetfocusoninvno.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkSetfocusoninvno.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSetfocusoninvno.Location = New System.Drawing.Point(153, 104)
        Me.ChkSetfocusoninvno.Name = "ChkSetfocusoninvno"
        Me.ChkSetfocusoninvno.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkSetfocusoninvno.Size = New System.Drawing.Size(150, 18)
        Me.ChkSetfocusoninvno.TabIndex = 16
        Me.ChkSetfocusoninvno.Text = "Set Focus On Invno"
        Me.ToolTip1.SetToolTip(Me.ChkSetfocusoninvno, "Check or UnCheck.")
        Me.ChkSetfocusoninvno.UseVisualStyleBackColor = False
        Me.ChkSalesextrafield.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkSalesextrafield.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkSalesextrafield.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkSalesextrafield.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSalesextrafield.Location = New System.Drawing.Point(153, 85)
        Me.ChkSalesextrafield.Name = "ChkSalesextrafield"
        Me.ChkSalesextrafield.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkSalesextrafield.Size = New System.Drawing.Size(150, 18)
        Me.ChkSalesextrafield.TabIndex = 15
        Me.ChkSalesextrafield.Text = "Sales Extra Field"
        Me.ToolTip1.SetToolTip(Me.ChkSalesextrafield, "Check or UnCheck.")
        Me.ChkSalesextrafield.UseVisualStyleBackColor = False
        Me.ChkStoponRsDisinsale.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkStoponRsDisinsale.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkStoponRsDisinsale.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkStoponRsDisinsale.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkStoponRsDisinsale.Location = New System.Drawing.Point(153, 11)
        Me.ChkStoponRsDisinsale.Name = "ChkStoponRsDisinsale"
        Me.ChkStoponRsDisinsale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkStoponRsDisinsale.Size = New System.Drawing.Size(149, 20)
        Me.ChkStoponRsDisinsale.TabIndex = 11
        Me.ChkStoponRsDisinsale.Text = "Stop On Rs. Dis"
        Me.ToolTip1.SetToolTip(Me.ChkStoponRsDisinsale, "Check or UnCheck.")
        Me.ChkStoponRsDisinsale.UseVisualStyleBackColor = False
        Me.ChkStopOnbillingon.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkStopOnbillingon.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkStopOnbillingon.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkStopOnbillingon.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkStopOnbillingon.Location = New System.Drawing.Point(3, 197)
        Me.ChkStopOnbillingon.Name = "ChkStopOnbillingon"
        Me.ChkStopOnbillingon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkStopOnbillingon.Size = New System.Drawing.Size(141, 21)
        Me.ChkStopOnbillingon.TabIndex = 10
        Me.ChkStopOnbillingon.Text = "Stop On Billing On"
        Me.ToolTip1.SetToolTip(Me.ChkStopOnbillingon, "Check or UnCheck.")
        Me.ChkStopOnbillingon.UseVisualStyleBackColor = False
        Me.ChkStoponPartyAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkStoponPartyAdd.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkStoponPartyAdd.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkStoponPartyAdd.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkStoponPartyAdd.Location = New System.Drawing.Point(3, 178)
        Me.ChkStoponPartyAdd.Name = "ChkStoponPartyAdd"
        Me.ChkStoponPartyAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkStoponPartyAdd.Size = New System.Drawing.Size(141, 20)
        Me.ChkStoponPartyAdd.TabIndex = 9
        Me.ChkStoponPartyAdd.Text = "Stop On Party Add."
        Me.ToolTip1.SetToolTip(Me.ChkStoponPartyAdd, "Check or UnCheck.")
        Me.ChkStoponPartyAdd.UseVisualStyleBackColor = False
        Me.chknegativebilling.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chknegativebilling.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chknegativebilling.Cursor = System.Windows.Forms.Cursors.Default
        Me.chknegativebilling.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chknegativebilling.Location = New System.Drawing.Point(477, 66)
        Me.chknegativebilling.Name = "chknegativebilling"
        Me.chknegativebilling.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chknegativebilling.Size = New System.Drawing.Size(187, 21)
        Me.chknegativebilling.TabIndex = 35
        Me.chknegativebilling.Text = "Negative Billing"
        Me.ToolTip1.SetToolTip(Me.chknegativebilling, "Check or UnCheck.")
        Me.chknegativebilling.UseVisualStyleBackColor = False
        Me.chkstopontax.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkstopontax.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkstopontax.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkstopontax.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkstopontax.Location = New System.Drawing.Point(3, 104)
        Me.chkstopontax.Name = "chkstopontax"
        Me.chkstopontax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkstopontax.Size = New System.Drawing.Size(141, 20)
        Me.chkstopontax.TabIndex = 5
        Me.chkstopontax.Text = "Stop On Tax"
        Me.ToolTip1.SetToolTip(Me.chkstopontax, "Check or UnCheck.")
        Me.chkstopontax.UseVisualStyleBackColor = False
        Me.chkDisTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkDisTotal.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDisTotal.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDisTotal.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDisTotal.Location = New System.Drawing.Point(153, 48)
        Me.chkDisTotal.Name = "chkDisTotal"
        Me.chkDisTotal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDisTotal.Size = New System.Drawing.Size(150, 18)
        Me.chkDisTotal.TabIndex = 13
        Me.chkDisTotal.Text = "Discount on Total"
        Me.ToolTip1.SetToolTip(Me.chkDisTotal, "Check or UnCheck.")
        Me.chkDisTotal.UseVisualStyleBackColor = False
        Me.chkSautoShQtyF2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkSautoShQtyF2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSautoShQtyF2.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSautoShQtyF2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSautoShQtyF2.Location = New System.Drawing.Point(153, 180)
        Me.chkSautoShQtyF2.Name = "chkSautoShQtyF2"
        Me.chkSautoShQtyF2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSautoShQtyF2.Size = New System.Drawing.Size(147, 21)
        Me.chkSautoShQtyF2.TabIndex = 20
        Me.chkSautoShQtyF2.Text = "Auto Show Qty F2"
        Me.ToolTip1.SetToolTip(Me.chkSautoShQtyF2, "Check or UnCheck.")
        Me.chkSautoShQtyF2.UseVisualStyleBackColor = False
        Me.chkHotInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkHotInfo.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkHotInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkHotInfo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHotInfo.Location = New System.Drawing.Point(153, 143)
        Me.chkHotInfo.Name = "chkHotInfo"
        Me.chkHotInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHotInfo.Size = New System.Drawing.Size(150, 18)
        Me.chkHotInfo.TabIndex = 18
        Me.chkHotInfo.Text = "Hot Info"
        Me.ToolTip1.SetToolTip(Me.chkHotInfo, "Check or UnCheck.")
        Me.chkHotInfo.UseVisualStyleBackColor = False
        Me.chkVPurNet.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkVPurNet.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVPurNet.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkVPurNet.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVPurNet.Location = New System.Drawing.Point(309, 47)
        Me.chkVPurNet.Name = "chkVPurNet"
        Me.chkVPurNet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkVPurNet.Size = New System.Drawing.Size(163, 18)
        Me.chkVPurNet.TabIndex = 24
        Me.chkVPurNet.Text = "vvi Purchase net"
        Me.ToolTip1.SetToolTip(Me.chkVPurNet, "Check or UnCheck.")
        Me.chkVPurNet.UseVisualStyleBackColor = False
        Me.chkDiffMrpTrade.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkDiffMrpTrade.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDiffMrpTrade.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDiffMrpTrade.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDiffMrpTrade.Location = New System.Drawing.Point(309, 103)
        Me.chkDiffMrpTrade.Name = "chkDiffMrpTrade"
        Me.chkDiffMrpTrade.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDiffMrpTrade.Size = New System.Drawing.Size(163, 21)
        Me.chkDiffMrpTrade.TabIndex = 27
        Me.chkDiffMrpTrade.Text = "vvi Diff Mrp to Trade"
        Me.ToolTip1.SetToolTip(Me.chkDiffMrpTrade, "Check or UnCheck.")
        Me.chkDiffMrpTrade.UseVisualStyleBackColor = False
        Me.chkDifSaleNetPurNet.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkDifSaleNetPurNet.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDifSaleNetPurNet.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDifSaleNetPurNet.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDifSaleNetPurNet.Location = New System.Drawing.Point(309, 178)
        Me.chkDifSaleNetPurNet.Name = "chkDifSaleNetPurNet"
        Me.chkDifSaleNetPurNet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDifSaleNetPurNet.Size = New System.Drawing.Size(163, 37)
        Me.chkDifSaleNetPurNet.TabIndex = 31
        Me.chkDifSaleNetPurNet.Text = "vvi Diff Sale net to Pur" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "net"
        Me.ToolTip1.SetToolTip(Me.chkDifSaleNetPurNet, "Check or UnCheck.")
        Me.chkDifSaleNetPurNet.UseVisualStyleBackColor = False
        Me.chkVDiffSalePur.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkVDiffSalePur.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVDiffSalePur.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkVDiffSalePur.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVDiffSalePur.Location = New System.Drawing.Point(309, 122)
        Me.chkVDiffSalePur.Name = "chkVDiffSalePur"
        Me.chkVDiffSalePur.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkVDiffSalePur.Size = New System.Drawing.Size(164, 21)
        Me.chkVDiffSalePur.TabIndex = 28
        Me.chkVDiffSalePur.Text = "vvi Diff Sale to purchase"
        Me.ToolTip1.SetToolTip(Me.chkVDiffSalePur, "Check or UnCheck.")
        Me.chkVDiffSalePur.UseVisualStyleBackColor = False
        Me.chkVDiffMrpSale.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkVDiffMrpSale.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVDiffMrpSale.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkVDiffMrpSale.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVDiffMrpSale.Location = New System.Drawing.Point(309, 140)
        Me.chkVDiffMrpSale.Name = "chkVDiffMrpSale"
        Me.chkVDiffMrpSale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkVDiffMrpSale.Size = New System.Drawing.Size(163, 21)
        Me.chkVDiffMrpSale.TabIndex = 29
        Me.chkVDiffMrpSale.Text = "vvi Diff Mrp to Sale"
        Me.ToolTip1.SetToolTip(Me.chkVDiffMrpSale, "Check or UnCheck.")
        Me.chkVDiffMrpSale.UseVisualStyleBackColor = False
        Me.chkVPurDis.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkVPurDis.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVPurDis.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkVPurDis.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVPurDis.Location = New System.Drawing.Point(153, 67)
        Me.chkVPurDis.Name = "chkVPurDis"
        Me.chkVPurDis.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkVPurDis.Size = New System.Drawing.Size(150, 19)
        Me.chkVPurDis.TabIndex = 14
        Me.chkVPurDis.Text = "vvipurchase Discount"
        Me.ToolTip1.SetToolTip(Me.chkVPurDis, "Check or UnCheck.")
        Me.chkVPurDis.UseVisualStyleBackColor = False
        Me.chkShSPurDetail.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkShSPurDetail.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkShSPurDetail.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkShSPurDetail.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShSPurDetail.Location = New System.Drawing.Point(477, 29)
        Me.chkShSPurDetail.Name = "chkShSPurDetail"
        Me.chkShSPurDetail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkShSPurDetail.Size = New System.Drawing.Size(187, 18)
        Me.chkShSPurDetail.TabIndex = 33
        Me.chkShSPurDetail.Text = "Show Sale Purchase Detail"
        Me.ToolTip1.SetToolTip(Me.chkShSPurDetail, "Check or UnCheck.")
        Me.chkShSPurDetail.UseVisualStyleBackColor = False
        Me.chkShSMargin.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkShSMargin.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkShSMargin.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkShSMargin.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShSMargin.Location = New System.Drawing.Point(153, 124)
        Me.chkShSMargin.Name = "chkShSMargin"
        Me.chkShSMargin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkShSMargin.Size = New System.Drawing.Size(150, 20)
        Me.chkShSMargin.TabIndex = 17
        Me.chkShSMargin.Text = "Show Sale Margin"
        Me.ToolTip1.SetToolTip(Me.chkShSMargin, "Check or UnCheck.")
        Me.chkShSMargin.UseVisualStyleBackColor = False
        Me.chkMaster.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkMaster.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMaster.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkMaster.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMaster.Location = New System.Drawing.Point(3, 141)
        Me.chkMaster.Name = "chkMaster"
        Me.chkMaster.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMaster.Size = New System.Drawing.Size(141, 21)
        Me.chkMaster.TabIndex = 7
        Me.chkMaster.Text = "Stop On Master"
        Me.ToolTip1.SetToolTip(Me.chkMaster, "Check or UnCheck.")
        Me.chkMaster.UseVisualStyleBackColor = False
        Me.chkSBatch.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkSBatch.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSBatch.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSBatch.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSBatch.Location = New System.Drawing.Point(3, 123)
        Me.chkSBatch.Name = "chkSBatch"
        Me.chkSBatch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSBatch.Size = New System.Drawing.Size(141, 21)
        Me.chkSBatch.TabIndex = 6
        Me.chkSBatch.Text = "Stop On Batch"
        Me.ToolTip1.SetToolTip(Me.chkSBatch, "Check or UnCheck.")
        Me.chkSBatch.UseVisualStyleBackColor = False
        Me.chkRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkRate.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRate.Location = New System.Drawing.Point(3, 85)
        Me.chkRate.Name = "chkRate"
        Me.chkRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRate.Size = New System.Drawing.Size(141, 20)
        Me.chkRate.TabIndex = 4
        Me.chkRate.Text = "Stop On Rate"
        Me.ToolTip1.SetToolTip(Me.chkRate, "Check or UnCheck.")
        Me.chkRate.UseVisualStyleBackColor = False
        Me.chkVScheme.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkVScheme.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVScheme.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkVScheme.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVScheme.Location = New System.Drawing.Point(309, 10)
        Me.chkVScheme.Name = "chkVScheme"
        Me.chkVScheme.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkVScheme.Size = New System.Drawing.Size(163, 18)
        Me.chkVScheme.TabIndex = 22
        Me.chkVScheme.Text = "vvi Scheme"
        Me.ToolTip1.SetToolTip(Me.chkVScheme, "Check or UnCheck.")
        Me.chkVScheme.UseVisualStyleBackColor = False
        Me.chkVMarginPer.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkVMarginPer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVMarginPer.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkVMarginPer.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVMarginPer.Location = New System.Drawing.Point(309, 29)
        Me.chkVMarginPer.Name = "chkVMarginPer"
        Me.chkVMarginPer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkVMarginPer.Size = New System.Drawing.Size(163, 20)
        Me.chkVMarginPer.TabIndex = 23
        Me.chkVMarginPer.Text = "vvi Margin In Per"
        Me.ToolTip1.SetToolTip(Me.chkVMarginPer, "Check or UnCheck.")
        Me.chkVMarginPer.UseVisualStyleBackColor = False
        Me.chkDefCcredit.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkDefCcredit.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDefCcredit.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDefCcredit.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDefCcredit.Location = New System.Drawing.Point(153, 162)
        Me.chkDefCcredit.Name = "chkDefCcredit"
        Me.chkDefCcredit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDefCcredit.Size = New System.Drawing.Size(150, 19)
        Me.chkDefCcredit.TabIndex = 19
        Me.chkDefCcredit.Text = "Default Cash Credit"
        Me.ToolTip1.SetToolTip(Me.chkDefCcredit, "Check or UnCheck.")
        Me.chkDefCcredit.UseVisualStyleBackColor = False
        Me.chkVPurNetDis.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkVPurNetDis.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVPurNetDis.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkVPurNetDis.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVPurNetDis.Location = New System.Drawing.Point(477, 10)
        Me.chkVPurNetDis.Name = "chkVPurNetDis"
        Me.chkVPurNetDis.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkVPurNetDis.Size = New System.Drawing.Size(187, 18)
        Me.chkVPurNetDis.TabIndex = 32
        Me.chkVPurNetDis.Text = "vvi Purchase net Dis"
        Me.ToolTip1.SetToolTip(Me.chkVPurNetDis, "Check or UnCheck.")
        Me.chkVPurNetDis.UseVisualStyleBackColor = False
        Me.chkVDiffTradeSale.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkVDiffTradeSale.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVDiffTradeSale.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkVDiffTradeSale.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVDiffTradeSale.Location = New System.Drawing.Point(309, 159)
        Me.chkVDiffTradeSale.Name = "chkVDiffTradeSale"
        Me.chkVDiffTradeSale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkVDiffTradeSale.Size = New System.Drawing.Size(163, 18)
        Me.chkVDiffTradeSale.TabIndex = 30
        Me.chkVDiffTradeSale.Text = "vvi Diff Trade to Sale"
        Me.ToolTip1.SetToolTip(Me.chkVDiffTradeSale, "Check or UnCheck.")
        Me.chkVDiffTradeSale.UseVisualStyleBackColor = False
        Me.chkVSaleNet.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkVSaleNet.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVSaleNet.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkVSaleNet.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVSaleNet.Location = New System.Drawing.Point(153, 198)
        Me.chkVSaleNet.Name = "chkVSaleNet"
        Me.chkVSaleNet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkVSaleNet.Size = New System.Drawing.Size(147, 18)
        Me.chkVSaleNet.TabIndex = 21
        Me.chkVSaleNet.Text = "vvi Sale Net"
        Me.ToolTip1.SetToolTip(Me.chkVSaleNet, "Check or UnCheck.")
        Me.chkVSaleNet.UseVisualStyleBackColor = False
        Me.chkFree.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkFree.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkFree.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkFree.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFree.Location = New System.Drawing.Point(3, 67)
        Me.chkFree.Name = "chkFree"
        Me.chkFree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFree.Size = New System.Drawing.Size(141, 21)
        Me.chkFree.TabIndex = 3
        Me.chkFree.Text = "Stop On Free"
        Me.ToolTip1.SetToolTip(Me.chkFree, "Check or UnCheck.")
        Me.chkFree.UseVisualStyleBackColor = False
        Me.chkMstTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkMstTax.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMstTax.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkMstTax.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMstTax.Location = New System.Drawing.Point(3, 160)
        Me.chkMstTax.Name = "chkMstTax"
        Me.chkMstTax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMstTax.Size = New System.Drawing.Size(143, 20)
        Me.chkMstTax.TabIndex = 8
        Me.chkMstTax.Text = "Stop On Master Tax"
        Me.ToolTip1.SetToolTip(Me.chkMstTax, "Check or UnCheck.")
        Me.chkMstTax.UseVisualStyleBackColor = False
        Me.chkCcredit.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkCcredit.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCcredit.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCcredit.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCcredit.Location = New System.Drawing.Point(3, 30)
        Me.chkCcredit.Name = "chkCcredit"
        Me.chkCcredit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCcredit.Size = New System.Drawing.Size(147, 21)
        Me.chkCcredit.TabIndex = 1
        Me.chkCcredit.Text = "Stop On Cash Credit"
        Me.ToolTip1.SetToolTip(Me.chkCcredit, "Check or UnCheck.")
        Me.chkCcredit.UseVisualStyleBackColor = False
        Me.chkOrderQty.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkOrderQty.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkOrderQty.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkOrderQty.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOrderQty.Location = New System.Drawing.Point(3, 11)
        Me.chkOrderQty.Name = "chkOrderQty"
        Me.chkOrderQty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkOrderQty.Size = New System.Drawing.Size(141, 21)
        Me.chkOrderQty.TabIndex = 0
        Me.chkOrderQty.Text = "Stop on Order Qty"
        Me.ToolTip1.SetToolTip(Me.chkOrderQty, "Check or UnCheck.")
        Me.chkOrderQty.UseVisualStyleBackColor = False
        Me.chkReplace.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chkReplace.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkReplace.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkReplace.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkReplace.Location = New System.Drawing.Point(3, 48)
        Me.chkReplace.Name = "chkReplace"
        Me.chkReplace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkReplace.Size = New System.Drawing.Size(141, 20)
        Me.chkReplace.TabIndex = 2
        Me.chkReplace.Text = "Stop On Replace"
        Me.ToolTip1.SetToolTip(Me.chkReplace, "Check or UnCheck.")
        Me.chkReplace.UseVisualStyleBackColor = False
        Me.Txtshowtoutsaleperson.AcceptsReturn = True
        Me.Txtshowtoutsaleperson.BackColor = System.Drawing.SystemColors.Window
        Me.Txtshowtoutsaleperson.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txtshowtoutsaleperson.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txtshowtoutsaleperson.Location = New System.Drawing.Point(144, 134)
        Me.Txtshowtoutsaleperson.MaxLength = 2
        Me.Txtshowtoutsaleperson.Name = "Txtshowtoutsaleperson"
        Me.Txtshowtoutsaleperson.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txtshowtoutsaleperson.Size = New System.Drawing.Size(141, 20)
        Me.Txtshowtoutsaleperson.TabIndex = 106
        Me.Txtshowtoutsaleperson.Text = " "
        Me.Txtshowtoutsaleperson.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Txtshowtoutsaleperson, "Enter Value.")
        Me.Chktodefaultcashcredittout.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Chktodefaultcashcredittout.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Chktodefaultcashcredittout.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chktodefaultcashcredittout.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    End Sub
#End Region
End Class
