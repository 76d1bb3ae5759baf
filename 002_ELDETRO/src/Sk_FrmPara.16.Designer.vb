Partial Class Sk_FrmPara
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Me.ChkAppBillSlipDeleteafterconv.AutoSize = True
        Me.ChkAppBillSlipDeleteafterconv.BackColor = System.Drawing.Color.Transparent
        Me.ChkAppBillSlipDeleteafterconv.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkAppBillSlipDeleteafterconv.TabIndex = 6
        Me.ChkAppBillSlipDeleteafterconv.Text = "Delete Sale Challan  After Conversion"
        Me.ChkAppBillSlipDeleteafterconv.Location = New System.Drawing.Point(5, 66)
        Me.ChkAppBillSlipDeleteafterconv.Name = "ChkAppBillSlipDeleteafterconv"
        Me.ChkAppBillSlipDeleteafterconv.Size = New System.Drawing.Size(242, 20)
        Me.ChkAppBillSlipMultiWindow.AutoSize = True
        Me.ChkAppBillSlipMultiWindow.BackColor = System.Drawing.Color.Transparent
        Me.ChkAppBillSlipMultiWindow.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkAppBillSlipMultiWindow.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkAppBillSlipMultiWindow.TabIndex = 170
        Me.ChkAppBillSlipMultiWindow.Text = "Show Bill Slip In MultiWindow In Packing Slip"
        Me.ChkAppBillSlipMultiWindow.Visible = False
        Me.ChkAppBillSlipMultiWindow.Location = New System.Drawing.Point(5, 90)
        Me.ChkAppBillSlipMultiWindow.Name = "ChkAppBillSlipMultiWindow"
        Me.ChkAppBillSlipMultiWindow.Size = New System.Drawing.Size(290, 20)
        Me.ChkAppDefBillSlip.AutoSize = True
        Me.ChkAppDefBillSlip.BackColor = System.Drawing.Color.Transparent
        Me.ChkAppDefBillSlip.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkAppDefBillSlip.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkAppDefBillSlip.TabIndex = 3
        Me.ChkAppDefBillSlip.Text = "Defaut Option For Sale Challan Product To Bill"
        Me.ChkAppDefBillSlip.Location = New System.Drawing.Point(5, 114)
        Me.ChkAppDefBillSlip.Name = "ChkAppDefBillSlip"
        Me.ChkAppDefBillSlip.Size = New System.Drawing.Size(294, 20)
        Me.ChkApprateshowautoonqty.AutoSize = True
        Me.ChkApprateshowautoonqty.BackColor = System.Drawing.Color.Transparent
        Me.ChkApprateshowautoonqty.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkApprateshowautoonqty.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkApprateshowautoonqty.TabIndex = 11
        Me.ChkApprateshowautoonqty.Text = "Auto Display Last Sale Challan Information " & vbCrLf & "                                             On Quantity" & vbCrLf
        Me.ChkApprateshowautoonqty.Location = New System.Drawing.Point(5, 138)
        Me.ChkApprateshowautoonqty.Name = "ChkApprateshowautoonqty"
        Me.ChkApprateshowautoonqty.Size = New System.Drawing.Size(278, 36)
        Me.ChkAppShowBillSlipOption.AutoSize = True
        Me.ChkAppShowBillSlipOption.BackColor = System.Drawing.Color.Transparent
        Me.ChkAppShowBillSlipOption.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkAppShowBillSlipOption.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkAppShowBillSlipOption.TabIndex = 2
        Me.ChkAppShowBillSlipOption.Text = "Show Bill Slip Option"
        Me.ChkAppShowBillSlipOption.Location = New System.Drawing.Point(5, 180)
        Me.ChkAppShowBillSlipOption.Name = "ChkAppShowBillSlipOption"
        Me.ChkAppShowBillSlipOption.Size = New System.Drawing.Size(149, 20)
        Me.ChkAppShowCashDiscount.AutoSize = True
        Me.ChkAppShowCashDiscount.BackColor = System.Drawing.Color.Transparent
        Me.ChkAppShowCashDiscount.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkAppShowCashDiscount.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkAppShowCashDiscount.TabIndex = 7
        Me.ChkAppShowCashDiscount.Text = "Show Cash Discount"
        Me.ChkAppShowCashDiscount.Location = New System.Drawing.Point(5, 204)
        Me.ChkAppShowCashDiscount.Name = "ChkAppShowCashDiscount"
        Me.ChkAppShowCashDiscount.Size = New System.Drawing.Size(148, 20)
        Me.ChkAppShowdiscountRs.AutoSize = True
        Me.ChkAppShowdiscountRs.BackColor = System.Drawing.Color.Transparent
        Me.ChkAppShowdiscountRs.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkAppShowdiscountRs.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkAppShowdiscountRs.TabIndex = 12
        Me.ChkAppShowdiscountRs.Text = "Show Discound In Rupees"
        Me.ChkAppShowdiscountRs.Location = New System.Drawing.Point(5, 228)
        Me.ChkAppShowdiscountRs.Name = "ChkAppShowdiscountRs"
        Me.ChkAppShowdiscountRs.Size = New System.Drawing.Size(179, 20)
        Me.chkbookmultidiscount.AutoSize = True
        Me.chkbookmultidiscount.BackColor = System.Drawing.Color.Transparent
        Me.chkbookmultidiscount.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkbookmultidiscount.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkbookmultidiscount.TabIndex = 187
        Me.chkbookmultidiscount.Text = "Book Multi Discount"
        Me.chkbookmultidiscount.Visible = False
        Me.chkbookmultidiscount.Location = New System.Drawing.Point(5, 312)
        Me.chkbookmultidiscount.Name = "chkbookmultidiscount"
        Me.chkbookmultidiscount.Size = New System.Drawing.Size(144, 20)
        Me.ChkChallanshowbillslipoption.AutoSize = True
        Me.ChkChallanshowbillslipoption.BackColor = System.Drawing.Color.Transparent
        Me.ChkChallanshowbillslipoption.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkChallanshowbillslipoption.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkChallanshowbillslipoption.TabIndex = 1
        Me.ChkChallanshowbillslipoption.Text = "Show Bill Slip Option In Purchase Challan"
        Me.ChkChallanshowbillslipoption.Location = New System.Drawing.Point(5, 36)
        Me.ChkChallanshowbillslipoption.Name = "ChkChallanshowbillslipoption"
        Me.ChkChallanshowbillslipoption.Size = New System.Drawing.Size(269, 20)
        Me.chkdiststoponscheme.AutoSize = True
        Me.chkdiststoponscheme.BackColor = System.Drawing.Color.Transparent
        Me.chkdiststoponscheme.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkdiststoponscheme.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkdiststoponscheme.TabIndex = 188
        Me.chkdiststoponscheme.Text = "Discount Stop On Scheme"
        Me.chkdiststoponscheme.Visible = False
        Me.chkdiststoponscheme.Location = New System.Drawing.Point(5, 336)
        Me.chkdiststoponscheme.Name = "chkdiststoponscheme"
        Me.chkdiststoponscheme.Size = New System.Drawing.Size(182, 20)
        Me.chkpartytaxretailconv.AutoSize = True
        Me.chkpartytaxretailconv.BackColor = System.Drawing.Color.Transparent
        Me.chkpartytaxretailconv.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkpartytaxretailconv.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkpartytaxretailconv.TabIndex = 2
        Me.chkpartytaxretailconv.Text = "Party Tax Retail Conversion"
        Me.chkpartytaxretailconv.Location = New System.Drawing.Point(5, 360)
        Me.chkpartytaxretailconv.Name = "chkpartytaxretailconv"
        Me.chkpartytaxretailconv.Size = New System.Drawing.Size(186, 20)
        Me.chkproductprintname.AutoSize = True
        Me.chkproductprintname.BackColor = System.Drawing.Color.Transparent
        Me.chkproductprintname.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkproductprintname.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkproductprintname.TabIndex = 23
        Me.chkproductprintname.Text = "Product Print Name"
        Me.chkproductprintname.Location = New System.Drawing.Point(45, 114)
        Me.chkproductprintname.Name = "chkproductprintname"
        Me.chkproductprintname.Size = New System.Drawing.Size(141, 20)
        Me.ChkStopOnAppbillSlip.AutoSize = True
        Me.ChkStopOnAppbillSlip.BackColor = System.Drawing.Color.Transparent
        Me.ChkStopOnAppbillSlip.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkStopOnAppbillSlip.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkStopOnAppbillSlip.TabIndex = 4
        Me.ChkStopOnAppbillSlip.Text = "Stop On Bill Slip Option"
        Me.ChkStopOnAppbillSlip.Location = New System.Drawing.Point(5, 252)
        Me.ChkStopOnAppbillSlip.Name = "ChkStopOnAppbillSlip"
        Me.ChkStopOnAppbillSlip.Size = New System.Drawing.Size(165, 20)
        Me.chkstoponsaleaddress.AutoSize = True
        Me.chkstoponsaleaddress.BackColor = System.Drawing.Color.Transparent
        Me.chkstoponsaleaddress.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkstoponsaleaddress.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkstoponsaleaddress.TabIndex = 4
        Me.chkstoponsaleaddress.Text = "Stop On Sale Address"
        Me.chkstoponsaleaddress.Location = New System.Drawing.Point(93, 138)
        Me.chkstoponsaleaddress.Name = "chkstoponsaleaddress"
        Me.chkstoponsaleaddress.Size = New System.Drawing.Size(156, 20)
        Me.chkvvisalefalsescheme.AutoSize = True
        Me.chkvvisalefalsescheme.BackColor = System.Drawing.Color.Transparent
        Me.chkvvisalefalsescheme.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkvvisalefalsescheme.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkvvisalefalsescheme.TabIndex = 45
        Me.chkvvisalefalsescheme.Text = "Show Sale False Scheme"
        Me.chkvvisalefalsescheme.Location = New System.Drawing.Point(101, 288)
        Me.chkvvisalefalsescheme.Name = "chkvvisalefalsescheme"
        Me.chkvvisalefalsescheme.Size = New System.Drawing.Size(177, 20)
        Me.CmbCurrencyBox.BackColor = System.Drawing.SystemColors.Window
        Me.CmbCurrencyBox.TabIndex = 46
        Me.CmbCurrencyBox.Text = " "
        Me.CmbCurrencyBox.Location = New System.Drawing.Point(117, 12)
        Me.CmbCurrencyBox.Name = "CmbCurrencyBox"
        Me.CmbCurrencyBox.Size = New System.Drawing.Size(172, 22)
        Me.ComboMover.BackColor = System.Drawing.SystemColors.Window
        Me.ComboMover.TabIndex = 286
        Me.ComboMover.Text = "ComboMover"
        Me.ComboMover.Visible = False
        Me.ComboMover.Location = New System.Drawing.Point(135, 367)
        Me.ComboMover.Name = "ComboMover"
        Me.ComboMover.Size = New System.Drawing.Size(100, 22)
        Me.Rk_FlexGrid1.DataSource = Nothing
        Me.Rk_FlexGrid1.TabIndex = 193
        Me.Rk_FlexGrid1.Location = New System.Drawing.Point(0, 5)
        Me.Rk_FlexGrid1.Name = "Rk_FlexGrid1"
        Me.Rk_FlexGrid1.Size = New System.Drawing.Size(683, 360)
        Me.TxtAppAutoconversion.BackColor = System.Drawing.SystemColors.Window
        Me.TxtAppAutoconversion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAppAutoconversion.MaxLength = 2
        Me.TxtAppAutoconversion.TabIndex = 163
        Me.TxtAppAutoconversion.Text = " "
        Me.TxtAppAutoconversion.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtAppAutoconversion.Visible = False
        Me.TxtAppAutoconversion.Location = New System.Drawing.Point(5, 276)
        Me.TxtAppAutoconversion.Name = "TxtAppAutoconversion"
        Me.TxtAppAutoconversion.Size = New System.Drawing.Size(77, 20)
        Me.txtbarcodeactive.BackColor = System.Drawing.SystemColors.Window
        Me.txtbarcodeactive.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtbarcodeactive.MaxLength = 20
        Me.txtbarcodeactive.TabIndex = 21
        Me.txtbarcodeactive.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtbarcodeactive.Location = New System.Drawing.Point(117, 36)
        Me.txtbarcodeactive.Name = "txtbarcodeactive"
        Me.txtbarcodeactive.Size = New System.Drawing.Size(107, 20)
        Me.txtbillseriessize.BackColor = System.Drawing.SystemColors.Window
        Me.txtbillseriessize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtbillseriessize.MaxLength = 4
        Me.txtbillseriessize.TabIndex = 22
        Me.txtbillseriessize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtbillseriessize.Location = New System.Drawing.Point(117, 90)
        Me.txtbillseriessize.Name = "txtbillseriessize"
        Me.txtbillseriessize.Size = New System.Drawing.Size(107, 20)
        Me.txtcentraltaxname.BackColor = System.Drawing.SystemColors.Window
        Me.txtcentraltaxname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtcentraltaxname.MaxLength = 20
        Me.txtcentraltaxname.TabIndex = 177
        Me.txtcentraltaxname.Visible = False
        Me.txtcentraltaxname.Location = New System.Drawing.Point(117, 264)
        Me.txtcentraltaxname.Name = "txtcentraltaxname"
        Me.txtcentraltaxname.Size = New System.Drawing.Size(137, 20)
        Me.TxtChallanAutoConversion.BackColor = System.Drawing.SystemColors.Window
        Me.TxtChallanAutoConversion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtChallanAutoConversion.MaxLength = 2
        Me.TxtChallanAutoConversion.TabIndex = 173
        Me.TxtChallanAutoConversion.Text = " "
        Me.TxtChallanAutoConversion.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtChallanAutoConversion.Visible = False
        Me.TxtChallanAutoConversion.Location = New System.Drawing.Point(5, 60)
        Me.TxtChallanAutoConversion.Name = "TxtChallanAutoConversion"
        Me.TxtChallanAutoConversion.Size = New System.Drawing.Size(93, 20)
        Me.TxtDiscountPrintName.BackColor = System.Drawing.SystemColors.Window
        Me.TxtDiscountPrintName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtDiscountPrintName.MaxLength = 20
        Me.TxtDiscountPrintName.TabIndex = 184
        Me.TxtDiscountPrintName.Visible = False
        Me.TxtDiscountPrintName.Location = New System.Drawing.Point(125, 60)
        Me.TxtDiscountPrintName.Name = "TxtDiscountPrintName"
        Me.TxtDiscountPrintName.Size = New System.Drawing.Size(137, 20)
        Me.txtlocaltaxname.BackColor = System.Drawing.SystemColors.Window
        Me.txtlocaltaxname.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtlocaltaxname.MaxLength = 20
        Me.txtlocaltaxname.TabIndex = 0
        Me.txtlocaltaxname.Location = New System.Drawing.Point(133, 162)
        Me.txtlocaltaxname.Name = "txtlocaltaxname"
        Me.txtlocaltaxname.Size = New System.Drawing.Size(126, 20)
        Me.txtnonpharma.BackColor = System.Drawing.SystemColors.Window
        Me.txtnonpharma.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtnonpharma.MaxLength = 2
        Me.txtnonpharma.TabIndex = 180
        Me.txtnonpharma.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtnonpharma.Visible = False
        Me.txtnonpharma.Location = New System.Drawing.Point(141, 216)
        Me.txtnonpharma.Name = "txtnonpharma"
        Me.txtnonpharma.Size = New System.Drawing.Size(137, 20)
        Me.TxtProdCasesName.BackColor = System.Drawing.SystemColors.Window
        Me.TxtProdCasesName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtProdCasesName.MaxLength = 20
        Me.TxtProdCasesName.TabIndex = 20
        Me.TxtProdCasesName.Location = New System.Drawing.Point(141, 240)
        Me.TxtProdCasesName.Name = "TxtProdCasesName"
        Me.TxtProdCasesName.Size = New System.Drawing.Size(115, 20)
        Me.TxtProdDpackName.BackColor = System.Drawing.SystemColors.Window
        Me.TxtProdDpackName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtProdDpackName.MaxLength = 20
        Me.TxtProdDpackName.TabIndex = 22
        Me.TxtProdDpackName.Location = New System.Drawing.Point(149, 186)
        Me.TxtProdDpackName.Name = "TxtProdDpackName"
        Me.TxtProdDpackName.Size = New System.Drawing.Size(115, 20)
        Me.TxtProdUnitSizeName.BackColor = System.Drawing.SystemColors.Window
        Me.TxtProdUnitSizeName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtProdUnitSizeName.MaxLength = 20
        Me.TxtProdUnitSizeName.TabIndex = 21
        Me.TxtProdUnitSizeName.Location = New System.Drawing.Point(157, 312)
        Me.TxtProdUnitSizeName.Name = "TxtProdUnitSizeName"
        Me.TxtProdUnitSizeName.Size = New System.Drawing.Size(115, 20)
        Me.TxtReportFilePath.BackColor = System.Drawing.SystemColors.Window
        Me.TxtReportFilePath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtReportFilePath.MaxLength = 255
        Me.TxtReportFilePath.TabIndex = 185
        Me.TxtReportFilePath.Location = New System.Drawing.Point(197, 114)
        Me.TxtReportFilePath.Name = "TxtReportFilePath"
        Me.TxtReportFilePath.Size = New System.Drawing.Size(137, 20)
        Me.txtvat.BackColor = System.Drawing.SystemColors.Window
        Me.txtvat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtvat.MaxLength = 2
        Me.txtvat.TabIndex = 1
        Me.txtvat.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtvat.Location = New System.Drawing.Point(197, 336)
        Me.txtvat.Name = "txtvat"
        Me.txtvat.Size = New System.Drawing.Size(126, 20)
        Me.Label11.Text = "Number Of Decimal" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "In Rates"
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(255, 224, 192)
        Me.Label11.Location = New System.Drawing.Point(5, 15)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(124, 26)
        Me.Label8.Text = "Display Message In Minimum" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Margin Percent On " & "Invoice"
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(255, 224, 192)
        Me.Label8.Location = New System.Drawing.Point(5, 40)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(124, 26)
        Me.Label3.Text = "Message To Display On" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Minimum Margin"
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(255, 224, 192)
        Me.Label3.Location = New System.Drawing.Point(5, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(124, 26)
        Me.Label10.Text = "No Of Days To Show Near Expiry Product"
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(255, 224, 192)
        Me.Label10.Location = New System.Drawing.Point(5, 92)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(124, 16)
        Me.Label12.Text = "Party Outstanding days"
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(255, 224, 192)
        Me.Label12.Location = New System.Drawing.Point(5, 119)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(124, 16)
        Me.Label15.Text = "Debit(Dr) Stock Value"
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(255, 224, 192)
        Me.Label15.Location = New System.Drawing.Point(5, 145)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(124, 16)
        Me.Label16.Text = "Credit(Cr) Stock Value"
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(255, 224, 192)
        Me.Label16.Location = New System.Drawing.Point(5, 171)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(124, 16)
        Me.Label13.Text = "Opening Value Of Stock In Start" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Of Financial Year "
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(255, 224, 192)
        Me.Label13.Location = New System.Drawing.Point(5, 197)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(124, 26)
        Me.Label14.Text = "Closing Value Of Stock "
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(255, 224, 192)
        Me.Label14.Location = New System.Drawing.Point(5, 223)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(124, 16)
        Me.Label27.Text = "Rounded Value In Outwards"
        Me.Label27.BackColor = System.Drawing.Color.FromArgb(255, 224, 192)
        Me.Label27.Location = New System.Drawing.Point(5, 249)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(124, 16)
        Me.Label28.SetIndex(Me._Label28_0, CType(0, Short))
        Me._Label28_0.Text = "Product Order"
        Me._Label28_0.BackColor = System.Drawing.Color.FromArgb(255, 224, 192)
        Me._Label28_0.Location = New System.Drawing.Point(5, 276)
        Me._Label28_0.Name = "_Label28_0"
        Me._Label28_0.Size = New System.Drawing.Size(124, 16)
        Me.Label28.SetIndex(Me._Label28_1, CType(1, Short))
        Me._Label28_1.Text = "Display Info Bar"
        Me._Label28_1.BackColor = System.Drawing.Color.FromArgb(255, 224, 192)
        Me._Label28_1.Location = New System.Drawing.Point(5, 302)
        Me._Label28_1.Name = "_Label28_1"
        Me._Label28_1.Size = New System.Drawing.Size(124, 16)
        Me.Label28.SetIndex(Me._Label28_2, CType(2, Short))
        Me._Label28_2.Text = "Show Product Qty"
        Me._Label28_2.BackColor = System.Drawing.Color.FromArgb(255, 224, 192)
        Me._Label28_2.Location = New System.Drawing.Point(5, 328)
        Me._Label28_2.Name = "_Label28_2"
        Me._Label28_2.Size = New System.Drawing.Size(124, 16)
        Me.Label28.SetIndex(Me._Label28_3, CType(3, Short))
        Me._Label28_3.Text = "Lock Invoice Number"
        Me._Label28_3.BackColor = System.Drawing.Color.FromArgb(255, 224, 192)
        Me._Label28_3.Location = New System.Drawing.Point(5, 355)
        Me._Label28_3.Name = "_Label28_3"
        Me._Label28_3.Size = New System.Drawing.Size(124, 16)
        Me.Label32.Text = "Use Party Detail"
        Me.Label32.BackColor = System.Drawing.Color.FromArgb(255, 224, 192)
        Me.Label32.Location = New System.Drawing.Point(255, 15)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(124, 16)
        Me.Label33.Text = "Medicine Code"
        Me.Label33.BackColor = System.Drawing.Color.FromArgb(255, 224, 192)
        Me.Label33.Location = New System.Drawing.Point(255, 41)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(124, 16)
        Me.Label34.Text = "Prod. Selection"
        Me.Label34.BackColor = System.Drawing.Color.FromArgb(255, 224, 192)
        Me.Label34.Location = New System.Drawing.Point(255, 67)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(124, 16)
        Me.Label28.SetIndex(Me._Label28_4, CType(4, Short))
        Me._Label28_4.Text = "Lock The Adjusted Bill"
        Me._Label28_4.BackColor = System.Drawing.Color.FromArgb(255, 224, 192)
        Me._Label28_4.Location = New System.Drawing.Point(255, 93)
        Me._Label28_4.Name = "_Label28_4"
        Me._Label28_4.Size = New System.Drawing.Size(124, 16)
        Me.Label28.SetIndex(Me._Label28_5, CType(5, Short))
        Me._Label28_5.Text = "Show Discount In Rupees"
        Me._Label28_5.BackColor = System.Drawing.Color.FromArgb(255, 224, 192)
        Me._Label28_5.Location = New System.Drawing.Point(255, 119)
        Me._Label28_5.Name = "_Label28_5"
        Me._Label28_5.Size = New System.Drawing.Size(124, 16)
        Me.Label28.SetIndex(Me._Label28_6, CType(6, Short))
        Me._Label28_6.Text = "Change Mrp According" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To Scheme"
        Me._Label28_6.BackColor = System.Drawing.Color.FromArgb(255, 224, 192)
        Me._Label28_6.Location = New System.Drawing.Point(255, 145)
        Me._Label28_6.Name = "_Label28_6"
        Me._Label28_6.Size = New System.Drawing.Size(124, 26)
        Me.Label18.Text = "Show Current Balance"
        Me.Label18.BackColor = System.Drawing.Color.FromArgb(255, 224, 192)
        Me.Label18.Location = New System.Drawing.Point(255, 167)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(124, 16)
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(255, 224, 192)
        Me.Label9.Text = "%"
        Me.Label9.Location = New System.Drawing.Point(228, 43)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(16, 16)
        Me.Frame16.Controls.Add(Me.Label5)
        Me.Frame16.Controls.Add(Me.Shape1)
        Me.Frame16.BackColor = System.Drawing.SystemColors.Control
        Me.Frame16.Location = New System.Drawing.Point(3, 432)
        Me.Frame16.Name = "Frame16"
        Me.Frame16.Size = New System.Drawing.Size(679, 68)
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.TabIndex = 1
        Me.Label5.Location = New System.Drawing.Point(2, 2)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(673, 64)
        Me.Shape1.BackColor = System.Drawing.Color.FromArgb(192, 255, 255)
        Me.Shape1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Shape1.TabIndex = 293
        Me.Shape1.Location = New System.Drawing.Point(0, 0)
        Me.Shape1.Name = "Shape1"
        Me.Shape1.Size = New System.Drawing.Size(679, 68)
        Me.Check1.BackColor = System.Drawing.SystemColors.Control
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.TabIndex = 271
        Me.Check1.UseVisualStyleBackColor = False
        Me.Check1.Visible = False
        Me.Check1.Location = New System.Drawing.Point(504, 498)
        Me.Check1.Name = "Check1"
        Me.Check1.Size = New System.Drawing.Size(17, 16)
        Me.Frame12.BackColor = System.Drawing.Color.FromArgb(255, 224, 192)
        Me.Frame12.Controls.Add(Me.cmdAcptPara)
        Me.Frame12.Controls.Add(Me.cmdRejPara)
        Me.Frame12.Controls.Add(Me.Button1)
        Me.Frame12.TabIndex = 1
        Me.Frame12.TabStop = False
        Me.Frame12.Location = New System.Drawing.Point(196, 502)
        Me.Frame12.Name = "Frame12"
        Me.Frame12.Size = New System.Drawing.Size(293, 37)
        Me.cmdAcptPara.BackColor = System.Drawing.Color.Lime
        Me.cmdAcptPara.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAcptPara.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAcptPara.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAcptPara.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAcptPara.TabIndex = 0
        Me.cmdAcptPara.Text = "&Accept"
        Me.cmdAcptPara.UseVisualStyleBackColor = False
        Me.cmdAcptPara.Location = New System.Drawing.Point(8, 11)
        Me.cmdAcptPara.Name = "cmdAcptPara"
        Me.cmdAcptPara.Size = New System.Drawing.Size(70, 23)
        Me.cmdRejPara.BackColor = System.Drawing.Color.Lime
        Me.cmdRejPara.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRejPara.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdRejPara.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRejPara.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRejPara.TabIndex = 1
        Me.cmdRejPara.Text = "&Close"
        Me.cmdRejPara.UseVisualStyleBackColor = False
        Me.cmdRejPara.Location = New System.Drawing.Point(82, 11)
        Me.cmdRejPara.Name = "cmdRejPara"
        Me.cmdRejPara.Size = New System.Drawing.Size(70, 23)
        Me.Frame1.BackColor = System.Drawing.Color.FromArgb(255, 224, 192)
        Me.Frame1.Controls.Add(Me.SSTab1)
        Me.Frame1.TabIndex = 42
        Me.Frame1.TabStop = False
        Me.Frame1.Location = New System.Drawing.Point(0, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(685, 430)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage2)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage3)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage4)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage5)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage6)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage7)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage8)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage9)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage10)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage11)
        Me.SSTab1.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.SSTab1.ItemSize = New System.Drawing.Size(42, 18)
        Me.SSTab1.Padding = New System.Drawing.Point(5, 3)
        Me.SSTab1.SelectedIndex = 0
        Me.SSTab1.TabIndex = 0
        Me.SSTab1.ResumeLayout(False)
        Me.SSTab1.SuspendLayout()
        Me.SSTab1.Location = New System.Drawing.Point(0, 6)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.Size = New System.Drawing.Size(704, 422)
        Me._SSTab1_TabPage0.Controls.Add(Me.Picture1)
        Me._SSTab1_TabPage0.TabIndex = 0
        Me._SSTab1_TabPage0.Text = "General"
        Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
        Me._SSTab1_TabPage0.Size = New System.Drawing.Size(696, 396)
        Me.Picture1.BackColor = System.Drawing.Color.FromArgb(255, 224, 192)
        Me.Picture1.Location = New System.Drawing.Point(3, 2)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.Size = New System.Drawing.Size(673, 391)
        Me._SSTab1_TabPage1.Controls.Add(Me.Picture2)
        Me._SSTab1_TabPage1.TabIndex = 1
        Me._SSTab1_TabPage1.Text = "Sale"
        Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
        Me._SSTab1_TabPage1.Size = New System.Drawing.Size(696, 396)
        Me.Picture2.BackColor = System.Drawing.Color.FromArgb(255, 224, 192)
        Me.Picture2.Location = New System.Drawing.Point(3, 2)
        Me.Picture2.Name = "Picture2"
        Me.Picture2.Size = New System.Drawing.Size(673, 391)
        Me.Picture1.Controls.Add(Me.Frame2)
        Me.Picture2.Controls.Add(Me.Frame3)
        Me.Picture2.Controls.Add(Me.Frame4)
        Me.Frame2.BackColor = System.Drawing.Color.FromArgb(255, 224, 192)
        Me.Frame2.Controls.Add(Me.txtDec)
        Me.Frame2.Controls.Add(Me.txtMinMargin)
        Me.Frame2.Controls.Add(Me.txtMarginMsg)
        Me.Frame2.Controls.Add(Me.txtExpDays)
        Me.Frame2.Controls.Add(Me.txtOSDays)
        Me.Frame2.Controls.Add(Me.txtDrStVal)
        Me.Frame2.Controls.Add(Me.txtCrStVal)
        Me.Frame2.Controls.Add(Me.txtOpStVal)
        Me.Frame2.Controls.Add(Me.txtClStVal)
        Me.Frame2.Controls.Add(Me.cmbRndVal)
        Me.Frame2.Controls.Add(Me._cmbProdOrder_0)
        Me.Frame2.Controls.Add(Me._cmbProdOrder_1)
        Me.Frame2.Controls.Add(Me._cmbProdOrder_2)
        Me.Frame2.Controls.Add(Me._cmbProdOrder_3)
        Me.Frame2.Controls.Add(Me.TxtUsePartydetail)
        Me.Frame2.Controls.Add(Me.TxtMedicinecode)
        Me.Frame2.Controls.Add(Me.TxtProdSelection)
        Me.Frame2.Controls.Add(Me._cmbProdOrder_4)
        Me.Frame2.Controls.Add(Me._cmbProdOrder_5)
        Me.Frame2.Controls.Add(Me._cmbProdOrder_6)
        Me.Frame2.Controls.Add(Me.txtshowcurrentbal)
        Me.Frame2.Controls.Add(Me.Chkuseexpdate)
        Me.Frame2.Controls.Add(Me.Chkscrollexpiry)
        Me.Frame2.Controls.Add(Me.Chkmasterlock)
        Me.Frame2.Controls.Add(Me.Chkcomboascdec)
        Me.Frame2.Controls.Add(Me.Chkdefaultmboxcancel)
        Me.Frame2.Controls.Add(Me.Chkfreecalculationinfraction)
        Me.Frame2.Controls.Add(Me.ChkmessageboxonschemeRNI)
        Me.Frame2.Controls.Add(Me.ChkInvoiceFormatSelection)
        Me.Frame2.Controls.Add(Me.ChkNonmovingProduct)
        Me.Frame2.Controls.Add(Me.ChkAutoSelectionMR)
        Me.Frame2.Controls.Add(Me.ChkAutoSelectionVR)
        Me.Frame2.Controls.Add(Me.ChkAutoAdjustment)
        Me.Frame2.Controls.Add(Me.ChkGodown)
        Me.Frame2.Controls.Add(Me.ChkGodNegative)
        Me.Frame2.Controls.Add(Me._ChkPartyPrintName_0)
        Me.Frame2.Controls.Add(Me._ChkPartyPrintName_1)
        Me.Frame2.Controls.Add(Me._ChkPartyPrintName_2)
        Me.Frame2.Controls.Add(Me._ChkPartyPrintName_3)
        Me.Frame2.Controls.Add(Me._ChkPartyPrintName_4)
        Me.Frame2.Controls.Add(Me.fraScrlData)
        Me.Frame2.Controls.Add(Me.Label11)
        Me.Frame2.Controls.Add(Me.Label8)
        Me.Frame2.Controls.Add(Me.Label3)
        Me.Frame2.Controls.Add(Me.Label10)
        Me.Frame2.Controls.Add(Me.Label12)
        Me.Frame2.Controls.Add(Me.Label15)
        Me.Frame2.Controls.Add(Me.Label16)
        Me.Frame2.Controls.Add(Me.Label13)
        Me.Frame2.Controls.Add(Me.Label14)
        Me.Frame2.Controls.Add(Me.Label27)
        Me.Frame2.Controls.Add(Me._Label28_0)
        Me.Frame2.Controls.Add(Me._Label28_1)
        Me.Frame2.Controls.Add(Me._Label28_2)
        Me.Frame2.Controls.Add(Me._Label28_3)
        Me.Frame2.Controls.Add(Me.Label32)
        Me.Frame2.Controls.Add(Me.Label33)
        Me.Frame2.Controls.Add(Me.Label34)
        Me.Frame2.Controls.Add(Me._Label28_4)
        Me.Frame2.Controls.Add(Me._Label28_5)
        Me.Frame2.Controls.Add(Me._Label28_6)
        Me.Frame2.Controls.Add(Me.Label18)
        Me.Frame2.Controls.Add(Me.Label9)
        Me.Frame2.TabIndex = 0
        Me.Frame2.TabStop = False
        Me.Frame2.Location = New System.Drawing.Point(0, -4)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(673, 395)
        Me.Frame3.BackColor = System.Drawing.Color.FromArgb(255, 224, 192)
        Me.Frame3.Controls.Add(Me.cmbDistStock)
        Me.Frame3.Controls.Add(Me._cmbDistLock_0)
        Me.Frame3.Controls.Add(Me.cmbAutoSchemeSale)
        Me.Frame3.Controls.Add(Me._cmbDistLock_1)
        Me.Frame3.Controls.Add(Me.Comb3Disc)
        Me.Frame3.Controls.Add(Me.cmbSshPurRate)
        Me.Frame3.Controls.Add(Me.cmbSshNetRate)
        Me.Frame3.Controls.Add(Me.cmbSpftCtrl)
        Me.Frame3.Controls.Add(Me._cmbDistLock_2)
        Me.Frame3.Controls.Add(Me.Txtshowsaleperson)
        Me.Frame3.Controls.Add(Me.TxtSaleDefPcode)
        Me.Frame3.Controls.Add(Me.TxtPvtMarkAuto)
        Me.Frame3.Controls.Add(Me.TxtBookNo)
        Me.Frame3.Controls.Add(Me._cmbDistLock_3)
        Me.Frame3.Controls.Add(Me.Label6)
        Me.Frame3.Controls.Add(Me._Label2_0)
        Me.Frame3.Controls.Add(Me._Label1_0)
        Me.Frame3.Controls.Add(Me.Label19)
        Me.Frame3.Controls.Add(Me.Label35)
        Me.Frame3.Controls.Add(Me._Label38_0)
        Me.Frame3.Controls.Add(Me._Label2_1)
        Me.Frame3.Controls.Add(Me._Label2_2)
        Me.Frame3.Controls.Add(Me._Label2_3)
        Me.Frame3.Controls.Add(Me._Label38_1)
        Me.Frame3.Controls.Add(Me._Label38_2)
        Me.Frame3.Controls.Add(Me._Label38_3)
        Me.Frame3.Controls.Add(Me._Label1_1)
        Me.Frame3.Controls.Add(Me._Label1_2)
    End Sub
End Class
