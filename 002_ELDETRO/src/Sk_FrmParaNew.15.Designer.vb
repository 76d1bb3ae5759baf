Partial Class Sk_FrmParaNew
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart9()
		'NOTE: The following procedure is required by the Windows Form Designer
		'It can be modified using the Windows Form Designer.
		'Do not modify it using the code editor.
		Me.Label14.BackColor = System.Drawing.Color.Transparent
		Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label14.Location = New System.Drawing.Point(662, 71)
		Me.Label14.Name = "Label14"
		Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label14.Size = New System.Drawing.Size(146, 16)
		Me.Label14.TabIndex = 201
		Me.Label14.Text = "Closing Value Of Stock "
		Me.Label15.AutoSize = True
		Me.Label15.BackColor = System.Drawing.Color.Transparent
		Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label15.Location = New System.Drawing.Point(1000, 125)
		Me.Label15.Name = "Label15"
		Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label15.Size = New System.Drawing.Size(133, 16)
		Me.Label15.TabIndex = 200
		Me.Label15.Text = "Debit(Dr) Stock Value"
		Me.Label15.Visible = False
		Me.Label16.AutoSize = True
		Me.Label16.BackColor = System.Drawing.Color.Transparent
		Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label16.Location = New System.Drawing.Point(1000, 103)
		Me.Label16.Name = "Label16"
		Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label16.Size = New System.Drawing.Size(137, 16)
		Me.Label16.TabIndex = 199
		Me.Label16.Text = "Credit(Cr) Stock Value"
		Me.Label16.Visible = False
		Me._Label28_0.AutoSize = True
		Me._Label28_0.BackColor = System.Drawing.Color.Transparent
		Me._Label28_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label28_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label28_0.Location = New System.Drawing.Point(338, 448)
		Me._Label28_0.Name = "_Label28_0"
		Me._Label28_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label28_0.Size = New System.Drawing.Size(89, 16)
		Me._Label28_0.TabIndex = 197
		Me._Label28_0.Text = "Product Order"
		Me._Label28_0.Visible = False
		Me.Label103.AutoSize = True
		Me.Label103.BackColor = System.Drawing.Color.Transparent
		Me.Label103.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label103.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label103.Location = New System.Drawing.Point(8, 242)
		Me.Label103.Name = "Label103"
		Me.Label103.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label103.Size = New System.Drawing.Size(248, 16)
		Me.Label103.TabIndex = 323
		Me.Label103.Text = "Maximum List Of Items In Frequent Menu"
		Me._SSTab1_TabPage13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._SSTab1_TabPage13.Controls.Add(Me.Panel2)
		Me._SSTab1_TabPage13.Location = New System.Drawing.Point(4, 22)
		Me._SSTab1_TabPage13.Name = "_SSTab1_TabPage13"
		Me._SSTab1_TabPage13.Size = New System.Drawing.Size(997, 443)
		Me._SSTab1_TabPage13.TabIndex = 13
		Me._SSTab1_TabPage13.Text = "Billing"
		Me.Panel2.Controls.Add(Me.CmbCashBillingDisable)
		Me.Panel2.Controls.Add(Me.Label123)
		Me.Panel2.Controls.Add(Me.CmbSalesPerson)
		Me.Panel2.Controls.Add(Me.Label105)
		Me.Panel2.Controls.Add(Me.ChkMrpChangeOnScheme)
		Me.Panel2.Controls.Add(Me.Label104)
		Me.Panel2.Controls.Add(Me.txtbarcodeactive)
		Me.Panel2.Controls.Add(Me.txtbillseriessize)
		Me.Panel2.Controls.Add(Me._Label86_0)
		Me.Panel2.Controls.Add(Me._Label87_0)
		Me.Panel2.Controls.Add(Me.ChkNotStopOnInvDate)
		Me.Panel2.Controls.Add(Me.ChkMonthWiseQty)
		Me.Panel2.Controls.Add(Me.ChkGroupWiseGross)
		Me.Panel2.Controls.Add(Me.ChkBatchWiseTaxplan)
		Me.Panel2.Controls.Add(Me.ChkSaleShowNetRate)
		Me.Panel2.Controls.Add(Me.cmbSpftCtrl)
		Me.Panel2.Controls.Add(Me.ChkSaleShowPurchaseRate)
		Me.Panel2.Controls.Add(Me.ChkCreateProdIfNotExist)
		Me.Panel2.Controls.Add(Me.CmbCompareMrpNetRate)
		Me.Panel2.Controls.Add(Me.lblCompareMrpNetRate)
		Me.Panel2.Controls.Add(Me.ChkLockSaleDiscount)
		Me.Panel2.Controls.Add(Me.ChkLockInvNo)
		Me.Panel2.Controls.Add(Me.ChkUseSimpleDiscount)
		Me.Panel2.Controls.Add(Me.ChkOpenOrderIfStockNill)
		Me.Panel2.Controls.Add(Me.ChkHideInvTime)
		Me.Panel2.Controls.Add(Me.CmbDefaultCashcredit)
		Me.Panel2.Controls.Add(Me.Label48)
		Me.Panel2.Controls.Add(Me.ChkAllowSplCharInSeries)
		Me.Panel2.Controls.Add(Me.cmbAutoSchemeSale)
		Me.Panel2.Controls.Add(Me.Label35)
		Me.Panel2.Controls.Add(Me.Label19)
		Me.Panel2.Controls.Add(Me._cmbProdOrder_6)
		Me.Panel2.Controls.Add(Me._Label28_6)
		Me.Panel2.Controls.Add(Me.chkShSMargin)
		Me.Panel2.Controls.Add(Me.chkDefCcredit)
		Me.Panel2.Controls.Add(Me.TxtSaleDefPcode)
		Me.Panel2.Controls.Add(Me._Label38_2)
		Me.Panel2.Controls.Add(Me.Txtshowsaleperson)
		Me.Panel2.Controls.Add(Me._Label1_2)
		Me.Panel2.Controls.Add(Me.cmbSshNetRate)
		Me.Panel2.Controls.Add(Me._Label1_1)
		Me.Panel2.Controls.Add(Me.Label7)
		Me.Panel2.Controls.Add(Me.cmbSshPurRate)
		Me.Panel2.Controls.Add(Me.Label6)
		Me.Panel2.Controls.Add(Me.cmbRndVal)
		Me.Panel2.Controls.Add(Me.Label27)
		Me.Panel2.Controls.Add(Me.txtMarginMsg)
		Me.Panel2.Controls.Add(Me.txtMinMargin)
		Me.Panel2.Controls.Add(Me.Label9)
		Me.Panel2.Controls.Add(Me.Label8)
		Me.Panel2.Controls.Add(Me.Label3)
		Me.Panel2.Controls.Add(Me.Label25)
		Me.Panel2.Controls.Add(Me.Label24)
		Me.Panel2.Controls.Add(Me.Label23)
		Me.Panel2.Controls.Add(Me.ChkStopOnbillingon)
		Me.Panel2.Controls.Add(Me.ChkStoponPartyAdd)
		Me.Panel2.Controls.Add(Me.chkstopontax)
		Me.Panel2.Controls.Add(Me.chkSBatch)
		Me.Panel2.Controls.Add(Me.chkRate)
		Me.Panel2.Controls.Add(Me.chkFree)
		Me.Panel2.Controls.Add(Me.chkMstTax)
		Me.Panel2.Controls.Add(Me.chkCcredit)
		Me.Panel2.Controls.Add(Me.chkReplace)
		Me.Panel2.Controls.Add(Me._cmbDistLock_2)
		Me.Panel2.Controls.Add(Me._Label2_2)
		Me.Panel2.Controls.Add(Me.Comb3Disc)
		Me.Panel2.Controls.Add(Me._Label38_1)
		Me.Panel2.Controls.Add(Me._cmbDistLock_1)
		Me.Panel2.Controls.Add(Me._Label2_1)
		Me.Panel2.Controls.Add(Me._ChkPartyPrintName_4)
		Me.Panel2.Controls.Add(Me.Chkfreecalculationinfraction)
		Me.Panel2.Controls.Add(Me._cmbProdOrder_4)
		Me.Panel2.Controls.Add(Me._Label28_5)
		Me.Panel2.Controls.Add(Me._cmbProdOrder_3)
		Me.Panel2.Controls.Add(Me._Label28_3)
		Me.Panel2.Controls.Add(Me.Label17)
		Me.Panel2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
		Me.Panel2.Location = New System.Drawing.Point(1, 2)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(991, 436)
		Me.Panel2.TabIndex = 0
		Me.Label123.AutoSize = True
		Me.Label123.BackColor = System.Drawing.Color.LawnGreen
		Me.Label123.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label123.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label123.Location = New System.Drawing.Point(320, 259)
		Me.Label123.Name = "Label123"
		Me.Label123.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label123.Size = New System.Drawing.Size(124, 16)
		Me.Label123.TabIndex = 345
		Me.Label123.Text = "Cash Billing Disable"
		Me.Label105.BackColor = System.Drawing.Color.LawnGreen
		Me.Label105.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label105.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label105.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label105.ForeColor = System.Drawing.Color.Black
		Me.Label105.Location = New System.Drawing.Point(318, 127)
		Me.Label105.Name = "Label105"
		Me.Label105.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label105.Size = New System.Drawing.Size(293, 21)
		Me.Label105.TabIndex = 342
		Me.Label105.Text = "Auto Scheme From Purchase Or Product Master"
		Me.Label104.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.Label104.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label104.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label104.Location = New System.Drawing.Point(9, 88)
		Me.Label104.Name = "Label104"
		Me.Label104.Size = New System.Drawing.Size(270, 19)
		Me.Label104.TabIndex = 340
		Me.Label104.Text = "Cursor Movement"
		Me.Label104.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me._Label86_0.AutoSize = True
		Me._Label86_0.BackColor = System.Drawing.Color.LawnGreen
		Me._Label86_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label86_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label86_0.Location = New System.Drawing.Point(630, 27)
		Me._Label86_0.Name = "_Label86_0"
		Me._Label86_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label86_0.Size = New System.Drawing.Size(138, 16)
		Me._Label86_0.TabIndex = 339
		Me._Label86_0.Text = "Use BarCode In Billing"
		Me._Label87_0.AutoSize = True
		Me._Label87_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._Label87_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label87_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label87_0.Location = New System.Drawing.Point(630, 49)
		Me._Label87_0.Name = "_Label87_0"
		Me._Label87_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label87_0.Size = New System.Drawing.Size(163, 16)
		Me._Label87_0.TabIndex = 338
		Me._Label87_0.Text = "Set The Size Of Bill Series"
		Me.lblCompareMrpNetRate.BackColor = System.Drawing.Color.Transparent
		Me.lblCompareMrpNetRate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblCompareMrpNetRate.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCompareMrpNetRate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblCompareMrpNetRate.Location = New System.Drawing.Point(319, 174)
		Me.lblCompareMrpNetRate.Name = "lblCompareMrpNetRate"
		Me.lblCompareMrpNetRate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCompareMrpNetRate.Size = New System.Drawing.Size(290, 20)
		Me.lblCompareMrpNetRate.TabIndex = 327
		Me.lblCompareMrpNetRate.Text = "Compare Mrp With NetRate"
		Me.lblCompareMrpNetRate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Label48.AutoSize = True
		Me.Label48.BackColor = System.Drawing.Color.LawnGreen
		Me.Label48.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label48.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label48.Location = New System.Drawing.Point(9, 43)
		Me.Label48.Name = "Label48"
		Me.Label48.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label48.Size = New System.Drawing.Size(170, 16)
		Me.Label48.TabIndex = 318
		Me.Label48.Text = "Default InvType(Cash/Credit)"
		Me.Label35.BackColor = System.Drawing.Color.Transparent
		Me.Label35.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label35.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label35.Location = New System.Drawing.Point(-105, 379)
		Me.Label35.Name = "Label35"
		Me.Label35.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label35.Size = New System.Drawing.Size(73, 16)
		Me.Label35.TabIndex = 316
		Me.Label35.Text = "From Sale"
		Me.Label35.Visible = False
		Me.Label19.AutoSize = True
		Me.Label19.BackColor = System.Drawing.Color.Transparent
		Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label19.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label19.Location = New System.Drawing.Point(-191, 378)
		Me.Label19.Name = "Label19"
		Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label19.Size = New System.Drawing.Size(87, 16)
		Me.Label19.TabIndex = 315
		Me.Label19.Text = "Auto Scheme"
		Me.Label19.Visible = False
		Me._Label28_6.AutoSize = True
		Me._Label28_6.BackColor = System.Drawing.Color.Transparent
		Me._Label28_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label28_6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label28_6.Location = New System.Drawing.Point(-266, 301)
		Me._Label28_6.Name = "_Label28_6"
		Me._Label28_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label28_6.Size = New System.Drawing.Size(139, 32)
		Me._Label28_6.TabIndex = 313
		Me._Label28_6.Text = "Change Mrp According" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To Scheme"
		Me._Label28_6.Visible = False
		Me._Label38_2.AutoSize = True
		Me._Label38_2.BackColor = System.Drawing.Color.LawnGreen
		Me._Label38_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label38_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label38_2.Location = New System.Drawing.Point(631, 192)
		Me._Label38_2.Name = "_Label38_2"
		Me._Label38_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label38_2.Size = New System.Drawing.Size(145, 32)
		Me._Label38_2.TabIndex = 309
		Me._Label38_2.Text = "Default Party Code On" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Billing For Counter Sale"
		Me._Label1_2.BackColor = System.Drawing.Color.LawnGreen
		Me._Label1_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label1_2.Location = New System.Drawing.Point(630, 229)
		Me._Label1_2.Name = "_Label1_2"
		Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_2.Size = New System.Drawing.Size(274, 19)
		Me._Label1_2.TabIndex = 307
		Me._Label1_2.Text = "Display/Select Sale Person"
		Me._Label1_1.BackColor = System.Drawing.Color.LawnGreen
		Me._Label1_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label1_1.Location = New System.Drawing.Point(631, 147)
		Me._Label1_1.Name = "_Label1_1"
		Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_1.Size = New System.Drawing.Size(271, 19)
		Me._Label1_1.TabIndex = 305
		Me._Label1_1.Text = "Show Profit Margin On Sale"
		Me._Label1_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Label7.AutoSize = True
		Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label7.Location = New System.Drawing.Point(991, 309)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(95, 16)
		Me.Label7.TabIndex = 304
		Me.Label7.Text = "Show Net Rate"
		Me.Label7.Visible = False
		Me.Label6.AutoSize = True
		Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label6.Location = New System.Drawing.Point(991, 286)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(130, 16)
		Me.Label6.TabIndex = 301
		Me.Label6.Text = "Show Purchase Rate"
		Me.Label6.Visible = False
		Me.Label27.AutoSize = True
		Me.Label27.BackColor = System.Drawing.Color.LawnGreen
		Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label27.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label27.Location = New System.Drawing.Point(633, 295)
		Me.Label27.Name = "Label27"
		Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label27.Size = New System.Drawing.Size(168, 16)
		Me.Label27.TabIndex = 299
		Me.Label27.Text = "Rounded Value In Outwards"
		Me.Label9.AutoSize = True
		Me.Label9.BackColor = System.Drawing.Color.Transparent
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label9.Location = New System.Drawing.Point(882, 77)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(25, 19)
		Me.Label9.TabIndex = 297
		Me.Label9.Text = "%"
		Me.Label8.AutoSize = True
		Me.Label8.BackColor = System.Drawing.Color.LawnGreen
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label8.Location = New System.Drawing.Point(630, 73)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(179, 32)
		Me.Label8.TabIndex = 296
		Me.Label8.Text = "Display Message In Minimum" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Margin Percent On " & "Invoice"
		Me.Label3.AutoSize = True
		Me.Label3.BackColor = System.Drawing.Color.LawnGreen
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.Location = New System.Drawing.Point(630, 111)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(146, 32)
		Me.Label3.TabIndex = 295
		Me.Label3.Text = "Message To Display On" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Minimum Margin"
		Me.Label25.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.Label25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label25.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label25.Location = New System.Drawing.Point(631, 4)
		Me.Label25.Name = "Label25"
		Me.Label25.Size = New System.Drawing.Size(270, 19)
		Me.Label25.TabIndex = 292
		Me.Label25.Text = "Sale/Pack/Transfer out"
		Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Label24.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.Label24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label24.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label24.Location = New System.Drawing.Point(320, 4)
		Me.Label24.Name = "Label24"
		Me.Label24.Size = New System.Drawing.Size(270, 19)
		Me.Label24.TabIndex = 291
		Me.Label24.Text = "Sale/Transfer out"
		Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.Label23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label23.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label23.Location = New System.Drawing.Point(9, 3)
		Me.Label23.Name = "Label23"
		Me.Label23.Size = New System.Drawing.Size(270, 19)
		Me.Label23.TabIndex = 290
		Me.Label23.Text = "Sale/Pack"
		Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me._Label2_2.AutoSize = True
		Me._Label2_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._Label2_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label2_2.Location = New System.Drawing.Point(683, 439)
		Me._Label2_2.Name = "_Label2_2"
		Me._Label2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_2.Size = New System.Drawing.Size(164, 32)
		Me._Label2_2.TabIndex = 280
		Me._Label2_2.Text = "Show Calculated Discount " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Amount In Rupees"
		Me._Label2_2.Visible = False
		Me._Label38_1.AutoSize = True
		Me._Label38_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._Label38_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label38_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label38_1.Location = New System.Drawing.Point(857, 443)
		Me._Label38_1.Name = "_Label38_1"
		Me._Label38_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label38_1.Size = New System.Drawing.Size(131, 16)
		Me._Label38_1.TabIndex = 278
		Me._Label38_1.Text = "Show Three Discount"
		Me._Label38_1.Visible = False
		Me._Label2_1.AutoSize = True
		Me._Label2_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label2_1.Location = New System.Drawing.Point(991, 405)
		Me._Label2_1.Name = "_Label2_1"
		Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_1.Size = New System.Drawing.Size(121, 16)
		Me._Label2_1.TabIndex = 276
		Me._Label2_1.Text = "Lock Sale Discount"
		Me._Label2_1.Visible = False
		Me._Label28_5.AutoSize = True
		Me._Label28_5.BackColor = System.Drawing.Color.Transparent
		Me._Label28_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label28_5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label28_5.Location = New System.Drawing.Point(837, 432)
		Me._Label28_5.Name = "_Label28_5"
		Me._Label28_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label28_5.Size = New System.Drawing.Size(157, 16)
		Me._Label28_5.TabIndex = 271
		Me._Label28_5.Text = "Show Discount In Rupees"
		Me._Label28_5.Visible = False
		Me._Label28_3.AutoSize = True
		Me._Label28_3.BackColor = System.Drawing.Color.Transparent
		Me._Label28_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label28_3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label28_3.Location = New System.Drawing.Point(997, 403)
		Me._Label28_3.Name = "_Label28_3"
		Me._Label28_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label28_3.Size = New System.Drawing.Size(128, 16)
		Me._Label28_3.TabIndex = 269
		Me._Label28_3.Text = "Lock Invoice Number"
		Me._Label28_3.Visible = False
		Me.Label17.BackColor = System.Drawing.Color.Transparent
		Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label17.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label17.Location = New System.Drawing.Point(16, 434)
		Me.Label17.Name = "Label17"
		Me.Label17.Size = New System.Drawing.Size(223, 19)
		Me.Label17.TabIndex = 0
		Me.Label17.Text = "Outwards(Sale/Pack/Transfer Out)"
		Me.Label17.Visible = False
		Me._SSTab1_TabPage1.Controls.Add(Me.Picture2)
		Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 22)
		Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
		Me._SSTab1_TabPage1.Size = New System.Drawing.Size(997, 443)
		Me._SSTab1_TabPage1.TabIndex = 1
		Me._SSTab1_TabPage1.Text = "Sale"
		Me.Picture2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Picture2.Controls.Add(Me.Frame4)
		Me.Picture2.Controls.Add(Me.TxtCustInfo)
		Me.Picture2.Controls.Add(Me.Label57)
		Me.Picture2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Picture2.Location = New System.Drawing.Point(3, 2)
		Me.Picture2.Name = "Picture2"
		Me.Picture2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picture2.Size = New System.Drawing.Size(998, 438)
		Me.Picture2.TabIndex = 209
		Me.Frame4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Frame4.Controls.Add(Me.ChkDisplayAlertForHsnSac)
		Me.Frame4.Controls.Add(Me.CmbCurrentbal)
		Me.Frame4.Controls.Add(Me.Label108)
		Me.Frame4.Controls.Add(Me.Label107)
		Me.Frame4.Controls.Add(Me.Label106)
		Me.Frame4.Controls.Add(Me.chkVDiffTradeSale)
		Me.Frame4.Controls.Add(Me.chkVSaleNet)
		Me.Frame4.Controls.Add(Me.chkDifSaleNetPurNet)
		Me.Frame4.Controls.Add(Me.chkVDiffSalePur)
		Me.Frame4.Controls.Add(Me.chkVDiffMrpSale)
		Me.Frame4.Controls.Add(Me.chkDiffMrpTrade)
		Me.Frame4.Controls.Add(Me.Chkdiffmarginamount)
		Me.Frame4.Controls.Add(Me.chkVMarginPer)
		Me.Frame4.Controls.Add(Me.chkVPurDis)
		Me.Frame4.Controls.Add(Me.chkVPurNetDis)
		Me.Frame4.Controls.Add(Me.chkVScheme)
		Me.Frame4.Controls.Add(Me.chkvvisalefalsescheme)
		Me.Frame4.Controls.Add(Me.ChkVPurrate)
		Me.Frame4.Controls.Add(Me.chkVPurNet)
		Me.Frame4.Controls.Add(Me.ChkNoFreeIfSchemeDelete)
		Me.Frame4.Controls.Add(Me.ChkStoponBatchToPrint)
		Me.Frame4.Controls.Add(Me.Label62)
		Me.Frame4.Controls.Add(Me.CmbShowCreditProd)
		Me.Frame4.Controls.Add(Me.Label61)
		Me.Frame4.Controls.Add(Me.CmbSaleMrpLock)
		Me.Frame4.Controls.Add(Me.Label60)
		Me.Frame4.Controls.Add(Me.ChkMargineOnSaleValue)
		Me.Frame4.Controls.Add(Me.ChkStopOnRate)
		Me.Frame4.Controls.Add(Me.ChkLessExciseForDis)
		Me.Frame4.Controls.Add(Me.ChkBatchToPrintMDisc)
		Me.Frame4.Controls.Add(Me.ChkStopOnSaleAmount)
		Me.Frame4.Controls.Add(Me.ChkStopOnDiscount)
		Me.Frame4.Controls.Add(Me.ChkBaseRateOnTaxChange)
		Me.Frame4.Controls.Add(Me.ChkAutoShowPrdetailsOnRate)
		Me.Frame4.Controls.Add(Me.CmbSaleAutoUpdateRate)
		Me.Frame4.Controls.Add(Me.Label59)
		Me.Frame4.Controls.Add(Me.ChkSaleMrpStop)
		Me.Frame4.Controls.Add(Me.CmbAskForEmptyHSN)
		Me.Frame4.Controls.Add(Me.Label58)
		Me.Frame4.Controls.Add(Me.CmbUseMonthlyGross)
		Me.Frame4.Controls.Add(Me.Label56)
		Me.Frame4.Controls.Add(Me.CmbLastInvGross)
		Me.Frame4.Controls.Add(Me.Label55)
		Me.Frame4.Controls.Add(Me.ChkShowOrdShift)
		Me.Frame4.Controls.Add(Me.ChkShowPackinSaleCtrlE)
		Me.Frame4.Controls.Add(Me.ChkShowPendingQuotation)
		Me.Frame4.Controls.Add(Me.txtOprParty)
		Me.Frame4.Controls.Add(Me.ChkRaiseJournalInSale)
		Me.Frame4.Controls.Add(Me.ChkNoMissingInvonClient)
		Me.Frame4.Controls.Add(Me.cmbSaleFormStyle)
		Me.Frame4.Controls.Add(Me.Label53)
		Me.Frame4.Controls.Add(Me.CmbShowPendingOrder)
		Me.Frame4.Controls.Add(Me.Label52)
		Me.Frame4.Controls.Add(Me.ChkSaleShowPartyMessage)
		Me.Frame4.Controls.Add(Me.cmbDistStock)
		Me.Frame4.Controls.Add(Me._Label1_0)
		Me.Frame4.Controls.Add(Me.Label51)
		Me.Frame4.Controls.Add(Me.ChkShowAllOrderInSale)
		Me.Frame4.Controls.Add(Me.ChkBlockInvoiceIfNoVatFound)
		Me.Frame4.Controls.Add(Me.TxtBookNo)
		Me.Frame4.Controls.Add(Me._Label38_0)
		Me.Frame4.Controls.Add(Me.Label18)
		Me.Frame4.Controls.Add(Me.Label50)
		Me.Frame4.Controls.Add(Me._cmbDistLock_0)
		Me.Frame4.Controls.Add(Me._Label2_0)
		Me.Frame4.Controls.Add(Me.chkstoponsaleaddress)
		Me.Frame4.Controls.Add(Me.Label49)
		Me.Frame4.Controls.Add(Me.chkShSPurDetail)
		Me.Frame4.Controls.Add(Me._cmbDistLock_3)
		Me.Frame4.Controls.Add(Me._Label2_3)
		Me.Frame4.Controls.Add(Me._ChkPartyPrintName_2)
		Me.Frame4.Controls.Add(Me.ChkmessageboxonschemeRNI)
		Me.Frame4.Controls.Add(Me.TxtDis5)
		Me.Frame4.Controls.Add(Me.TxtDis4)
		Me.Frame4.Controls.Add(Me.TxtDis3)
		Me.Frame4.Controls.Add(Me.TxtDis2)
		Me.Frame4.Controls.Add(Me.TxtDis1)
		Me.Frame4.Controls.Add(Me.ChkMultiuser)
		Me.Frame4.Controls.Add(Me.ChkSetfocusoninvno)
		Me.Frame4.Controls.Add(Me.ChkSalesextrafield)
		Me.Frame4.Controls.Add(Me.ChkStoponRsDisinsale)
		Me.Frame4.Controls.Add(Me.chkDisTotal)
		Me.Frame4.Controls.Add(Me.chkSautoShQtyF2)
		Me.Frame4.Controls.Add(Me.chkHotInfo)
		Me.Frame4.Controls.Add(Me.chkMaster)
		Me.Frame4.Controls.Add(Me.chkOrderQty)
		Me.Frame4.Controls.Add(Me.Label47)
		Me.Frame4.Controls.Add(Me.Label46)
		Me.Frame4.Controls.Add(Me.Label45)
		Me.Frame4.Controls.Add(Me.Label43)
		Me.Frame4.Controls.Add(Me.Label42)
		Me.Frame4.Controls.Add(Me.Label54)
		Me.Frame4.Location = New System.Drawing.Point(0, -5)
		Me.Frame4.Name = "Frame4"
		Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame4.Size = New System.Drawing.Size(992, 440)
		Me.Frame4.TabIndex = 0
		Me.Frame4.TabStop = False
		Me.Label108.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label108.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label108.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label108.Location = New System.Drawing.Point(5, 139)
		Me.Label108.Name = "Label108"
		Me.Label108.Size = New System.Drawing.Size(161, 19)
		Me.Label108.TabIndex = 3
		Me.Label108.Text = "Cursor Movement"
		Me.Label108.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Label107.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label107.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label107.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label107.Location = New System.Drawing.Point(268, 227)
		Me.Label107.Name = "Label107"
		Me.Label107.Size = New System.Drawing.Size(172, 19)
		Me.Label107.TabIndex = 368
		Me.Label107.Text = "Cursor Movement"
		Me.Label107.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Label106.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.Label106.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label106.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label106.Location = New System.Drawing.Point(3, 10)
		Me.Label106.Name = "Label106"
		Me.Label106.Size = New System.Drawing.Size(240, 19)
		Me.Label106.TabIndex = 367
		Me.Label106.Text = "Invoice Information"
		Me.Label106.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Label62.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.Label62.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label62.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label62.Location = New System.Drawing.Point(743, 99)
		Me.Label62.Name = "Label62"
		Me.Label62.Size = New System.Drawing.Size(240, 19)
		Me.Label62.TabIndex = 350
		Me.Label62.Text = "VVI Option"
		Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Label61.BackColor = System.Drawing.Color.Transparent
		Me.Label61.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label61.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label61.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label61.Location = New System.Drawing.Point(498, 299)
		Me.Label61.Name = "Label61"
		Me.Label61.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label61.Size = New System.Drawing.Size(239, 18)
		Me.Label61.TabIndex = 348
		Me.Label61.Text = "Show Goods Return Products"
		Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Label60.BackColor = System.Drawing.Color.LawnGreen
		Me.Label60.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label60.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label60.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label60.Location = New System.Drawing.Point(498, 256)
		Me.Label60.Name = "Label60"
		Me.Label60.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label60.Size = New System.Drawing.Size(239, 19)
		Me.Label60.TabIndex = 346
		Me.Label60.Text = "Sale Mrp Lock"
		Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Label59.BackColor = System.Drawing.Color.Transparent
		Me.Label59.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label59.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label59.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label59.Location = New System.Drawing.Point(499, 124)
		Me.Label59.Name = "Label59"
		Me.Label59.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label59.Size = New System.Drawing.Size(238, 19)
		Me.Label59.TabIndex = 336
		Me.Label59.Text = "Auto Update Rate From Sale"
		Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Label58.AutoSize = True
		Me.Label58.BackColor = System.Drawing.Color.Transparent
		Me.Label58.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label58.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label58.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label58.Location = New System.Drawing.Point(491, 77)
		Me.Label58.Name = "Label58"
		Me.Label58.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label58.Size = New System.Drawing.Size(253, 18)
		Me.Label58.TabIndex = 333
		Me.Label58.Text = "Allow The Program Open With Blank HSN"
		Me.Label56.BackColor = System.Drawing.Color.Transparent
		Me.Label56.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label56.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label56.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label56.Location = New System.Drawing.Point(250, 165)
		Me.Label56.Name = "Label56"
		Me.Label56.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label56.Size = New System.Drawing.Size(238, 19)
		Me.Label56.TabIndex = 329
		Me.Label56.Text = "Use Monthly Gross For Party"
		Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Label55.BackColor = System.Drawing.Color.Transparent
		Me.Label55.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label55.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label55.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label55.Location = New System.Drawing.Point(1, 53)
		Me.Label55.Name = "Label55"
		Me.Label55.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label55.Size = New System.Drawing.Size(244, 19)
		Me.Label55.TabIndex = 327
		Me.Label55.Text = "Last Invoice Gross"
		Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Label53.BackColor = System.Drawing.Color.Transparent
		Me.Label53.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label53.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label53.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label53.Location = New System.Drawing.Point(249, 10)
		Me.Label53.Name = "Label53"
		Me.Label53.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label53.Size = New System.Drawing.Size(120, 20)
		Me.Label53.TabIndex = 318
		Me.Label53.Text = "Quick Sale Format"
		Me.Label52.BackColor = System.Drawing.Color.LawnGreen
		Me.Label52.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label52.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label52.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label52.Location = New System.Drawing.Point(1, 393)
		Me.Label52.Name = "Label52"
		Me.Label52.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label52.Size = New System.Drawing.Size(239, 21)
		Me.Label52.TabIndex = 316
		Me.Label52.Text = "Show Pending Order"
		Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me._Label1_0.BackColor = System.Drawing.Color.LawnGreen
		Me._Label1_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label1_0.Location = New System.Drawing.Point(747, 34)
		Me._Label1_0.Name = "_Label1_0"
		Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_0.Size = New System.Drawing.Size(236, 21)
		Me._Label1_0.TabIndex = 314
		Me._Label1_0.Text = "Batch Display Condition"
		Me._Label1_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Label51.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.Label51.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label51.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label51.Location = New System.Drawing.Point(746, 10)
		Me.Label51.Name = "Label51"
		Me.Label51.Size = New System.Drawing.Size(240, 19)
		Me.Label51.TabIndex = 312
		Me.Label51.Text = "Stock"
		Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me._Label38_0.AutoSize = True
		Me._Label38_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._Label38_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label38_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label38_0.Location = New System.Drawing.Point(0, 315)
		Me._Label38_0.Name = "_Label38_0"
		Me._Label38_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label38_0.Size = New System.Drawing.Size(58, 16)
		Me._Label38_0.TabIndex = 309
		Me._Label38_0.Text = "Book No"
		Me.Label18.BackColor = System.Drawing.Color.LawnGreen
		Me.Label18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label18.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label18.Location = New System.Drawing.Point(1, 268)
		Me.Label18.Name = "Label18"
		Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label18.Size = New System.Drawing.Size(242, 19)
		Me.Label18.TabIndex = 306
		Me.Label18.Text = "Show Current Balance"
		Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Label50.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.Label50.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label50.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label50.Location = New System.Drawing.Point(249, 207)
		Me.Label50.Name = "Label50"
		Me.Label50.Size = New System.Drawing.Size(240, 19)
		Me.Label50.TabIndex = 303
		Me.Label50.Text = "Product"
		Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me._Label2_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._Label2_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._Label2_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label2_0.Location = New System.Drawing.Point(1, 223)
		Me._Label2_0.Name = "_Label2_0"
		Me._Label2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_0.Size = New System.Drawing.Size(263, 19)
		Me._Label2_0.TabIndex = 302
		Me._Label2_0.Text = "Lock Party Billing According To Credit Limit "
		Me._Label2_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Label49.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.Label49.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label49.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label49.Location = New System.Drawing.Point(1, 119)
		Me.Label49.Name = "Label49"
		Me.Label49.Size = New System.Drawing.Size(240, 19)
		Me.Label49.TabIndex = 299
		Me.Label49.Text = "Party"
		Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me._Label2_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._Label2_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._Label2_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label2_3.Location = New System.Drawing.Point(500, 365)
		Me._Label2_3.Name = "_Label2_3"
		Me._Label2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_3.Size = New System.Drawing.Size(237, 19)
		Me._Label2_3.TabIndex = 277
		Me._Label2_3.Text = "Lock Sale Rate"
		Me._Label2_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Label47.AutoSize = True
		Me.Label47.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label47.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label47.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label47.Location = New System.Drawing.Point(999, 106)
		Me.Label47.Name = "Label47"
		Me.Label47.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label47.Size = New System.Drawing.Size(97, 16)
		Me.Label47.TabIndex = 257
		Me.Label47.Text = "Discount5 Total"
		Me.Label47.Visible = False
		Me.Label46.AutoSize = True
		Me.Label46.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label46.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label46.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label46.Location = New System.Drawing.Point(999, 84)
		Me.Label46.Name = "Label46"
		Me.Label46.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label46.Size = New System.Drawing.Size(97, 16)
		Me.Label46.TabIndex = 256
		Me.Label46.Text = "Discount4 Total"
		Me.Label46.Visible = False
		Me.Label45.AutoSize = True
		Me.Label45.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label45.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label45.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label45.Location = New System.Drawing.Point(999, 61)
		Me.Label45.Name = "Label45"
		Me.Label45.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label45.Size = New System.Drawing.Size(97, 16)
		Me.Label45.TabIndex = 255
		Me.Label45.Text = "Discount3 Total"
		Me.Label45.Visible = False
		Me.Label43.AutoSize = True
		Me.Label43.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label43.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label43.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label43.Location = New System.Drawing.Point(999, 39)
		Me.Label43.Name = "Label43"
		Me.Label43.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label43.Size = New System.Drawing.Size(97, 16)
		Me.Label43.TabIndex = 254
		Me.Label43.Text = "Discount2 Total"
		Me.Label43.Visible = False
		Me.Label42.AutoSize = True
		Me.Label42.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label42.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label42.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label42.Location = New System.Drawing.Point(999, 17)
		Me.Label42.Name = "Label42"
		Me.Label42.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label42.Size = New System.Drawing.Size(97, 16)
		Me.Label42.TabIndex = 253
		Me.Label42.Text = "Discount1 Total"
		Me.Label42.Visible = False
		Me.Label54.AutoSize = True
		Me.Label54.BackColor = System.Drawing.Color.Transparent
		Me.Label54.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label54.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label54.Location = New System.Drawing.Point(251, 86)
		Me.Label54.Name = "Label54"
		Me.Label54.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label54.Size = New System.Drawing.Size(151, 32)
		Me.Label54.TabIndex = 323
		Me.Label54.Text = "Display Party According " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To Operator Login"
		Me.Label57.AutoSize = True
		Me.Label57.BackColor = System.Drawing.Color.Transparent
		Me.Label57.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label57.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label57.Location = New System.Drawing.Point(969, 154)
		Me.Label57.Name = "Label57"
		Me.Label57.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label57.Size = New System.Drawing.Size(138, 16)
		Me.Label57.TabIndex = 331
		Me.Label57.Text = "Customer Inforamation"
		Me.Label57.Visible = False
		Me._SSTab1_TabPage8.Controls.Add(Me.Picture10)
		Me._SSTab1_TabPage8.Location = New System.Drawing.Point(4, 22)
		Me._SSTab1_TabPage8.Name = "_SSTab1_TabPage8"
		Me._SSTab1_TabPage8.Size = New System.Drawing.Size(997, 443)
		Me._SSTab1_TabPage8.TabIndex = 8
		Me._SSTab1_TabPage8.Text = "Sale Challan"
		Me.Picture10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Picture10.Controls.Add(Me.Frame13)
		Me.Picture10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Picture10.Location = New System.Drawing.Point(3, 2)
		Me.Picture10.Name = "Picture10"
		Me.Picture10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picture10.Size = New System.Drawing.Size(998, 437)
		Me.Picture10.TabIndex = 245
		Me.Frame13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Frame13.Controls.Add(Me.Label109)
		Me.Frame13.Controls.Add(Me.ChkAppAutoConversion)
		Me.Frame13.Controls.Add(Me.CmbPackMrplock)
		Me.Frame13.Controls.Add(Me.Label66)
		Me.Frame13.Controls.Add(Me.ChkPackMrpStop)
		Me.Frame13.Controls.Add(Me.Label65)
		Me.Frame13.Controls.Add(Me.ChkPackShowPartyMessage)
		Me.Frame13.Controls.Add(Me.Label64)
		Me.Frame13.Controls.Add(Me.Label63)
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
		Me.Frame13.Controls.Add(Me.ChkCheckAppChar)
		Me.Frame13.Location = New System.Drawing.Point(0, -4)
		Me.Frame13.Name = "Frame13"
	End Sub
#End Region 
End Class
