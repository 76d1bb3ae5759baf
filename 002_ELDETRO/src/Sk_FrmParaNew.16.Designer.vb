Partial Class Sk_FrmParaNew
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart10()
        Me.Frame13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame13.Size = New System.Drawing.Size(994, 437)
        Me.Frame13.TabIndex = 246
        Me.Frame13.TabStop = False
        Me.Label109.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label109.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label109.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label109.Location = New System.Drawing.Point(686, 31)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(172, 19)
        Me.Label109.TabIndex = 369
        Me.Label109.Text = "Cursor Movement"
        Me.Label109.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label66.AutoSize = True
        Me.Label66.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label66.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label66.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.Location = New System.Drawing.Point(689, 73)
        Me.Label66.Name = "Label66"
        Me.Label66.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label66.Size = New System.Drawing.Size(58, 16)
        Me.Label66.TabIndex = 303
        Me.Label66.Text = "Mrp lock"
        Me.Label65.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label65.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label65.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.Location = New System.Drawing.Point(685, 11)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(301, 19)
        Me.Label65.TabIndex = 301
        Me.Label65.Text = "Product"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label64.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label64.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label64.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.Location = New System.Drawing.Point(345, 11)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(301, 19)
        Me.Label64.TabIndex = 299
        Me.Label64.Text = "Party"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label63.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label63.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label63.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.Location = New System.Drawing.Point(4, 11)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(301, 19)
        Me.Label63.TabIndex = 298
        Me.Label63.Text = "Sale Challan Option"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._Label87_4.AutoSize = True
        Me._Label87_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label87_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label87_4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.SetIndex(Me._Label87_4, CType(4, Short))
        Me._Label87_4.Location = New System.Drawing.Point(4, 34)
        Me._Label87_4.Name = "_Label87_4"
        Me._Label87_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label87_4.Size = New System.Drawing.Size(246, 16)
        Me._Label87_4.TabIndex = 297
        Me._Label87_4.Text = "Default Batch Charactor For Sale Challan" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me._Label40_0.AutoSize = True
        Me._Label40_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label40_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label40_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.SetIndex(Me._Label40_0, CType(0, Short))
        Me._Label40_0.Location = New System.Drawing.Point(-307, 119)
        Me._Label40_0.Name = "_Label40_0"
        Me._Label40_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label40_0.Size = New System.Drawing.Size(211, 16)
        Me._Label40_0.TabIndex = 247
        Me._Label40_0.Text = "Allow Auto Conversion To Sale/Tout"
        Me._Label40_0.Visible = False
        Me._SSTab1_TabPage2.Controls.Add(Me.Picture3)
        Me._SSTab1_TabPage2.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage2.Name = "_SSTab1_TabPage2"
        Me._SSTab1_TabPage2.Size = New System.Drawing.Size(997, 443)
        Me._SSTab1_TabPage2.TabIndex = 2
        Me._SSTab1_TabPage2.Text = "Transfer Out"
        Me.Picture3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Picture3.Controls.Add(Me.Frame5)
        Me.Picture3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture3.Location = New System.Drawing.Point(3, 2)
        Me.Picture3.Name = "Picture3"
        Me.Picture3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture3.Size = New System.Drawing.Size(998, 436)
        Me.Picture3.TabIndex = 217
        Me.Frame5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame5.Controls.Add(Me.CmbTDistStock)
        Me.Frame5.Controls.Add(Me.Label111)
        Me.Frame5.Controls.Add(Me.Label110)
        Me.Frame5.Controls.Add(Me.ChkStopOnRsDisInTout)
        Me.Frame5.Controls.Add(Me.ChkExpToPrint)
        Me.Frame5.Controls.Add(Me.ChkTStopOnRate)
        Me.Frame5.Controls.Add(Me.ChkToutMrpStop)
        Me.Frame5.Controls.Add(Me.cmbToutMrpLock)
        Me.Frame5.Controls.Add(Me.Label71)
        Me.Frame5.Controls.Add(Me.Label70)
        Me.Frame5.Controls.Add(Me.Label69)
        Me.Frame5.Controls.Add(Me.ChkRaiseJournalInTout)
        Me.Frame5.Controls.Add(Me.ChkToutShowPartyMessage)
        Me.Frame5.Controls.Add(Me.ChkToutStopOnDate)
        Me.Frame5.Controls.Add(Me.CmbDefaultCashCreditTout)
        Me.Frame5.Controls.Add(Me.Label68)
        Me.Frame5.Controls.Add(Me.Label67)
        Me.Frame5.Controls.Add(Me.Txtshowtoutsaleperson)
        Me.Frame5.Controls.Add(Me.Chktodefaultcashcredittout)
        Me.Frame5.Controls.Add(Me.Txttdiststock)
        Me.Frame5.Controls.Add(Me.Chktostoponremarks)
        Me.Frame5.Controls.Add(Me.Chktoautoshowqtyf2)
        Me.Frame5.Controls.Add(Me.Chktohotinfo)
        Me.Frame5.Controls.Add(Me.Chktoautonetcalculation)
        Me.Frame5.Controls.Add(Me.Chktoschemeautosale)
        Me.Frame5.Controls.Add(Me.Chktopostinginreport)
        Me.Frame5.Controls.Add(Me.Chktopostinginaccount)
        Me.Frame5.Controls.Add(Me.Chktostoponbatchtoprint)
        Me.Frame5.Controls.Add(Me.Chktostoponreplace)
        Me.Frame5.Controls.Add(Me.Chktostoponfree)
        Me.Frame5.Controls.Add(Me.Chktostoponextrafield)
        Me.Frame5.Controls.Add(Me.Chktostoponmastertax)
        Me.Frame5.Controls.Add(Me.Chktostoponcashcredit)
        Me.Frame5.Controls.Add(Me.Chktostoponbatch)
        Me.Frame5.Controls.Add(Me.Chktostopontax)
        Me.Frame5.Controls.Add(Me.Chktostoponrate)
        Me.Frame5.Controls.Add(Me.Chktostoponmaster)
        Me.Frame5.Controls.Add(Me._Label29_4)
        Me.Frame5.Controls.Add(Me._Label29_3)
        Me.Frame5.Location = New System.Drawing.Point(0, -4)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(991, 437)
        Me.Frame5.TabIndex = 218
        Me.Frame5.TabStop = False
        Me.Label111.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label111.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label111.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label111.Location = New System.Drawing.Point(335, 32)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(172, 19)
        Me.Label111.TabIndex = 370
        Me.Label111.Text = "Cursor Movement"
        Me.Label111.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label110.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label110.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label110.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label110.Location = New System.Drawing.Point(8, 88)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(172, 19)
        Me.Label110.TabIndex = 369
        Me.Label110.Text = "Cursor Movement"
        Me.Label110.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label71.AutoSize = True
        Me.Label71.BackColor = System.Drawing.Color.Transparent
        Me.Label71.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label71.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.Location = New System.Drawing.Point(333, 316)
        Me.Label71.Name = "Label71"
        Me.Label71.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label71.Size = New System.Drawing.Size(62, 16)
        Me.Label71.TabIndex = 327
        Me.Label71.Text = "Mrp Lock"
        Me.Label70.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label70.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label70.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.Location = New System.Drawing.Point(665, 11)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(285, 19)
        Me.Label70.TabIndex = 325
        Me.Label70.Text = "Stock"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label69.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label69.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label69.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.Location = New System.Drawing.Point(334, 11)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(285, 19)
        Me.Label69.TabIndex = 324
        Me.Label69.Text = "Product"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label68.AutoSize = True
        Me.Label68.BackColor = System.Drawing.Color.LawnGreen
        Me.Label68.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label68.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.Location = New System.Drawing.Point(9, 68)
        Me.Label68.Name = "Label68"
        Me.Label68.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label68.Size = New System.Drawing.Size(195, 16)
        Me.Label68.TabIndex = 320
        Me.Label68.Text = "Default Trans. Type(Cash/Credit)"
        Me.Label67.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label67.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label67.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.Location = New System.Drawing.Point(6, 11)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(285, 19)
        Me.Label67.TabIndex = 303
        Me.Label67.Text = "Party"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._Label29_4.BackColor = System.Drawing.Color.LawnGreen
        Me._Label29_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Label29_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label29_4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.SetIndex(Me._Label29_4, CType(4, Short))
        Me._Label29_4.Location = New System.Drawing.Point(8, 170)
        Me._Label29_4.Name = "_Label29_4"
        Me._Label29_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label29_4.Size = New System.Drawing.Size(189, 20)
        Me._Label29_4.TabIndex = 302
        Me._Label29_4.Text = "Display/Select Sale Person"
        Me._Label29_3.AutoSize = True
        Me._Label29_3.BackColor = System.Drawing.Color.LawnGreen
        Me._Label29_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label29_3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.SetIndex(Me._Label29_3, CType(3, Short))
        Me._Label29_3.Location = New System.Drawing.Point(664, 35)
        Me._Label29_3.Name = "_Label29_3"
        Me._Label29_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label29_3.Size = New System.Drawing.Size(147, 16)
        Me._Label29_3.TabIndex = 258
        Me._Label29_3.Text = "Batch Display Condition"
        Me._SSTab1_TabPage3.Controls.Add(Me.Picture4)
        Me._SSTab1_TabPage3.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage3.Name = "_SSTab1_TabPage3"
        Me._SSTab1_TabPage3.Size = New System.Drawing.Size(997, 443)
        Me._SSTab1_TabPage3.TabIndex = 3
        Me._SSTab1_TabPage3.Text = "Purchase"
        Me.Picture4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Picture4.Controls.Add(Me.Frame6)
        Me.Picture4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture4.Location = New System.Drawing.Point(3, 2)
        Me.Picture4.Name = "Picture4"
        Me.Picture4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture4.Size = New System.Drawing.Size(998, 438)
        Me.Picture4.TabIndex = 219
        Me.Frame6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame6.Controls.Add(Me.Label121)
        Me.Frame6.Controls.Add(Me.CmbMultiDiscConvCode)
        Me.Frame6.Controls.Add(Me.Label120)
        Me.Frame6.Controls.Add(Me.Cmbdistlockpur)
        Me.Frame6.Controls.Add(Me.ChkMfg)
        Me.Frame6.Controls.Add(Me.ChkShowMfgDatePur)
        Me.Frame6.Controls.Add(Me.CmbRoundedValuePur)
        Me.Frame6.Controls.Add(Me.Label114)
        Me.Frame6.Controls.Add(Me.CmbDefaultCashCreditPur)
        Me.Frame6.Controls.Add(Me.Label113)
        Me.Frame6.Controls.Add(Me.Label112)
        Me.Frame6.Controls.Add(Me.ChkDisStock)
        Me.Frame6.Controls.Add(Me.Label75)
        Me.Frame6.Controls.Add(Me.ChkPurRateDiff)
        Me.Frame6.Controls.Add(Me.TxtPurDisFormat)
        Me.Frame6.Controls.Add(Me.ChkPurDisFormat)
        Me.Frame6.Controls.Add(Me.CmbStopOnPurExcise)
        Me.Frame6.Controls.Add(Me.CmbPurRateStyle)
        Me.Frame6.Controls.Add(Me.Label74)
        Me.Frame6.Controls.Add(Me.TxtShowAdj)
        Me.Frame6.Controls.Add(Me.ChkShowAdj)
        Me.Frame6.Controls.Add(Me.ChkPurShowPartyMessage)
        Me.Frame6.Controls.Add(Me.CmbLockInvnoPur)
        Me.Frame6.Controls.Add(Me.Label73)
        Me.Frame6.Controls.Add(Me.Label72)
        Me.Frame6.Controls.Add(Me.TxtPurrateStyle)
        Me.Frame6.Controls.Add(Me._Label39_0)
        Me.Frame6.Controls.Add(Me.TxtRoundedvaluepur)
        Me.Frame6.Controls.Add(Me.TxtStoponpurexcise)
        Me.Frame6.Controls.Add(Me.ChkPurMastCheck)
        Me.Frame6.Controls.Add(Me.ChkPautonetcalculation)
        Me.Frame6.Controls.Add(Me.ChkstopOncompanypur)
        Me.Frame6.Controls.Add(Me.ChkshowSalePurDis)
        Me.Frame6.Controls.Add(Me.ChkShowSalePurNetDis)
        Me.Frame6.Controls.Add(Me.ChkpurStopOnexp)
        Me.Frame6.Controls.Add(Me.ChkPurStoponrate)
        Me.Frame6.Controls.Add(Me.ChkPstopOnPurrate)
        Me.Frame6.Controls.Add(Me.ChkStopOnPurTax)
        Me.Frame6.Controls.Add(Me._Label39_2)
        Me.Frame6.Controls.Add(Me._Label39_1)
        Me.Frame6.Location = New System.Drawing.Point(0, -4)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(995, 440)
        Me.Frame6.TabIndex = 220
        Me.Frame6.TabStop = False
        Me.Label121.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label121.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label121.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label121.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label121.Location = New System.Drawing.Point(360, 369)
        Me.Label121.Name = "Label121"
        Me.Label121.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label121.Size = New System.Drawing.Size(267, 20)
        Me.Label121.TabIndex = 377
        Me.Label121.Text = "Caluculate discount Percent On Discount Amount"
        Me.Label121.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label120.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label120.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label120.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label120.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label120.Location = New System.Drawing.Point(360, 324)
        Me.Label120.Name = "Label120"
        Me.Label120.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label120.Size = New System.Drawing.Size(267, 20)
        Me.Label120.TabIndex = 375
        Me.Label120.Text = "Use Multi Discount For Purchase"
        Me.Label120.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label114.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label114.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label114.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label114.Location = New System.Drawing.Point(353, 33)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(172, 19)
        Me.Label114.TabIndex = 373
        Me.Label114.Text = "Cursor Movement"
        Me.Label114.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label113.AutoSize = True
        Me.Label113.BackColor = System.Drawing.Color.LawnGreen
        Me.Label113.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label113.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label113.Location = New System.Drawing.Point(12, 138)
        Me.Label113.Name = "Label113"
        Me.Label113.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label113.Size = New System.Drawing.Size(170, 16)
        Me.Label113.TabIndex = 372
        Me.Label113.Text = "Default InvType(Cash/Credit)"
        Me.Label112.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label112.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label112.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label112.Location = New System.Drawing.Point(10, 77)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(172, 19)
        Me.Label112.TabIndex = 370
        Me.Label112.Text = "Cursor Movement"
        Me.Label112.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label75.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label75.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label75.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.Location = New System.Drawing.Point(993, 10)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(285, 19)
        Me.Label75.TabIndex = 334
        Me.Label75.Text = "Stock"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label75.Visible = False
        Me.Label74.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label74.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label74.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.Location = New System.Drawing.Point(353, 10)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(285, 19)
        Me.Label74.TabIndex = 327
        Me.Label74.Text = "Product"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label73.BackColor = System.Drawing.Color.Transparent
        Me.Label73.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label73.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label73.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.Location = New System.Drawing.Point(9, 32)
        Me.Label73.Name = "Label73"
        Me.Label73.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label73.Size = New System.Drawing.Size(200, 20)
        Me.Label73.TabIndex = 322
        Me.Label73.Text = "Lock Invno Purchase/Transfer In"
        Me.Label72.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label72.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label72.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.Location = New System.Drawing.Point(8, 10)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(285, 19)
        Me.Label72.TabIndex = 299
        Me.Label72.Text = "Party"
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._Label39_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label39_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Label39_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label39_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label39_0.Location = New System.Drawing.Point(354, 189)
        Me._Label39_0.Name = "_Label39_0"
        Me._Label39_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label39_0.Size = New System.Drawing.Size(267, 20)
        Me._Label39_0.TabIndex = 11
        Me._Label39_0.Text = "Purchase Rate Style During Batch Selection"
        Me._Label39_2.AutoSize = True
        Me._Label39_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label39_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label39_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.SetIndex(Me._Label39_2, CType(2, Short))
        Me._Label39_2.Location = New System.Drawing.Point(354, 165)
        Me._Label39_2.Name = "_Label39_2"
        Me._Label39_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label39_2.Size = New System.Drawing.Size(157, 16)
        Me._Label39_2.TabIndex = 260
        Me._Label39_2.Text = "Rounded Value In Inwards"
        Me._Label39_1.AutoSize = True
        Me._Label39_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label39_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label39_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.SetIndex(Me._Label39_1, CType(1, Short))
        Me._Label39_1.Location = New System.Drawing.Point(991, 151)
        Me._Label39_1.Name = "_Label39_1"
        Me._Label39_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label39_1.Size = New System.Drawing.Size(116, 16)
        Me._Label39_1.TabIndex = 259
        Me._Label39_1.Text = "Display On Excise"
        Me._Label39_1.Visible = False
        Me._SSTab1_TabPage9.Controls.Add(Me.Picture11)
        Me._SSTab1_TabPage9.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage9.Name = "_SSTab1_TabPage9"
        Me._SSTab1_TabPage9.Size = New System.Drawing.Size(997, 443)
        Me._SSTab1_TabPage9.TabIndex = 9
        Me._SSTab1_TabPage9.Text = "Purchase Challan"
        Me.Picture11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Picture11.Controls.Add(Me.Frame14)
        Me.Picture11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture11.Location = New System.Drawing.Point(3, 2)
        Me.Picture11.Name = "Picture11"
        Me.Picture11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture11.Size = New System.Drawing.Size(998, 435)
        Me.Picture11.TabIndex = 251
        Me.Picture11.TabStop = True
        Me.Frame14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame14.Controls.Add(Me.ChkChallanAutoConversion)
        Me.Frame14.Controls.Add(Me.Label77)
        Me.Frame14.Controls.Add(Me.txtInDirectLabourCharge)
        Me.Frame14.Controls.Add(Me.txtDirectLabourCharge)
        Me.Frame14.Controls.Add(Me.Label76)
        Me.Frame14.Controls.Add(Me.ChkChallanshowbillslipoption)
        Me.Frame14.Controls.Add(Me.TxtChallanAutoConversion)
        Me.Frame14.Controls.Add(Me._Label87_1)
        Me.Frame14.Location = New System.Drawing.Point(0, -4)
        Me.Frame14.Name = "Frame14"
        Me.Frame14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame14.Size = New System.Drawing.Size(990, 433)
        Me.Frame14.TabIndex = 252
        Me.Frame14.TabStop = False
        Me.Label77.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label77.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label77.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label77.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.Location = New System.Drawing.Point(3, 81)
        Me.Label77.Name = "Label77"
        Me.Label77.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label77.Size = New System.Drawing.Size(349, 19)
        Me.Label77.TabIndex = 303
        Me.Label77.Text = "Direct Or Indirect Labour Charge In Purchase Challan"
        Me.Label76.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label76.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label76.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label76.Location = New System.Drawing.Point(3, 12)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(349, 19)
        Me.Label76.TabIndex = 300
        Me.Label76.Text = "Purchase Challan Conversion Option"
        Me.Label76.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._Label87_1.AutoSize = True
        Me._Label87_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label87_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label87_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.SetIndex(Me._Label87_1, CType(1, Short))
        Me._Label87_1.Location = New System.Drawing.Point(991, 37)
        Me._Label87_1.Name = "_Label87_1"
        Me._Label87_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label87_1.Size = New System.Drawing.Size(148, 16)
        Me._Label87_1.TabIndex = 294
        Me._Label87_1.Text = "Challan Auto Conversion"
        Me._Label87_1.Visible = False
        Me._SSTab1_TabPage4.Controls.Add(Me.Picture5)
        Me._SSTab1_TabPage4.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage4.Name = "_SSTab1_TabPage4"
        Me._SSTab1_TabPage4.Size = New System.Drawing.Size(997, 443)
        Me._SSTab1_TabPage4.TabIndex = 4
        Me._SSTab1_TabPage4.Text = "Transfer In"
        Me.Picture5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Picture5.Controls.Add(Me.Frame7)
        Me.Picture5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture5.Location = New System.Drawing.Point(3, 2)
        Me.Picture5.Name = "Picture5"
        Me.Picture5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture5.Size = New System.Drawing.Size(998, 437)
        Me.Picture5.TabIndex = 221
        Me.Frame7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame7.Controls.Add(Me.Label116)
        Me.Frame7.Controls.Add(Me.Label115)
        Me.Frame7.Controls.Add(Me.TxtTinDisFormat)
        Me.Frame7.Controls.Add(Me.ChkTinDisFormat)
        Me.Frame7.Controls.Add(Me.CmbDefaultCashCreditTin)
        Me.Frame7.Controls.Add(Me.Label80)
        Me.Frame7.Controls.Add(Me.ChkTinShowPartyMessage)
        Me.Frame7.Controls.Add(Me.Label79)
        Me.Frame7.Controls.Add(Me.Label78)
        Me.Frame7.Controls.Add(Me.ChkTAutoNetCalculation)
        Me.Frame7.Controls.Add(Me.chkStopOnCompanyTin)
        Me.Frame7.Controls.Add(Me.chkTinStopOnExp)
        Me.Frame7.Controls.Add(Me.chktStoponTinRate)
        Me.Frame7.Controls.Add(Me.chkTransferInStop)
        Me.Frame7.Controls.Add(Me.chkStopOnTransferInTax)
        Me.Frame7.Controls.Add(Me.chkTinPostingInAccount)
        Me.Frame7.Controls.Add(Me.chkTinPostingInReport)
        Me.Frame7.Location = New System.Drawing.Point(0, -4)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame7.Size = New System.Drawing.Size(994, 440)
        Me.Frame7.TabIndex = 222
        Me.Frame7.TabStop = False
        Me.Label116.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label116.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label116.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label116.Location = New System.Drawing.Point(359, 30)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(172, 19)
        Me.Label116.TabIndex = 372
        Me.Label116.Text = "Cursor Movement"
        Me.Label116.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label115.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label115.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label115.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label115.Location = New System.Drawing.Point(9, 31)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(172, 19)
        Me.Label115.TabIndex = 371
        Me.Label115.Text = "Cursor Movement"
        Me.Label115.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label80.AutoSize = True
        Me.Label80.BackColor = System.Drawing.Color.LawnGreen
        Me.Label80.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label80.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label80.Location = New System.Drawing.Point(9, 97)
        Me.Label80.Name = "Label80"
        Me.Label80.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label80.Size = New System.Drawing.Size(170, 16)
        Me.Label80.TabIndex = 322
        Me.Label80.Text = "Default InvType(Cash/Credit)"
        Me.Label79.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label79.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label79.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label79.Location = New System.Drawing.Point(359, 10)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(285, 19)
        Me.Label79.TabIndex = 300
        Me.Label79.Text = "Product"
        Me.Label79.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label78.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label78.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label78.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label78.Location = New System.Drawing.Point(9, 10)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(285, 19)
        Me.Label78.TabIndex = 299
        Me.Label78.Text = "Party"
        Me.Label78.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._SSTab1_TabPage5.Controls.Add(Me.Picture6)
        Me._SSTab1_TabPage5.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage5.Name = "_SSTab1_TabPage5"
        Me._SSTab1_TabPage5.Size = New System.Drawing.Size(997, 443)
        Me._SSTab1_TabPage5.TabIndex = 5
        Me._SSTab1_TabPage5.Text = "Print"
        Me.Picture6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Picture6.Controls.Add(Me.Frame8)
        Me.Picture6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture6.Location = New System.Drawing.Point(3, 2)
        Me.Picture6.Name = "Picture6"
        Me.Picture6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture6.Size = New System.Drawing.Size(993, 438)
        Me.Picture6.TabIndex = 223
        Me.Frame8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame8.Controls.Add(Me.TxtDefaultBatchSize)
        Me.Frame8.Controls.Add(Me.Label85)
        Me.Frame8.Controls.Add(Me.CmbProductOrder)
        Me.Frame8.Controls.Add(Me.LblDefaultPrintSet)
        Me.Frame8.Controls.Add(Me.TxtDefaultPrintSet)
        Me.Frame8.Controls.Add(Me.ChkExportToExcelWithCompanyInfo)
        Me.Frame8.Controls.Add(Me.Label81)
        Me.Frame8.Controls.Add(Me.Label36)
        Me.Frame8.Controls.Add(Me._ChkPartyPrintName_0)
        Me.Frame8.Controls.Add(Me.TxtNoTearSpace)
        Me.Frame8.Controls.Add(Me.ChkPageejectReport)
        Me.Frame8.Controls.Add(Me.ChktearoffReport)
        Me.Frame8.Controls.Add(Me.ChkTearOff)
        Me.Frame8.Controls.Add(Me.ChkShowPrintEditMode)
        Me.Frame8.Controls.Add(Me.ChkCustomHeadReport)
        Me.Frame8.Controls.Add(Me.txtTearSpaceReport)
        Me.Frame8.Controls.Add(Me.cmbDefPdestn)
        Me.Frame8.Controls.Add(Me.cmbDefPmode)
        Me.Frame8.Controls.Add(Me._Label30_1)
        Me.Frame8.Controls.Add(Me._Label4_1)
        Me.Frame8.Controls.Add(Me._Label4_0)
        Me.Frame8.Controls.Add(Me._Label30_0)
        Me.Frame8.Controls.Add(Me.Label117)
        Me.Frame8.Location = New System.Drawing.Point(0, -3)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame8.Size = New System.Drawing.Size(994, 439)
        Me.Frame8.TabIndex = 224
        Me.Frame8.TabStop = False
        Me.Label85.AutoSize = True
        Me.Label85.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label85.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label85.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label85.Location = New System.Drawing.Point(6, 334)
        Me.Label85.Name = "Label85"
        Me.Label85.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label85.Size = New System.Drawing.Size(227, 16)
        Me.Label85.TabIndex = 313
        Me.Label85.Text = "Default Batch Size For Windows Print"
        Me.LblDefaultPrintSet.AutoSize = True
        Me.LblDefaultPrintSet.BackColor = System.Drawing.Color.LawnGreen
        Me.LblDefaultPrintSet.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblDefaultPrintSet.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDefaultPrintSet.Location = New System.Drawing.Point(6, 245)
        Me.LblDefaultPrintSet.Name = "LblDefaultPrintSet"
        Me.LblDefaultPrintSet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblDefaultPrintSet.Size = New System.Drawing.Size(182, 32)
        Me.LblDefaultPrintSet.TabIndex = 304
        Me.LblDefaultPrintSet.Text = "No Of Copies In Printing Entry" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Section For Windows Print"
        Me.Label81.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label81.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label81.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label81.Location = New System.Drawing.Point(9, 12)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(285, 19)
        Me.Label81.TabIndex = 300
        Me.Label81.Text = "Print Option"
        Me.Label81.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label36.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label36.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label36.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(340, 12)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(285, 19)
        Me.Label36.TabIndex = 299
        Me.Label36.Text = "Party"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._Label30_1.AutoSize = True
        Me._Label30_1.BackColor = System.Drawing.Color.LawnGreen
        Me._Label30_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label30_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.SetIndex(Me._Label30_1, CType(1, Short))
        Me._Label30_1.Location = New System.Drawing.Point(9, 104)
        Me._Label30_1.Name = "_Label30_1"
        Me._Label30_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label30_1.Size = New System.Drawing.Size(193, 32)
        Me._Label30_1.TabIndex = 289
        Me._Label30_1.Text = "Number Of Tear Space For Dos " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Printing Report"
        Me._Label4_1.AutoSize = True
        Me._Label4_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label4_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label4_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.SetIndex(Me._Label4_1, CType(1, Short))
        Me._Label4_1.Location = New System.Drawing.Point(9, 61)
        Me._Label4_1.Name = "_Label4_1"
        Me._Label4_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label4_1.Size = New System.Drawing.Size(115, 16)
        Me._Label4_1.TabIndex = 288
        Me._Label4_1.Text = "Default Print Mode"
        Me._Label4_0.AutoSize = True
        Me._Label4_0.BackColor = System.Drawing.Color.LawnGreen
        Me._Label4_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label4_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.SetIndex(Me._Label4_0, CType(0, Short))
        Me._Label4_0.Location = New System.Drawing.Point(9, 37)
        Me._Label4_0.Name = "_Label4_0"
        Me._Label4_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label4_0.Size = New System.Drawing.Size(104, 16)
        Me._Label4_0.TabIndex = 287
        Me._Label4_0.Text = "Print Destination"
        Me._Label30_0.AutoSize = True
        Me._Label30_0.BackColor = System.Drawing.Color.LawnGreen
        Me._Label30_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label30_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.SetIndex(Me._Label30_0, CType(0, Short))
        Me._Label30_0.Location = New System.Drawing.Point(9, 162)
        Me._Label30_0.Name = "_Label30_0"
        Me._Label30_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label30_0.Size = New System.Drawing.Size(193, 32)
        Me._Label30_0.TabIndex = 261
        Me._Label30_0.Text = "Number Of Tear Space For Dos " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Print Entry Section"
        Me.Label117.BackColor = System.Drawing.Color.Transparent
        Me.Label117.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label117.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label117.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label117.Location = New System.Drawing.Point(6, 285)
        Me.Label117.Name = "Label117"
        Me.Label117.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label117.Size = New System.Drawing.Size(282, 20)
        Me.Label117.TabIndex = 307
        Me.Label117.Text = "Product Order In Printing"
        Me.Label117.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._SSTab1_TabPage6.Controls.Add(Me.Frame9)
        Me._SSTab1_TabPage6.Controls.Add(Me.Picture7)
        Me._SSTab1_TabPage6.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage6.Name = "_SSTab1_TabPage6"
        Me._SSTab1_TabPage6.Size = New System.Drawing.Size(997, 443)
        Me._SSTab1_TabPage6.TabIndex = 6
        Me._SSTab1_TabPage6.Text = "Account"
        Me.Frame9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame9.Controls.Add(Me.ChkShowPrevAdjJournal)
        Me.Frame9.Controls.Add(Me.ChkShowAdjBillSalesWise)
        Me.Frame9.Controls.Add(Me.ChkAutoSelectionVR)
        Me.Frame9.Controls.Add(Me.ChkAutoAdjustment)
        Me.Frame9.Controls.Add(Me.ChkAutoSelectionMR)
        Me.Frame9.Controls.Add(Me.ChkUseTimeMrt)
        Me.Frame9.Controls.Add(Me.ChkRestrictMoneyWithOutAdj)
        Me.Frame9.Controls.Add(Me.ChkSaveReciptWithOutAdj)
        Me.Frame9.Controls.Add(Me.Label101)
        Me.Frame9.Controls.Add(Me.Label83)
        Me.Frame9.Controls.Add(Me.txtRptLessDis)
        Me.Frame9.Controls.Add(Me.txTinRptWord)
        Me.Frame9.Controls.Add(Me.txTRptWord)
        Me.Frame9.Controls.Add(Me._Label20_2)
        Me.Frame9.Controls.Add(Me._Label20_1)
        Me.Frame9.Controls.Add(Me._Label20_0)
        Me.Frame9.Location = New System.Drawing.Point(-3, 1)
        Me.Frame9.Name = "Frame9"
        Me.Frame9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame9.Size = New System.Drawing.Size(1004, 434)
        Me.Frame9.TabIndex = 226
        Me.Frame9.TabStop = False
        Me.Label101.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label101.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label101.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label101.Location = New System.Drawing.Point(361, 9)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(285, 19)
        Me.Label101.TabIndex = 300
        Me.Label101.Text = "Money Reciept"
        Me.Label101.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label83.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label83.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label83.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label83.Location = New System.Drawing.Point(10, 9)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(285, 19)
        Me.Label83.TabIndex = 299
        Me.Label83.Text = "Invoice Caption Print In Report"
        Me.Label83.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._Label20_2.AutoSize = True
        Me._Label20_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label20_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label20_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.SetIndex(Me._Label20_2, CType(2, Short))
        Me._Label20_2.Location = New System.Drawing.Point(-287, 62)
        Me._Label20_2.Name = "_Label20_2"
        Me._Label20_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label20_2.Size = New System.Drawing.Size(133, 16)
        Me._Label20_2.TabIndex = 293
        Me._Label20_2.Text = "Report Less Discount"
        Me._Label20_2.Visible = False
        Me._Label20_1.AutoSize = True
        Me._Label20_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label20_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label20_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.SetIndex(Me._Label20_1, CType(1, Short))
        Me._Label20_1.Location = New System.Drawing.Point(9, 55)
        Me._Label20_1.Name = "_Label20_1"
        Me._Label20_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label20_1.Size = New System.Drawing.Size(102, 16)
        Me._Label20_1.TabIndex = 285
        Me._Label20_1.Text = "Tin Report Word"
        Me._Label20_0.AutoSize = True
        Me._Label20_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label20_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label20_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.SetIndex(Me._Label20_0, CType(0, Short))
        Me._Label20_0.Location = New System.Drawing.Point(9, 32)
        Me._Label20_0.Name = "_Label20_0"
        Me._Label20_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label20_0.Size = New System.Drawing.Size(109, 16)
        Me._Label20_0.TabIndex = 284
        Me._Label20_0.Text = "Tout Report Word"
        Me.Picture7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Picture7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture7.Location = New System.Drawing.Point(3, 22)
        Me.Picture7.Name = "Picture7"
        Me.Picture7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture7.Size = New System.Drawing.Size(998, 416)
        Me.Picture7.TabIndex = 225
        Me.Picture7.TabStop = True
        Me._SSTab1_TabPage7.Controls.Add(Me.Picture8)
        Me._SSTab1_TabPage7.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage7.Name = "_SSTab1_TabPage7"
        Me._SSTab1_TabPage7.Size = New System.Drawing.Size(997, 443)
        Me._SSTab1_TabPage7.TabIndex = 7
        Me._SSTab1_TabPage7.Text = "Report"
        Me.Picture8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Picture8.Controls.Add(Me.Frame10)
        Me.Picture8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture8.Location = New System.Drawing.Point(0, 2)
        Me.Picture8.Name = "Picture8"
        Me.Picture8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture8.Size = New System.Drawing.Size(995, 437)
        Me.Picture8.TabIndex = 227
        Me.Frame10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame10.Controls.Add(Me.Chkgstcreditlessunregparty)
        Me.Frame10.Controls.Add(Me.Chkgstcreditlessregparty)
        Me.Frame10.Controls.Add(Me.CmbDlNoChecking)
        Me.Frame10.Controls.Add(Me.Label91)
        Me.Frame10.Controls.Add(Me.CmbVatReportState)
        Me.Frame10.Controls.Add(Me.Label89)
        Me.Frame10.Controls.Add(Me.Label84)
        Me.Frame10.Controls.Add(Me.TxPurReportWord)
        Me.Frame10.Controls.Add(Me._Label29_2)
        Me.Frame10.Controls.Add(Me.TxSaleReportWord)
        Me.Frame10.Controls.Add(Me._Label29_1)
        Me.Frame10.Controls.Add(Me.Label37)
        Me.Frame10.Controls.Add(Me.fraScrlData)
        Me.Frame10.Controls.Add(Me.lblExpiry)
        Me.Frame10.Controls.Add(Me.txtExpDays)
        Me.Frame10.Controls.Add(Me.Chkuseexpdate)
        Me.Frame10.Controls.Add(Me.Chkscrollexpiry)
        Me.Frame10.Controls.Add(Me.Label10)
        Me.Frame10.Controls.Add(Me.txtOSage3)
        Me.Frame10.Controls.Add(Me.txtOSage2)
        Me.Frame10.Controls.Add(Me.txtOSage1)
        Me.Frame10.Controls.Add(Me._Label22_2)
        Me.Frame10.Controls.Add(Me._Label22_1)
        Me.Frame10.Controls.Add(Me._Label22_0)
        Me.Frame10.Location = New System.Drawing.Point(0, -4)
        Me.Frame10.Name = "Frame10"
        Me.Frame10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame10.Size = New System.Drawing.Size(994, 438)
        Me.Frame10.TabIndex = 228
        Me.Frame10.TabStop = False
        Me.Label91.BackColor = System.Drawing.Color.Transparent
        Me.Label91.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label91.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label91.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label91.Location = New System.Drawing.Point(351, 95)
        Me.Label91.Name = "Label91"
        Me.Label91.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label91.Size = New System.Drawing.Size(195, 19)
        Me.Label91.TabIndex = 325
        Me.Label91.Text = "Dl Number Checking For Party"
        Me.Label89.AutoSize = True
        Me.Label89.BackColor = System.Drawing.Color.Transparent
        Me.Label89.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label89.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label89.Location = New System.Drawing.Point(-114, 194)
        Me.Label89.Name = "Label89"
        Me.Label89.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label89.Size = New System.Drawing.Size(104, 16)
        Me.Label89.TabIndex = 324
        Me.Label89.Text = "Vat Report State"
        Me.Label89.Visible = False
        Me.Label84.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label84.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label84.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label84.Location = New System.Drawing.Point(8, 11)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(285, 19)
        Me.Label84.TabIndex = 310
        Me.Label84.Text = "Option For Report"
        Me.Label84.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._Label29_2.AutoSize = True
        Me._Label29_2.BackColor = System.Drawing.Color.LawnGreen
        Me._Label29_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label29_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label29_2.Location = New System.Drawing.Point(9, 134)
        Me._Label29_2.Name = "_Label29_2"
        Me._Label29_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label29_2.Size = New System.Drawing.Size(158, 32)
        Me._Label29_2.TabIndex = 309
        Me._Label29_2.Text = "Pur Inv. no Name Column " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Change In Report"
        Me._Label29_1.AutoSize = True
        Me._Label29_1.BackColor = System.Drawing.Color.LawnGreen
        Me._Label29_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label29_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label29_1.Location = New System.Drawing.Point(9, 101)
        Me._Label29_1.Name = "_Label29_1"
    End Sub
End Class
