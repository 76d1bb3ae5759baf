Partial Class Sk_FrmParaNew
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart11()
        Me._Label29_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label29_1.Size = New System.Drawing.Size(166, 32)
        Me._Label29_1.TabIndex = 307
        Me._Label29_1.Text = "Sale Bill No Name Column " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Change In Report"
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label37.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label37.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(689, 11)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(285, 19)
        Me.Label37.TabIndex = 304
        Me.Label37.Text = "At All Screen"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblExpiry
        '
        Me.lblExpiry.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblExpiry.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblExpiry.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExpiry.Location = New System.Drawing.Point(349, 11)
        Me.lblExpiry.Name = "lblExpiry"
        Me.lblExpiry.Size = New System.Drawing.Size(285, 19)
        Me.lblExpiry.TabIndex = 302
        Me.lblExpiry.Text = "Expiry"
        Me.lblExpiry.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.LawnGreen
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(350, 52)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(249, 16)
        Me.Label10.TabIndex = 301
        Me.Label10.Text = "No Of Days To Show Near Expiry Product"
        '
        '_Label22_2
        '
        Me._Label22_2.AutoSize = True
        Me._Label22_2.BackColor = System.Drawing.Color.Transparent
        Me._Label22_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label22_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.SetIndex(Me._Label22_2, CType(2, Short))
        Me._Label22_2.Location = New System.Drawing.Point(9, 80)
        Me._Label22_2.Name = "_Label22_2"
        Me._Label22_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label22_2.Size = New System.Drawing.Size(184, 16)
        Me._Label22_2.TabIndex = 281
        Me._Label22_2.Text = "Age Wise Outstanding Days-3"
        '
        '_Label22_1
        '
        Me._Label22_1.AutoSize = True
        Me._Label22_1.BackColor = System.Drawing.Color.Transparent
        Me._Label22_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label22_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.SetIndex(Me._Label22_1, CType(1, Short))
        Me._Label22_1.Location = New System.Drawing.Point(9, 58)
        Me._Label22_1.Name = "_Label22_1"
        Me._Label22_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label22_1.Size = New System.Drawing.Size(184, 16)
        Me._Label22_1.TabIndex = 280
        Me._Label22_1.Text = "Age Wise Outstanding Days-2"
        '
        '_Label22_0
        '
        Me._Label22_0.AutoSize = True
        Me._Label22_0.BackColor = System.Drawing.Color.Transparent
        Me._Label22_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label22_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.SetIndex(Me._Label22_0, CType(0, Short))
        Me._Label22_0.Location = New System.Drawing.Point(9, 35)
        Me._Label22_0.Name = "_Label22_0"
        Me._Label22_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label22_0.Size = New System.Drawing.Size(184, 16)
        Me._Label22_0.TabIndex = 279
        Me._Label22_0.Text = "Age Wise Outstanding Days-1"
        '
        '_SSTab1_TabPage10
        '
        Me._SSTab1_TabPage10.Controls.Add(Me.Picture9)
        Me._SSTab1_TabPage10.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage10.Name = "_SSTab1_TabPage10"
        Me._SSTab1_TabPage10.Size = New System.Drawing.Size(997, 443)
        Me._SSTab1_TabPage10.TabIndex = 10
        Me._SSTab1_TabPage10.Text = "Others"
        '
        'Picture9
        '
        Me.Picture9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Picture9.Controls.Add(Me.Frame11)
        Me.Picture9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture9.Location = New System.Drawing.Point(3, 2)
        Me.Picture9.Name = "Picture9"
        Me.Picture9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture9.Size = New System.Drawing.Size(998, 438)
        Me.Picture9.TabIndex = 230
        '
        'Frame11
        '
        Me.Frame11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame11.Controls.Add(Me.CHKHEADQTRREQUIRED)
        Me.Frame11.Controls.Add(Me.Label122)
        Me.Frame11.Controls.Add(Me.CmbShowChargeWiseTax)
        Me.Frame11.Controls.Add(Me.TxtProductPnoStyle)
        Me.Frame11.Controls.Add(Me.Label82)
        Me.Frame11.Controls.Add(Me.TxtPvtMarkAuto)
        Me.Frame11.Controls.Add(Me._Label38_3)
        Me.Frame11.Controls.Add(Me.ChkUsePoldari)
        Me.Frame11.Controls.Add(Me.Label100)
        Me.Frame11.Controls.Add(Me.ChkOrdToSaleFreeSep)
        Me.Frame11.Controls.Add(Me.Label99)
        Me.Frame11.Controls.Add(Me.CmbAllowDupBreakeProd)
        Me.Frame11.Controls.Add(Me.Label98)
        Me.Frame11.Controls.Add(Me.ChkBatchAndQtyLock)
        Me.Frame11.Controls.Add(Me.ChkQuotationWithOutBatch)
        Me.Frame11.Controls.Add(Me.CmbCheckCreditQty)
        Me.Frame11.Controls.Add(Me.Label97)
        Me.Frame11.Controls.Add(Me.ChkOpeningSchemeCheck)
        Me.Frame11.Controls.Add(Me.ChkNoStopCurTinToutTaxProd)
        Me.Frame11.Controls.Add(Me.ChkCompanyOrderBatch)
        Me.Frame11.Controls.Add(Me.ChkShowProductDetail)
        Me.Frame11.Controls.Add(Me.ChkSaleOrderBatch)
        Me.Frame11.Controls.Add(Me.ChkLooseProduct)
        Me.Frame11.Controls.Add(Me.ChkLessQtyOnBkgExp)
        Me.Frame11.Controls.Add(Me.TxtShowStockFldForECom)
        Me.Frame11.Controls.Add(Me.ChkShowStockFldForECom)
        Me.Frame11.Controls.Add(Me.ChkDeleteAllStockEntry)
        Me.Frame11.Controls.Add(Me.ChkUseBalanceQty)
        Me.Frame11.Controls.Add(Me.ChkUpdateExistBatch)
        Me.Frame11.Controls.Add(Me.ChkProductCsFormat)
        Me.Frame11.Controls.Add(Me.ChkProductWtFormat)
        Me.Frame11.Controls.Add(Me.TxtProductWtCaption)
        Me.Frame11.Controls.Add(Me.ChkProductWtCaption)
        Me.Frame11.Controls.Add(Me.Label96)
        Me.Frame11.Controls.Add(Me.CmbProductPnoStyle)
        Me.Frame11.Controls.Add(Me.ChkOrdInPartyType)
        Me.Frame11.Controls.Add(Me.CmbManualOrderStyle)
        Me.Frame11.Controls.Add(Me.Label95)
        Me.Frame11.Controls.Add(Me.ChkSendMailStyle)
        Me.Frame11.Controls.Add(Me.ChkMenualEntSaleOrdNo)
        Me.Frame11.Controls.Add(Me.ChkTaxplanStyle)
        Me.Frame11.Controls.Add(Me.ChkCompanyOrderFormStyle)
        Me.Frame11.Controls.Add(Me.ChkBillWiseColAmtZero)
        Me.Frame11.Controls.Add(Me.ChkStockUpdatePrevYear)
        Me.Frame11.Controls.Add(Me.ChkQuotSomeOptionHide)
        Me.Frame11.Controls.Add(Me.ChkSaleOrderFvName)
        Me.Frame11.Controls.Add(Me.ChkShowQuotationSeries)
        Me.Frame11.Controls.Add(Me.ChkCsWiseRplInOut)
        Me.Frame11.Controls.Add(Me.ChkCPanelChart)
        Me.Frame11.Controls.Add(Me.ChkShowPartyDetail)
        Me.Frame11.Controls.Add(Me.Label94)
        Me.Frame11.Controls.Add(Me.CmbUseSeriesInOpening)
        Me.Frame11.Controls.Add(Me.Label93)
        Me.Frame11.Controls.Add(Me.ChkShowSupplierOption)
        Me.Frame11.Controls.Add(Me.ChkAutoVerifyStock)
        Me.Frame11.Controls.Add(Me.ChkAutoOldCollection)
        Me.Frame11.Controls.Add(Me.ChkDebitShowPartyMessage)
        Me.Frame11.Controls.Add(Me.ChkCreditShowPartyMessage)
        Me.Frame11.Controls.Add(Me.Label92)
        Me.Frame11.Controls.Add(Me.chkUseTaxBreak)
        Me.Frame11.Controls.Add(Me.CmbCurrencyBox)
        Me.Frame11.Controls.Add(Me.TxtReportFilePath)
        Me.Frame11.Controls.Add(Me.TxtDiscountPrintName)
        Me.Frame11.Controls.Add(Me.TxtProdDpackName)
        Me.Frame11.Controls.Add(Me.TxtProdUnitSizeName)
        Me.Frame11.Controls.Add(Me.TxtProdCasesName)
        Me.Frame11.Controls.Add(Me.chkbookmultidiscount)
        Me.Frame11.Controls.Add(Me.chkdiststoponscheme)
        Me.Frame11.Controls.Add(Me.chkpartytaxretailconv)
        Me.Frame11.Controls.Add(Me.chkproductprintname)
        Me.Frame11.Controls.Add(Me.txtnonpharma)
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
        Me.Frame11.Controls.Add(Me._Label90_1)
        Me.Frame11.Controls.Add(Me._Label88_0)
        Me.Frame11.Controls.Add(Me.ChkClearDuesInBillCol)
        Me.Frame11.Location = New System.Drawing.Point(-1, -4)
        Me.Frame11.Name = "Frame11"
        Me.Frame11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame11.Size = New System.Drawing.Size(998, 438)
        Me.Frame11.TabIndex = 231
        Me.Frame11.TabStop = False
        '
        'Label122
        '
        Me.Label122.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label122.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label122.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label122.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label122.Location = New System.Drawing.Point(714, 383)
        Me.Label122.Name = "Label122"
        Me.Label122.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label122.Size = New System.Drawing.Size(276, 19)
        Me.Label122.TabIndex = 372
        Me.Label122.Text = "Show Charge wise Tax"
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label82.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label82.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label82.Location = New System.Drawing.Point(352, 159)
        Me.Label82.Name = "Label82"
        Me.Label82.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label82.Size = New System.Drawing.Size(152, 16)
        Me.Label82.TabIndex = 370
        Me.Label82.Text = "Start Charactor(Optional)"
        '
        '_Label38_3
        '
        Me._Label38_3.AutoSize = True
        Me._Label38_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label38_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label38_3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label38_3.Location = New System.Drawing.Point(349, 73)
        Me._Label38_3.Name = "_Label38_3"
        Me._Label38_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label38_3.Size = New System.Drawing.Size(111, 16)
        Me._Label38_3.TabIndex = 369
        Me._Label38_3.Text = "Auto Private Mark"
        '
        'Label100
        '
        Me.Label100.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label100.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label100.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label100.Location = New System.Drawing.Point(694, 339)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(296, 19)
        Me.Label100.TabIndex = 366
        Me.Label100.Text = "Currency Box"
        Me.Label100.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label99
        '
        Me.Label99.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label99.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label99.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label99.Location = New System.Drawing.Point(1005, 294)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(296, 19)
        Me.Label99.TabIndex = 364
        Me.Label99.Text = "Stock"
        Me.Label99.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label99.Visible = False
        '
        'Label98
        '
        Me.Label98.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label98.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label98.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label98.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label98.Location = New System.Drawing.Point(692, 269)
        Me.Label98.Name = "Label98"
        Me.Label98.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label98.Size = New System.Drawing.Size(276, 19)
        Me.Label98.TabIndex = 363
        Me.Label98.Text = "Allow Duplicate Breakage Product"
        '
        'Label97
        '
        Me.Label97.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label97.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label97.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label97.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label97.Location = New System.Drawing.Point(692, 147)
        Me.Label97.Name = "Label97"
        Me.Label97.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label97.Size = New System.Drawing.Size(276, 19)
        Me.Label97.TabIndex = 359
        Me.Label97.Text = "Check Credit Qty With Credit Entry"
        '
        'Label96
        '
        Me.Label96.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label96.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label96.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label96.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label96.Location = New System.Drawing.Point(350, 118)
        Me.Label96.Name = "Label96"
        Me.Label96.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label96.Size = New System.Drawing.Size(283, 19)
        Me.Label96.TabIndex = 338
        Me.Label96.Text = "Product Pno Style"
        Me.Label96.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label95
        '
        Me.Label95.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label95.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label95.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label95.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label95.Location = New System.Drawing.Point(345, 11)
        Me.Label95.Name = "Label95"
        Me.Label95.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label95.Size = New System.Drawing.Size(280, 20)
        Me.Label95.TabIndex = 334
        Me.Label95.Text = "Manual Order Style In Sale Order"
        '
        'Label94
        '
        Me.Label94.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label94.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label94.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label94.Location = New System.Drawing.Point(348, 95)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(285, 19)
        Me.Label94.TabIndex = 318
        Me.Label94.Text = "Product"
        Me.Label94.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label93.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label93.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label93.Location = New System.Drawing.Point(-223, 212)
        Me.Label93.Name = "Label93"
        Me.Label93.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label93.Size = New System.Drawing.Size(138, 32)
        Me.Label93.TabIndex = 317
        Me.Label93.Text = "Use Series In Opening" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "In Party Master"
        Me.Label93.Visible = False
        '
        'Label92
        '
        Me.Label92.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label92.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label92.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label92.Location = New System.Drawing.Point(5, 11)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(285, 19)
        Me.Label92.TabIndex = 310
        Me.Label92.Text = "Party"
        Me.Label92.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Label87_5
        '
        Me._Label87_5.AutoSize = True
        Me._Label87_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label87_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label87_5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.SetIndex(Me._Label87_5, CType(5, Short))
        Me._Label87_5.Location = New System.Drawing.Point(693, 361)
        Me._Label87_5.Name = "_Label87_5"
        Me._Label87_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label87_5.Size = New System.Drawing.Size(123, 16)
        Me._Label87_5.TabIndex = 44
        Me._Label87_5.Text = "Show Currency Box"
        '
        '_Label88_4
        '
        Me._Label88_4.AutoSize = True
        Me._Label88_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label88_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label88_4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label88.SetIndex(Me._Label88_4, CType(4, Short))
        Me._Label88_4.Location = New System.Drawing.Point(10, 488)
        Me._Label88_4.Name = "_Label88_4"
        Me._Label88_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label88_4.Size = New System.Drawing.Size(102, 16)
        Me._Label88_4.TabIndex = 278
        Me._Label88_4.Text = "Report File Path"
        '
        '_Label88_3
        '
        Me._Label88_3.AutoSize = True
        Me._Label88_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label88_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label88_3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label88.SetIndex(Me._Label88_3, CType(3, Short))
        Me._Label88_3.Location = New System.Drawing.Point(8, 510)
        Me._Label88_3.Name = "_Label88_3"
        Me._Label88_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label88_3.Size = New System.Drawing.Size(165, 16)
        Me._Label88_3.TabIndex = 277
        Me._Label88_3.Text = "Show Discount Percentage"
        Me._Label88_3.Visible = False
        '
        '_Label88_2
        '
        Me._Label88_2.AutoSize = True
        Me._Label88_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label88_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label88_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label88.SetIndex(Me._Label88_2, CType(2, Short))
        Me._Label88_2.Location = New System.Drawing.Point(6, 55)
        Me._Label88_2.Name = "_Label88_2"
        Me._Label88_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label88_2.Size = New System.Drawing.Size(27, 16)
        Me._Label88_2.TabIndex = 276
        Me._Label88_2.Text = "Vat"
        '
        '_Label88_1
        '
        Me._Label88_1.AutoSize = True
        Me._Label88_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label88_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label88_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label88.SetIndex(Me._Label88_1, CType(1, Short))
        Me._Label88_1.Location = New System.Drawing.Point(4, 34)
        Me._Label88_1.Name = "_Label88_1"
        Me._Label88_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label88_1.Size = New System.Drawing.Size(163, 16)
        Me._Label88_1.TabIndex = 275
        Me._Label88_1.Text = "Caption In Gst Tax Column"
        '
        '_Label90_3
        '
        Me._Label90_3.AutoSize = True
        Me._Label90_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label90_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label90_3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label90.SetIndex(Me._Label90_3, CType(3, Short))
        Me._Label90_3.Location = New System.Drawing.Point(349, 229)
        Me._Label90_3.Name = "_Label90_3"
        Me._Label90_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label90_3.Size = New System.Drawing.Size(156, 16)
        Me._Label90_3.TabIndex = 250
        Me._Label90_3.Text = "Caption In Product Dozen"
        '
        '_Label90_2
        '
        Me._Label90_2.AutoSize = True
        Me._Label90_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label90_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label90_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label90.SetIndex(Me._Label90_2, CType(2, Short))
        Me._Label90_2.Location = New System.Drawing.Point(351, 208)
        Me._Label90_2.Name = "_Label90_2"
        Me._Label90_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label90_2.Size = New System.Drawing.Size(172, 16)
        Me._Label90_2.TabIndex = 249
        Me._Label90_2.Text = "Caption In Product Unit Size"
        '
        '_Label90_0
        '
        Me._Label90_0.AutoSize = True
        Me._Label90_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label90_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label90_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label90.SetIndex(Me._Label90_0, CType(0, Short))
        Me._Label90_0.Location = New System.Drawing.Point(351, 185)
        Me._Label90_0.Name = "_Label90_0"
        Me._Label90_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label90_0.Size = New System.Drawing.Size(156, 16)
        Me._Label90_0.TabIndex = 248
        Me._Label90_0.Text = "Caption In Product Cases"
        '
        '_Label90_1
        '
        Me._Label90_1.AutoSize = True
        Me._Label90_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label90_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label90_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label90.SetIndex(Me._Label90_1, CType(1, Short))
        Me._Label90_1.Location = New System.Drawing.Point(9, 534)
        Me._Label90_1.Name = "_Label90_1"
        Me._Label90_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label90_1.Size = New System.Drawing.Size(80, 16)
        Me._Label90_1.TabIndex = 234
        Me._Label90_1.Text = "Non-Pharma"
        Me._Label90_1.Visible = False
        '
        '_Label88_0
        '
        Me._Label88_0.AutoSize = True
        Me._Label88_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label88_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label88_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label88.SetIndex(Me._Label88_0, CType(0, Short))
        Me._Label88_0.Location = New System.Drawing.Point(9, 555)
        Me._Label88_0.Name = "_Label88_0"
        Me._Label88_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label88_0.Size = New System.Drawing.Size(111, 16)
        Me._Label88_0.TabIndex = 232
        Me._Label88_0.Text = "Central Tax Name"
        Me._Label88_0.Visible = False
        '
        '_SSTab1_TabPage11
        '
        Me._SSTab1_TabPage11.Controls.Add(Me.Frame15)
        Me._SSTab1_TabPage11.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage11.Name = "_SSTab1_TabPage11"
        Me._SSTab1_TabPage11.Size = New System.Drawing.Size(997, 443)
        Me._SSTab1_TabPage11.TabIndex = 11
        Me._SSTab1_TabPage11.Text = "Para"
        '
        'Frame15
        '
        Me.Frame15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame15.Controls.Add(Me.ComboMover)
        Me.Frame15.Controls.Add(Me.txtMover)
        Me.Frame15.Controls.Add(Me.Rk_FlexGrid1)
        Me.Frame15.Location = New System.Drawing.Point(0, 8)
        Me.Frame15.Name = "Frame15"
        Me.Frame15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame15.Size = New System.Drawing.Size(1001, 431)
        Me.Frame15.TabIndex = 282
        Me.Frame15.TabStop = False
        '
        'txtMover
        '
        Me.txtMover.AcceptsReturn = True
        Me.txtMover.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtMover.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtMover.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMover.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMover.Location = New System.Drawing.Point(12, 367)
        Me.txtMover.MaxLength = 0
        Me.txtMover.Name = "txtMover"
        Me.txtMover.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMover.Size = New System.Drawing.Size(93, 15)
        Me.txtMover.TabIndex = 283
        Me.txtMover.Text = "Text5"
        Me.txtMover.Visible = False
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label33.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(982, 345)
        Me.Label33.Name = "Label33"
        Me.Label33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label33.Size = New System.Drawing.Size(94, 16)
        Me.Label33.TabIndex = 240
        Me.Label33.Text = "Medicine Code"
        '
        '_Label87_3
        '
        Me._Label87_3.AutoSize = True
        Me._Label87_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Label87_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label87_3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.SetIndex(Me._Label87_3, CType(3, Short))
        Me._Label87_3.Location = New System.Drawing.Point(498, 496)
        Me._Label87_3.Name = "_Label87_3"
        Me._Label87_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label87_3.Size = New System.Drawing.Size(0, 16)
        Me._Label87_3.TabIndex = 296
        Me._Label87_3.Visible = False
        '
        '_Label87_2
        '
        Me._Label87_2.BackColor = System.Drawing.Color.Transparent
        Me._Label87_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label87_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.SetIndex(Me._Label87_2, CType(2, Short))
        Me._Label87_2.Location = New System.Drawing.Point(6, 564)
        Me._Label87_2.Name = "_Label87_2"
        Me._Label87_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label87_2.Size = New System.Drawing.Size(183, 18)
        Me._Label87_2.TabIndex = 0
        '
        'pnlMenuArrangement
        '
        Me.pnlMenuArrangement.BackgroundImage = My.Resources.Resources.rptBack
        Me.pnlMenuArrangement.Controls.Add(Me.PictureBox3)
        Me.pnlMenuArrangement.Controls.Add(Me.lblCallHelp)
        Me.pnlMenuArrangement.Location = New System.Drawing.Point(685, 565)
        Me.pnlMenuArrangement.Name = "pnlMenuArrangement"
        Me.pnlMenuArrangement.Size = New System.Drawing.Size(305, 32)
        Me.pnlMenuArrangement.TabIndex = 297
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Image = My.Resources.Resources.cms_faq
        Me.PictureBox3.Location = New System.Drawing.Point(4, 7)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(21, 22)
        Me.PictureBox3.TabIndex = 1
        Me.PictureBox3.TabStop = False
        '
        'lblCallHelp
        '
        Me.lblCallHelp.AutoSize = True
        Me.lblCallHelp.BackColor = System.Drawing.Color.Transparent
        Me.lblCallHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCallHelp.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCallHelp.ForeColor = System.Drawing.Color.Black
        Me.lblCallHelp.Location = New System.Drawing.Point(34, 9)
        Me.lblCallHelp.Name = "lblCallHelp"
        Me.lblCallHelp.Size = New System.Drawing.Size(221, 19)
        Me.lblCallHelp.TabIndex = 0
        Me.lblCallHelp.Text = "Help For PMS Control Panel"
        '
        'txtSearch
        '
        Me.txtSearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSearch.Location = New System.Drawing.Point(7, 569)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(150, 20)
        Me.txtSearch.TabIndex = 298
        '
        'BtnSearch
        '
        Me.BtnSearch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtnSearch.Image = My.Resources.Resources.search_icon_blue
        Me.BtnSearch.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSearch.Location = New System.Drawing.Point(158, 569)
        Me.BtnSearch.Name = "BtnSearch"
        Me.BtnSearch.Size = New System.Drawing.Size(62, 21)
        Me.BtnSearch.TabIndex = 299
        Me.BtnSearch.Text = "Search"
        Me.BtnSearch.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSearch.UseVisualStyleBackColor = True
        '
        'lblCount
        '
        Me.lblCount.BackColor = System.Drawing.Color.Transparent
        Me.lblCount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCount.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCount.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCount.Location = New System.Drawing.Point(221, 569)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCount.Size = New System.Drawing.Size(170, 21)
        Me.lblCount.TabIndex = 329
        '
        'Sk_FrmParaNew
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1004, 598)
        Me.Controls.Add(Me.lblCount)
        Me.Controls.Add(Me.BtnSearch)
        Me.Controls.Add(Me.txtSearch)
        Me.Controls.Add(Me.pnlMenuArrangement)
        Me.Controls.Add(Me.Frame16)
        Me.Controls.Add(Me.Check1)
        Me.Controls.Add(Me.Frame12)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me._Label87_3)
        Me.Controls.Add(Me._Label87_2)
        Me.Controls.Add(Me.TxtMedicinecode)
        Me.Controls.Add(Me.Label33)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 14)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Sk_FrmParaNew"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Control Panel"
        CType(Me.Rk_FlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraScrlData.ResumeLayout(False)
        Me.Frame16.ResumeLayout(False)
        Me.Frame12.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.SSTab1.ResumeLayout(False)
        Me._SSTab1_TabPage0.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me._SSTab1_TabPage13.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me._SSTab1_TabPage1.ResumeLayout(False)
        Me.Picture2.ResumeLayout(False)
        Me.Picture2.PerformLayout()
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me._SSTab1_TabPage8.ResumeLayout(False)
        Me.Picture10.ResumeLayout(False)
        Me.Frame13.ResumeLayout(False)
        Me.Frame13.PerformLayout()
        Me._SSTab1_TabPage2.ResumeLayout(False)
        Me.Picture3.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Frame5.PerformLayout()
        Me._SSTab1_TabPage3.ResumeLayout(False)
        Me.Picture4.ResumeLayout(False)
        Me.Frame6.ResumeLayout(False)
        Me.Frame6.PerformLayout()
        Me._SSTab1_TabPage9.ResumeLayout(False)
        Me.Picture11.ResumeLayout(False)
        Me.Frame14.ResumeLayout(False)
        Me.Frame14.PerformLayout()
        Me._SSTab1_TabPage4.ResumeLayout(False)
        Me.Picture5.ResumeLayout(False)
        Me.Frame7.ResumeLayout(False)
        Me.Frame7.PerformLayout()
        Me._SSTab1_TabPage5.ResumeLayout(False)
        Me.Picture6.ResumeLayout(False)
        Me.Frame8.ResumeLayout(False)
        Me.Frame8.PerformLayout()
        Me._SSTab1_TabPage6.ResumeLayout(False)
        Me.Frame9.ResumeLayout(False)
        Me.Frame9.PerformLayout()
        Me._SSTab1_TabPage7.ResumeLayout(False)
        Me.Picture8.ResumeLayout(False)
        Me.Frame10.ResumeLayout(False)
        Me.Frame10.PerformLayout()
        Me._SSTab1_TabPage10.ResumeLayout(False)
        Me.Picture9.ResumeLayout(False)
        Me.Frame11.ResumeLayout(False)
        Me.Frame11.PerformLayout()
        Me._SSTab1_TabPage11.ResumeLayout(False)
        Me.Frame15.ResumeLayout(False)
        Me.Frame15.PerformLayout()
        CType(Me.ChkPartyPrintName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label29, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label38, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label39, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label40, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label86, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label87, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label88, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label90, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDistLock, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProdOrder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCommon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMenuArrangement.ResumeLayout(False)
        Me.pnlMenuArrangement.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
