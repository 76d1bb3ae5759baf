Partial Class Sk_FrmPara
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Me.Frame3.Controls.Add(Me.Label7)
        Me.Frame3.Location = New System.Drawing.Point(0, -4)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(673, 142)
        Me.Frame3.TabIndex = 0
        Me.Frame3.TabStop = False
        Me._Label1_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.SetIndex(Me._Label1_2, CType(2, Short))
        Me._Label1_2.Location = New System.Drawing.Point(204, 114)
        Me._Label1_2.Name = "_Label1_2"
        Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_2.Size = New System.Drawing.Size(145, 16)
        Me._Label1_2.TabIndex = 301
        Me._Label1_2.Text = "Show Sale Person"
        Me._Label1_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.SetIndex(Me._Label1_1, CType(1, Short))
        Me._Label1_1.Location = New System.Drawing.Point(204, 64)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(147, 16)
        Me._Label1_1.TabIndex = 300
        Me._Label1_1.Text = "Profit Control"
        Me._Label38_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label38_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label38_3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.SetIndex(Me._Label38_3, CType(3, Short))
        Me._Label38_3.Location = New System.Drawing.Point(453, 41)
        Me._Label38_3.Name = "_Label38_3"
        Me._Label38_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label38_3.Size = New System.Drawing.Size(117, 16)
        Me._Label38_3.TabIndex = 274
        Me._Label38_3.Text = "Auto Private Mark"
        Me._Label38_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label38_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label38_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.SetIndex(Me._Label38_2, CType(2, Short))
        Me._Label38_2.Location = New System.Drawing.Point(453, 15)
        Me._Label38_2.Name = "_Label38_2"
        Me._Label38_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label38_2.Size = New System.Drawing.Size(117, 16)
        Me._Label38_2.TabIndex = 273
        Me._Label38_2.Text = "Default Party Code"
        Me._Label38_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label38_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label38_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.SetIndex(Me._Label38_1, CType(1, Short))
        Me._Label38_1.Location = New System.Drawing.Point(9, 116)
        Me._Label38_1.Name = "_Label38_1"
        Me._Label38_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label38_1.Size = New System.Drawing.Size(97, 18)
        Me._Label38_1.TabIndex = 272
        Me._Label38_1.Text = "Three Discnt."
        Me._Label2_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label2_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.SetIndex(Me._Label2_3, CType(3, Short))
        Me._Label2_3.Location = New System.Drawing.Point(453, 92)
        Me._Label2_3.Name = "_Label2_3"
        Me._Label2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_3.Size = New System.Drawing.Size(145, 16)
        Me._Label2_3.TabIndex = 264
        Me._Label2_3.Text = "Lock Sale Rate"
        Me._Label2_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.SetIndex(Me._Label2_2, CType(2, Short))
        Me._Label2_2.Location = New System.Drawing.Point(204, 92)
        Me._Label2_2.Name = "_Label2_2"
        Me._Label2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_2.Size = New System.Drawing.Size(145, 16)
        Me._Label2_2.TabIndex = 263
        Me._Label2_2.Text = "Show RsCal Amount"
        Me._Label2_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.SetIndex(Me._Label2_1, CType(1, Short))
        Me._Label2_1.Location = New System.Drawing.Point(9, 92)
        Me._Label2_1.Name = "_Label2_1"
        Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_1.Size = New System.Drawing.Size(145, 16)
        Me._Label2_1.TabIndex = 262
        Me._Label2_1.Text = "Lock Sale Dis."
        Me._Label38_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label38_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label38_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.SetIndex(Me._Label38_0, CType(0, Short))
        Me._Label38_0.Location = New System.Drawing.Point(453, 67)
        Me._Label38_0.Name = "_Label38_0"
        Me._Label38_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label38_0.Size = New System.Drawing.Size(117, 16)
        Me._Label38_0.TabIndex = 243
        Me._Label38_0.Text = "Book No"
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label35.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(9, 75)
        Me.Label35.Name = "Label35"
        Me.Label35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label35.Size = New System.Drawing.Size(73, 16)
        Me.Label35.TabIndex = 242
        Me.Label35.Text = "Sale Form"
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(9, 60)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(87, 16)
        Me.Label19.TabIndex = 215
        Me.Label19.Text = "Auto Scheme"
        Me._Label1_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.SetIndex(Me._Label1_0, CType(0, Short))
        Me._Label1_0.Location = New System.Drawing.Point(9, 15)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(145, 16)
        Me._Label1_0.TabIndex = 214
        Me._Label1_0.Text = "Dist Stock"
        Me._Label2_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.SetIndex(Me._Label2_0, CType(0, Short))
        Me._Label2_0.Location = New System.Drawing.Point(9, 41)
        Me._Label2_0.Name = "_Label2_0"
        Me._Label2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_0.Size = New System.Drawing.Size(145, 16)
        Me._Label2_0.TabIndex = 213
        Me._Label2_0.Text = "Dist Lock"
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(204, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(130, 16)
        Me.Label6.TabIndex = 212
        Me.Label6.Text = "Show Purchase Rate"
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(204, 41)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(101, 16)
        Me.Label7.TabIndex = 211
        Me.Label7.Text = "Show Net Rate"
        Me.Frame4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame4.Controls.Add(Me._txtCommon_0)
        Me.Frame4.Controls.Add(Me.TxtDis5)
        Me.Frame4.Controls.Add(Me.TxtDis4)
        Me.Frame4.Controls.Add(Me.TxtDis3)
        Me.Frame4.Controls.Add(Me.TxtDis2)
        Me.Frame4.Controls.Add(Me.TxtDis1)
        Me.Frame4.Controls.Add(Me.ChkMultiuser)
        Me.Frame4.Controls.Add(Me.Chkdiffmarginamount)
        Me.Frame4.Controls.Add(Me.ChkVPurrate)
        Me.Frame4.Controls.Add(Me.ChkSetfocusoninvno)
        Me.Frame4.Controls.Add(Me.ChkSalesextrafield)
        Me.Frame4.Controls.Add(Me.ChkStoponRsDisinsale)
        Me.Frame4.Controls.Add(Me.ChkStopOnbillingon)
        Me.Frame4.Controls.Add(Me.ChkStoponPartyAdd)
        Me.Frame4.Controls.Add(Me.chknegativebilling)
        Me.Frame4.Controls.Add(Me.chkstopontax)
        Me.Frame4.Controls.Add(Me.chkDisTotal)
        Me.Frame4.Controls.Add(Me.chkSautoShQtyF2)
        Me.Frame4.Controls.Add(Me.chkHotInfo)
        Me.Frame4.Controls.Add(Me.chkVPurNet)
        Me.Frame4.Controls.Add(Me.chkDiffMrpTrade)
        Me.Frame4.Controls.Add(Me.chkDifSaleNetPurNet)
        Me.Frame4.Controls.Add(Me.chkVDiffSalePur)
        Me.Frame4.Controls.Add(Me.chkVDiffMrpSale)
        Me.Frame4.Controls.Add(Me.chkVPurDis)
        Me.Frame4.Controls.Add(Me.chkShSPurDetail)
        Me.Frame4.Controls.Add(Me.chkShSMargin)
        Me.Frame4.Controls.Add(Me.chkMaster)
        Me.Frame4.Controls.Add(Me.chkSBatch)
        Me.Frame4.Controls.Add(Me.chkRate)
        Me.Frame4.Controls.Add(Me.chkVScheme)
        Me.Frame4.Controls.Add(Me.chkVMarginPer)
        Me.Frame4.Controls.Add(Me.chkDefCcredit)
        Me.Frame4.Controls.Add(Me.chkVPurNetDis)
        Me.Frame4.Controls.Add(Me.chkVDiffTradeSale)
        Me.Frame4.Controls.Add(Me.chkVSaleNet)
        Me.Frame4.Controls.Add(Me.chkFree)
        Me.Frame4.Controls.Add(Me.chkMstTax)
        Me.Frame4.Controls.Add(Me.chkCcredit)
        Me.Frame4.Controls.Add(Me.chkOrderQty)
        Me.Frame4.Controls.Add(Me.chkReplace)
        Me.Frame4.Controls.Add(Me.Label47)
        Me.Frame4.Controls.Add(Me.Label46)
        Me.Frame4.Controls.Add(Me.Label45)
        Me.Frame4.Controls.Add(Me.Label43)
        Me.Frame4.Controls.Add(Me.Label42)
        Me.Frame4.Location = New System.Drawing.Point(0, 141)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(673, 250)
        Me.Frame4.TabIndex = 0
        Me.Frame4.TabStop = False
        Me._txtCommon_0.AcceptsReturn = True
        Me._txtCommon_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._txtCommon_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._txtCommon_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtCommon_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCommon.SetIndex(Me._txtCommon_0, CType(0, Short))
        Me._txtCommon_0.Location = New System.Drawing.Point(153, 30)
        Me._txtCommon_0.MaxLength = 100
        Me._txtCommon_0.Name = "_txtCommon_0"
        Me._txtCommon_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtCommon_0.Size = New System.Drawing.Size(149, 20)
        Me._txtCommon_0.TabIndex = 12
        Me._txtCommon_0.Text = "Multi  Discount:  OFF"
        Me.Label47.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label47.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label47.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(477, 197)
        Me.Label47.Name = "Label47"
        Me.Label47.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label47.Size = New System.Drawing.Size(105, 16)
        Me.Label47.TabIndex = 257
        Me.Label47.Text = "Discount5 Total"
        Me.Label46.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label46.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label46.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(477, 175)
        Me.Label46.Name = "Label46"
        Me.Label46.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label46.Size = New System.Drawing.Size(105, 16)
        Me.Label46.TabIndex = 256
        Me.Label46.Text = "Discount4 Total"
        Me.Label45.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label45.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label45.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(477, 152)
        Me.Label45.Name = "Label45"
        Me.Label45.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label45.Size = New System.Drawing.Size(105, 16)
        Me.Label45.TabIndex = 255
        Me.Label45.Text = "Discount3 Total"
        Me.Label43.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label43.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label43.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(477, 130)
        Me.Label43.Name = "Label43"
        Me.Label43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label43.Size = New System.Drawing.Size(105, 16)
        Me.Label43.TabIndex = 254
        Me.Label43.Text = "Discount2 Total"
        Me.Label42.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label42.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label42.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(477, 108)
        Me.Label42.Name = "Label42"
        Me.Label42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label42.Size = New System.Drawing.Size(105, 16)
        Me.Label42.TabIndex = 253
        Me.Label42.Text = "Discount1 Total"
        Me._SSTab1_TabPage2.Controls.Add(Me.Picture3)
        Me._SSTab1_TabPage2.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage2.Name = "_SSTab1_TabPage2"
        Me._SSTab1_TabPage2.Size = New System.Drawing.Size(696, 396)
        Me._SSTab1_TabPage2.TabIndex = 2
        Me._SSTab1_TabPage2.Text = "Tr. Out"
        Me.Picture3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Picture3.Controls.Add(Me.Frame5)
        Me.Picture3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture3.Location = New System.Drawing.Point(3, 2)
        Me.Picture3.Name = "Picture3"
        Me.Picture3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture3.Size = New System.Drawing.Size(673, 391)
        Me.Picture3.TabIndex = 217
        Me.Frame5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame5.Controls.Add(Me.Txtshowtoutsaleperson)
        Me.Frame5.Controls.Add(Me.Chktodefaultcashcredittout)
        Me.Frame5.Controls.Add(Me.Txttdiststock)
        Me.Frame5.Controls.Add(Me.TxBatchtoPrint)
        Me.Frame5.Controls.Add(Me.TxSaleReportWord)
        Me.Frame5.Controls.Add(Me.TxPurReportWord)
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
        Me.Frame5.Controls.Add(Me._Label29_1)
        Me.Frame5.Controls.Add(Me._Label29_2)
        Me.Frame5.Controls.Add(Me._Label29_0)
        Me.Frame5.Location = New System.Drawing.Point(0, -4)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(673, 395)
        Me.Frame5.TabIndex = 218
        Me.Frame5.TabStop = False
        Me._Label29_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label29_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label29_4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.SetIndex(Me._Label29_4, CType(4, Short))
        Me._Label29_4.Location = New System.Drawing.Point(9, 134)
        Me._Label29_4.Name = "_Label29_4"
        Me._Label29_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label29_4.Size = New System.Drawing.Size(135, 18)
        Me._Label29_4.TabIndex = 302
        Me._Label29_4.Text = "Show Sale Person"
        Me._Label29_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label29_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label29_3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.SetIndex(Me._Label29_3, CType(3, Short))
        Me._Label29_3.Location = New System.Drawing.Point(9, 104)
        Me._Label29_3.Name = "_Label29_3"
        Me._Label29_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label29_3.Size = New System.Drawing.Size(135, 18)
        Me._Label29_3.TabIndex = 258
        Me._Label29_3.Text = "Dist Stock"
        Me._Label29_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label29_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label29_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.SetIndex(Me._Label29_1, CType(1, Short))
        Me._Label29_1.Location = New System.Drawing.Point(9, 45)
        Me._Label29_1.Name = "_Label29_1"
        Me._Label29_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label29_1.Size = New System.Drawing.Size(120, 18)
        Me._Label29_1.TabIndex = 238
        Me._Label29_1.Text = "Sale Report Word"
        Me._Label29_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label29_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label29_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.SetIndex(Me._Label29_2, CType(2, Short))
        Me._Label29_2.Location = New System.Drawing.Point(9, 74)
        Me._Label29_2.Name = "_Label29_2"
        Me._Label29_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label29_2.Size = New System.Drawing.Size(135, 18)
        Me._Label29_2.TabIndex = 237
        Me._Label29_2.Text = "Purchase report Word"
        Me._Label29_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label29_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label29_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.SetIndex(Me._Label29_0, CType(0, Short))
        Me._Label29_0.Location = New System.Drawing.Point(9, 15)
        Me._Label29_0.Name = "_Label29_0"
        Me._Label29_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label29_0.Size = New System.Drawing.Size(129, 18)
        Me._Label29_0.TabIndex = 236
        Me._Label29_0.Text = "Batch To Print"
        Me._SSTab1_TabPage3.Controls.Add(Me.Picture4)
        Me._SSTab1_TabPage3.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage3.Name = "_SSTab1_TabPage3"
        Me._SSTab1_TabPage3.Size = New System.Drawing.Size(696, 396)
        Me._SSTab1_TabPage3.TabIndex = 3
        Me._SSTab1_TabPage3.Text = "Purchase"
        Me.Picture4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Picture4.Controls.Add(Me.Frame6)
        Me.Picture4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture4.Location = New System.Drawing.Point(3, 2)
        Me.Picture4.Name = "Picture4"
        Me.Picture4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture4.Size = New System.Drawing.Size(673, 391)
        Me.Picture4.TabIndex = 219
        Me.Frame6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame6.Controls.Add(Me.TxtRoundedvaluepur)
        Me.Frame6.Controls.Add(Me.TxtStoponpurexcise)
        Me.Frame6.Controls.Add(Me.TxtPurrateStyle)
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
        Me.Frame6.Controls.Add(Me._Label39_0)
        Me.Frame6.Location = New System.Drawing.Point(0, -4)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(673, 395)
        Me.Frame6.TabIndex = 220
        Me.Frame6.TabStop = False
        Me._Label39_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label39_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label39_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.SetIndex(Me._Label39_2, CType(2, Short))
        Me._Label39_2.Location = New System.Drawing.Point(9, 67)
        Me._Label39_2.Name = "_Label39_2"
        Me._Label39_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label39_2.Size = New System.Drawing.Size(109, 16)
        Me._Label39_2.TabIndex = 260
        Me._Label39_2.Text = "Rounded Value"
        Me._Label39_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label39_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label39_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.SetIndex(Me._Label39_1, CType(1, Short))
        Me._Label39_1.Location = New System.Drawing.Point(9, 41)
        Me._Label39_1.Name = "_Label39_1"
        Me._Label39_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label39_1.Size = New System.Drawing.Size(117, 16)
        Me._Label39_1.TabIndex = 259
        Me._Label39_1.Text = "Stop on Excise"
        Me._Label39_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label39_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label39_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.SetIndex(Me._Label39_0, CType(0, Short))
        Me._Label39_0.Location = New System.Drawing.Point(9, 15)
        Me._Label39_0.Name = "_Label39_0"
        Me._Label39_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label39_0.Size = New System.Drawing.Size(117, 16)
        Me._Label39_0.TabIndex = 244
        Me._Label39_0.Text = "Pur Rate Style"
        Me._SSTab1_TabPage4.Controls.Add(Me.Picture5)
        Me._SSTab1_TabPage4.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage4.Name = "_SSTab1_TabPage4"
        Me._SSTab1_TabPage4.Size = New System.Drawing.Size(696, 396)
        Me._SSTab1_TabPage4.TabIndex = 4
        Me._SSTab1_TabPage4.Text = "Tr. In"
        Me.Picture5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Picture5.Controls.Add(Me.Frame7)
        Me.Picture5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture5.Location = New System.Drawing.Point(3, 2)
        Me.Picture5.Name = "Picture5"
        Me.Picture5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture5.Size = New System.Drawing.Size(673, 391)
        Me.Picture5.TabIndex = 221
        Me.Frame7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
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
        Me.Frame7.Size = New System.Drawing.Size(668, 395)
        Me.Frame7.TabIndex = 222
        Me.Frame7.TabStop = False
        Me._SSTab1_TabPage5.Controls.Add(Me.Picture6)
        Me._SSTab1_TabPage5.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage5.Name = "_SSTab1_TabPage5"
        Me._SSTab1_TabPage5.Size = New System.Drawing.Size(696, 396)
        Me._SSTab1_TabPage5.TabIndex = 5
        Me._SSTab1_TabPage5.Text = "Print"
        Me.Picture6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Picture6.Controls.Add(Me.Frame8)
        Me.Picture6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture6.Location = New System.Drawing.Point(3, 2)
        Me.Picture6.Name = "Picture6"
        Me.Picture6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture6.Size = New System.Drawing.Size(673, 391)
        Me.Picture6.TabIndex = 223
        Me.Frame8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame8.Controls.Add(Me.TxtNoTearSpace)
        Me.Frame8.Controls.Add(Me.ChkPageejectReport)
        Me.Frame8.Controls.Add(Me.ChktearoffReport)
        Me.Frame8.Controls.Add(Me.ChkTearOff)
        Me.Frame8.Controls.Add(Me.ChkShowPrintEditMode)
        Me.Frame8.Controls.Add(Me.ChkStoponBatchToPrint)
        Me.Frame8.Controls.Add(Me.ChkCustomHeadReport)
        Me.Frame8.Controls.Add(Me.txtBatchPname)
        Me.Frame8.Controls.Add(Me.txtTearSpaceReport)
        Me.Frame8.Controls.Add(Me.cmbDefPdestn)
        Me.Frame8.Controls.Add(Me.cmbDefPmode)
        Me.Frame8.Controls.Add(Me._Label30_2)
        Me.Frame8.Controls.Add(Me._Label30_1)
        Me.Frame8.Controls.Add(Me._Label4_1)
        Me.Frame8.Controls.Add(Me._Label4_0)
        Me.Frame8.Controls.Add(Me._Label30_0)
        Me.Frame8.Location = New System.Drawing.Point(0, -3)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame8.Size = New System.Drawing.Size(673, 395)
        Me.Frame8.TabIndex = 224
        Me.Frame8.TabStop = False
        Me._Label30_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label30_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label30_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.SetIndex(Me._Label30_2, CType(2, Short))
        Me._Label30_2.Location = New System.Drawing.Point(9, 93)
        Me._Label30_2.Name = "_Label30_2"
        Me._Label30_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label30_2.Size = New System.Drawing.Size(153, 16)
        Me._Label30_2.TabIndex = 290
        Me._Label30_2.Text = "Batch To Print Name"
        Me._Label30_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label30_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label30_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.SetIndex(Me._Label30_1, CType(1, Short))
        Me._Label30_1.Location = New System.Drawing.Point(9, 65)
        Me._Label30_1.Name = "_Label30_1"
        Me._Label30_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label30_1.Size = New System.Drawing.Size(153, 16)
        Me._Label30_1.TabIndex = 289
        Me._Label30_1.Text = "Tear Space"
        Me._Label4_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label4_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label4_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.SetIndex(Me._Label4_1, CType(1, Short))
        Me._Label4_1.Location = New System.Drawing.Point(9, 37)
        Me._Label4_1.Name = "_Label4_1"
        Me._Label4_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label4_1.Size = New System.Drawing.Size(153, 16)
        Me._Label4_1.TabIndex = 288
        Me._Label4_1.Text = "Default Print Mode"
        Me._Label4_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label4_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label4_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.SetIndex(Me._Label4_0, CType(0, Short))
        Me._Label4_0.Location = New System.Drawing.Point(9, 14)
        Me._Label4_0.Name = "_Label4_0"
        Me._Label4_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label4_0.Size = New System.Drawing.Size(153, 16)
        Me._Label4_0.TabIndex = 287
        Me._Label4_0.Text = "Default Print Destination"
        Me._Label30_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label30_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label30_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.SetIndex(Me._Label30_0, CType(0, Short))
        Me._Label30_0.Location = New System.Drawing.Point(9, 119)
        Me._Label30_0.Name = "_Label30_0"
        Me._Label30_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label30_0.Size = New System.Drawing.Size(153, 17)
        Me._Label30_0.TabIndex = 261
        Me._Label30_0.Text = "No Tear Space"
        Me._SSTab1_TabPage6.Controls.Add(Me.Frame9)
        Me._SSTab1_TabPage6.Controls.Add(Me.Picture7)
        Me._SSTab1_TabPage6.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage6.Name = "_SSTab1_TabPage6"
        Me._SSTab1_TabPage6.Size = New System.Drawing.Size(696, 396)
        Me._SSTab1_TabPage6.TabIndex = 6
        Me._SSTab1_TabPage6.Text = "Account"
        Me.Frame9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame9.Controls.Add(Me.txtRptLessDis)
        Me.Frame9.Controls.Add(Me.txTinRptWord)
        Me.Frame9.Controls.Add(Me.txTRptWord)
        Me.Frame9.Controls.Add(Me._Label20_2)
        Me.Frame9.Controls.Add(Me._Label20_1)
        Me.Frame9.Controls.Add(Me._Label20_0)
        Me.Frame9.Location = New System.Drawing.Point(-3, 1)
        Me.Frame9.Name = "Frame9"
        Me.Frame9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame9.Size = New System.Drawing.Size(673, 395)
        Me.Frame9.TabIndex = 226
        Me.Frame9.TabStop = False
        Me._Label20_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label20_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label20_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.SetIndex(Me._Label20_2, CType(2, Short))
        Me._Label20_2.Location = New System.Drawing.Point(12, 74)
        Me._Label20_2.Name = "_Label20_2"
        Me._Label20_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label20_2.Size = New System.Drawing.Size(135, 18)
        Me._Label20_2.TabIndex = 293
        Me._Label20_2.Text = "Report Less Discount"
        Me._Label20_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label20_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label20_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.SetIndex(Me._Label20_1, CType(1, Short))
        Me._Label20_1.Location = New System.Drawing.Point(12, 42)
        Me._Label20_1.Name = "_Label20_1"
        Me._Label20_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label20_1.Size = New System.Drawing.Size(130, 18)
        Me._Label20_1.TabIndex = 285
        Me._Label20_1.Text = "Tin Report Word"
        Me._Label20_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label20_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label20_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.SetIndex(Me._Label20_0, CType(0, Short))
        Me._Label20_0.Location = New System.Drawing.Point(12, 14)
        Me._Label20_0.Name = "_Label20_0"
        Me._Label20_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label20_0.Size = New System.Drawing.Size(129, 18)
        Me._Label20_0.TabIndex = 284
        Me._Label20_0.Text = "Tout Report Word"
        Me.Picture7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Picture7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture7.Location = New System.Drawing.Point(3, 22)
        Me.Picture7.Name = "Picture7"
        Me.Picture7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture7.Size = New System.Drawing.Size(673, 391)
        Me.Picture7.TabIndex = 225
        Me.Picture7.TabStop = True
        Me._SSTab1_TabPage7.Controls.Add(Me.Picture8)
        Me._SSTab1_TabPage7.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage7.Name = "_SSTab1_TabPage7"
        Me._SSTab1_TabPage7.Size = New System.Drawing.Size(696, 396)
        Me._SSTab1_TabPage7.TabIndex = 7
        Me._SSTab1_TabPage7.Text = "Report"
        Me.Picture8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Picture8.Controls.Add(Me.Frame10)
        Me.Picture8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture8.Location = New System.Drawing.Point(3, 2)
        Me.Picture8.Name = "Picture8"
        Me.Picture8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture8.Size = New System.Drawing.Size(673, 391)
        Me.Picture8.TabIndex = 227
        Me.Frame10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame10.Controls.Add(Me.txtOSage3)
        Me.Frame10.Controls.Add(Me.txtOSage2)
        Me.Frame10.Controls.Add(Me.txtOSage1)
        Me.Frame10.Controls.Add(Me._Label22_2)
        Me.Frame10.Controls.Add(Me._Label22_1)
        Me.Frame10.Controls.Add(Me._Label22_0)
        Me.Frame10.Location = New System.Drawing.Point(0, -4)
        Me.Frame10.Name = "Frame10"
        Me.Frame10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame10.Size = New System.Drawing.Size(673, 395)
        Me.Frame10.TabIndex = 228
        Me.Frame10.TabStop = False
        Me._Label22_2.BackColor = System.Drawing.Color.Transparent
        Me._Label22_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label22_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.SetIndex(Me._Label22_2, CType(2, Short))
        Me._Label22_2.Location = New System.Drawing.Point(9, 74)
        Me._Label22_2.Name = "_Label22_2"
        Me._Label22_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label22_2.Size = New System.Drawing.Size(113, 16)
        Me._Label22_2.TabIndex = 281
        Me._Label22_2.Text = "Outstanding Age3"
        Me._Label22_1.BackColor = System.Drawing.Color.Transparent
        Me._Label22_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label22_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.SetIndex(Me._Label22_1, CType(1, Short))
        Me._Label22_1.Location = New System.Drawing.Point(9, 46)
        Me._Label22_1.Name = "_Label22_1"
        Me._Label22_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label22_1.Size = New System.Drawing.Size(113, 16)
        Me._Label22_1.TabIndex = 280
        Me._Label22_1.Text = "Outstanding Age2"
        Me._Label22_0.BackColor = System.Drawing.Color.Transparent
        Me._Label22_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label22_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.SetIndex(Me._Label22_0, CType(0, Short))
        Me._Label22_0.Location = New System.Drawing.Point(9, 14)
        Me._Label22_0.Name = "_Label22_0"
        Me._Label22_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label22_0.Size = New System.Drawing.Size(113, 16)
        Me._Label22_0.TabIndex = 279
        Me._Label22_0.Text = "Outstanding Age1"
        Me._SSTab1_TabPage8.Controls.Add(Me.Picture10)
        Me._SSTab1_TabPage8.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage8.Name = "_SSTab1_TabPage8"
        Me._SSTab1_TabPage8.Size = New System.Drawing.Size(696, 396)
        Me._SSTab1_TabPage8.TabIndex = 8
        Me._SSTab1_TabPage8.Text = "Packing Slip"
        Me.Picture10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Picture10.Controls.Add(Me.Frame13)
        Me.Picture10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture10.Location = New System.Drawing.Point(3, 2)
        Me.Picture10.Name = "Picture10"
        Me.Picture10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture10.Size = New System.Drawing.Size(673, 391)
        Me.Picture10.TabIndex = 245
        Me.Frame13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame13.Controls.Add(Me.TxtAppBatchChar)
        Me.Frame13.Controls.Add(Me.ChkAppBillSlipDeleteafterconv)
        Me.Frame13.Controls.Add(Me.ChkAppBillSlipMultiWindow)
        Me.Frame13.Controls.Add(Me.ChkAppShowBillSlipOption)
        Me.Frame13.Controls.Add(Me.ChkAppShowCashDiscount)
        Me.Frame13.Controls.Add(Me.ChkAppShowdiscountRs)
        Me.Frame13.Controls.Add(Me.ChkStopOnAppbillSlip)
        Me.Frame13.Controls.Add(Me.ChkAppDefBillSlip)
        Me.Frame13.Controls.Add(Me.ChkApprateshowautoonqty)
        Me.Frame13.Controls.Add(Me.TxtAppAutoconversion)
        Me.Frame13.Controls.Add(Me._Label87_4)
        Me.Frame13.Controls.Add(Me._Label40_0)
        Me.Frame13.Location = New System.Drawing.Point(0, -4)
        Me.Frame13.Name = "Frame13"
        Me.Frame13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame13.Size = New System.Drawing.Size(673, 395)
        Me.Frame13.TabIndex = 246
        Me.Frame13.TabStop = False
        Me._Label87_4.AutoSize = True
        Me._Label87_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label87_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label87_4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.SetIndex(Me._Label87_4, CType(4, Short))
        Me._Label87_4.Location = New System.Drawing.Point(12, 39)
        Me._Label87_4.Name = "_Label87_4"
        Me._Label87_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label87_4.Size = New System.Drawing.Size(100, 16)
        Me._Label87_4.TabIndex = 297
        Me._Label87_4.Text = "App Batch Char"
        Me._Label40_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label40_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label40_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.SetIndex(Me._Label40_0, CType(0, Short))
        Me._Label40_0.Location = New System.Drawing.Point(9, 15)
        Me._Label40_0.Name = "_Label40_0"
        Me._Label40_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label40_0.Size = New System.Drawing.Size(129, 16)
        Me._Label40_0.TabIndex = 247
        Me._Label40_0.Text = "App Auto Conversion"
        Me._SSTab1_TabPage9.Controls.Add(Me.Picture11)
        Me._SSTab1_TabPage9.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage9.Name = "_SSTab1_TabPage9"
        Me._SSTab1_TabPage9.Size = New System.Drawing.Size(696, 396)
        Me._SSTab1_TabPage9.TabIndex = 9
        Me._SSTab1_TabPage9.Text = "Challan"
        Me.Picture11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Picture11.Controls.Add(Me.Frame14)
        Me.Picture11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture11.Location = New System.Drawing.Point(3, 2)
        Me.Picture11.Name = "Picture11"
        Me.Picture11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture11.Size = New System.Drawing.Size(673, 391)
        Me.Picture11.TabIndex = 251
        Me.Picture11.TabStop = True
        Me.Frame14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame14.Controls.Add(Me.ChkChallanshowbillslipoption)
        Me.Frame14.Controls.Add(Me.TxtChallanAutoConversion)
        Me.Frame14.Controls.Add(Me._Label87_1)
        Me.Frame14.Location = New System.Drawing.Point(0, -4)
        Me.Frame14.Name = "Frame14"
        Me.Frame14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame14.Size = New System.Drawing.Size(673, 395)
        Me.Frame14.TabIndex = 252
        Me.Frame14.TabStop = False
        Me._Label87_1.AutoSize = True
        Me._Label87_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label87_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label87_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.SetIndex(Me._Label87_1, CType(1, Short))
        Me._Label87_1.Location = New System.Drawing.Point(12, 14)
        Me._Label87_1.Name = "_Label87_1"
        Me._Label87_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label87_1.Size = New System.Drawing.Size(148, 16)
        Me._Label87_1.TabIndex = 294
        Me._Label87_1.Text = "Challan Auto Conversion"
        Me._SSTab1_TabPage10.Controls.Add(Me.Picture9)
        Me._SSTab1_TabPage10.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage10.Name = "_SSTab1_TabPage10"
        Me._SSTab1_TabPage10.Size = New System.Drawing.Size(696, 396)
        Me._SSTab1_TabPage10.TabIndex = 10
        Me._SSTab1_TabPage10.Text = "Others"
        Me.Picture9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Picture9.Controls.Add(Me.Frame11)
        Me.Picture9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture9.Location = New System.Drawing.Point(3, 2)
        Me.Picture9.Name = "Picture9"
        Me.Picture9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture9.Size = New System.Drawing.Size(673, 391)
        Me.Picture9.TabIndex = 230
        Me.Frame11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame11.Controls.Add(Me.CmbCurrencyBox)
        Me.Frame11.Controls.Add(Me.TxtReportFilePath)
        Me.Frame11.Controls.Add(Me.TxtDiscountPrintName)
        Me.Frame11.Controls.Add(Me.TxtProdDpackName)
        Me.Frame11.Controls.Add(Me.TxtProdUnitSizeName)
        Me.Frame11.Controls.Add(Me.TxtProdCasesName)
        Me.Frame11.Controls.Add(Me.txtbarcodeactive)
        Me.Frame11.Controls.Add(Me.chkbookmultidiscount)
        Me.Frame11.Controls.Add(Me.chkdiststoponscheme)
        Me.Frame11.Controls.Add(Me.chkpartytaxretailconv)
        Me.Frame11.Controls.Add(Me.chkproductprintname)
        Me.Frame11.Controls.Add(Me.chkstoponsaleaddress)
        Me.Frame11.Controls.Add(Me.chkvvisalefalsescheme)
        Me.Frame11.Controls.Add(Me.txtnonpharma)
        Me.Frame11.Controls.Add(Me.txtbillseriessize)
        Me.Frame11.Controls.Add(Me.txtcentraltaxname)
        Me.Frame11.Controls.Add(Me.txtlocaltaxname)
        Me.Frame11.Controls.Add(Me.txtvat)
        Me.Frame11.Controls.Add(Me._Label87_5)
        Me.Frame11.Controls.Add(Me._Label88_4)
        Me.Frame11.Controls.Add(Me._Label88_3)
        Me.Frame11.Controls.Add(Me._Label88_2)
        Me.Frame11.Controls.Add(Me._Label88_1)
        Me.Frame11.Controls.Add(Me._Label90_3)
        Me.Frame11.Controls.Add(Me._Label90_2)
        Me.Frame11.Controls.Add(Me._Label90_0)
        Me.Frame11.Controls.Add(Me._Label86_0)
        Me.Frame11.Controls.Add(Me._Label90_1)
        Me.Frame11.Controls.Add(Me._Label87_0)
        Me.Frame11.Controls.Add(Me._Label88_0)
        Me.Frame11.Location = New System.Drawing.Point(0, -4)
        Me.Frame11.Name = "Frame11"
        Me.Frame11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame11.Size = New System.Drawing.Size(673, 395)
        Me.Frame11.TabIndex = 231
        Me.Frame11.TabStop = False
        Me._Label87_5.AutoSize = True
        Me._Label87_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label87_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label87_5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.SetIndex(Me._Label87_5, CType(5, Short))
        Me._Label87_5.Location = New System.Drawing.Point(9, 290)
        Me._Label87_5.Name = "_Label87_5"
        Me._Label87_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label87_5.Size = New System.Drawing.Size(87, 16)
        Me._Label87_5.TabIndex = 298
        Me._Label87_5.Text = "Currency Box"
        Me._Label88_4.AutoSize = True
        Me._Label88_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label88_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label88_4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label88.SetIndex(Me._Label88_4, CType(4, Short))
        Me._Label88_4.Location = New System.Drawing.Point(9, 269)
        Me._Label88_4.Name = "_Label88_4"
        Me._Label88_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label88_4.Size = New System.Drawing.Size(102, 16)
        Me._Label88_4.TabIndex = 278
        Me._Label88_4.Text = "Report File Path"
        Me._Label88_3.AutoSize = True
        Me._Label88_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label88_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label88_3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label88.SetIndex(Me._Label88_3, CType(3, Short))
        Me._Label88_3.Location = New System.Drawing.Point(6, 244)
        Me._Label88_3.Name = "_Label88_3"
        Me._Label88_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label88_3.Size = New System.Drawing.Size(131, 16)
        Me._Label88_3.TabIndex = 277
        Me._Label88_3.Text = "Discount1Print Name"
        Me._Label88_2.AutoSize = True
        Me._Label88_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label88_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label88_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label88.SetIndex(Me._Label88_2, CType(2, Short))
        Me._Label88_2.Location = New System.Drawing.Point(9, 121)
        Me._Label88_2.Name = "_Label88_2"
        Me._Label88_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label88_2.Size = New System.Drawing.Size(27, 16)
        Me._Label88_2.TabIndex = 276
        Me._Label88_2.Text = "Vat"
        Me._Label88_1.AutoSize = True
    End Sub
End Class
