Partial Friend Class Sk_FrmPara
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart3()
        Me.Chktodefaultcashcredittout.Location = New System.Drawing.Point(295, 260)
        Me.Chktodefaultcashcredittout.Name = "Chktodefaultcashcredittout"
        Me.Chktodefaultcashcredittout.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chktodefaultcashcredittout.Size = New System.Drawing.Size(171, 18)
        Me.Chktodefaultcashcredittout.TabIndex = 118
        Me.Chktodefaultcashcredittout.Text = "Default Cash Credit Tout"
        Me.ToolTip1.SetToolTip(Me.Chktodefaultcashcredittout, "Check or UnCheck.")
        Me.Chktodefaultcashcredittout.UseVisualStyleBackColor = False
        '
        'Txttdiststock
        '
        Me.Txttdiststock.AcceptsReturn = True
        Me.Txttdiststock.BackColor = System.Drawing.SystemColors.Window
        Me.Txttdiststock.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txttdiststock.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txttdiststock.Location = New System.Drawing.Point(144, 104)
        Me.Txttdiststock.MaxLength = 4
        Me.Txttdiststock.Name = "Txttdiststock"
        Me.Txttdiststock.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txttdiststock.Size = New System.Drawing.Size(141, 20)
        Me.Txttdiststock.TabIndex = 105
        Me.Txttdiststock.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Txttdiststock, "Enter Value.")
        '
        'TxBatchtoPrint
        '
        Me.TxBatchtoPrint.AcceptsReturn = True
        Me.TxBatchtoPrint.BackColor = System.Drawing.SystemColors.Window
        Me.TxBatchtoPrint.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxBatchtoPrint.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxBatchtoPrint.Location = New System.Drawing.Point(144, 15)
        Me.TxBatchtoPrint.MaxLength = 20
        Me.TxBatchtoPrint.Name = "TxBatchtoPrint"
        Me.TxBatchtoPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxBatchtoPrint.Size = New System.Drawing.Size(141, 20)
        Me.TxBatchtoPrint.TabIndex = 102
        Me.TxBatchtoPrint.Text = " "
        Me.ToolTip1.SetToolTip(Me.TxBatchtoPrint, "Enter Text.")
        '
        'TxSaleReportWord
        '
        Me.TxSaleReportWord.AcceptsReturn = True
        Me.TxSaleReportWord.BackColor = System.Drawing.SystemColors.Window
        Me.TxSaleReportWord.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxSaleReportWord.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxSaleReportWord.Location = New System.Drawing.Point(144, 45)
        Me.TxSaleReportWord.MaxLength = 10
        Me.TxSaleReportWord.Name = "TxSaleReportWord"
        Me.TxSaleReportWord.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxSaleReportWord.Size = New System.Drawing.Size(141, 20)
        Me.TxSaleReportWord.TabIndex = 103
        Me.TxSaleReportWord.Text = " "
        Me.ToolTip1.SetToolTip(Me.TxSaleReportWord, "Enter Text or Value.")
        '
        'TxPurReportWord
        '
        Me.TxPurReportWord.AcceptsReturn = True
        Me.TxPurReportWord.BackColor = System.Drawing.SystemColors.Window
        Me.TxPurReportWord.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxPurReportWord.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxPurReportWord.Location = New System.Drawing.Point(144, 74)
        Me.TxPurReportWord.MaxLength = 10
        Me.TxPurReportWord.Name = "TxPurReportWord"
        Me.TxPurReportWord.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxPurReportWord.Size = New System.Drawing.Size(141, 20)
        Me.TxPurReportWord.TabIndex = 104
        Me.ToolTip1.SetToolTip(Me.TxPurReportWord, "Enter Text or Value.")
        '
        'Chktostoponremarks
        '
        Me.Chktostoponremarks.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.Chktostoponremarks.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Chktostoponremarks.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chktostoponremarks.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chktostoponremarks.Location = New System.Drawing.Point(297, 191)
        Me.Chktostoponremarks.Name = "Chktostoponremarks"
        Me.Chktostoponremarks.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chktostoponremarks.Size = New System.Drawing.Size(171, 24)
        Me.Chktostoponremarks.TabIndex = 115
        Me.Chktostoponremarks.Text = "Stop On Remarks"
        Me.ToolTip1.SetToolTip(Me.Chktostoponremarks, "Check or UnCheck.")
        Me.Chktostoponremarks.UseVisualStyleBackColor = False
        '
        'Chktoautoshowqtyf2
        '
        Me.Chktoautoshowqtyf2.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.Chktoautoshowqtyf2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Chktoautoshowqtyf2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chktoautoshowqtyf2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chktoautoshowqtyf2.Location = New System.Drawing.Point(480, 126)
        Me.Chktoautoshowqtyf2.Name = "Chktoautoshowqtyf2"
        Me.Chktoautoshowqtyf2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chktoautoshowqtyf2.Size = New System.Drawing.Size(179, 20)
        Me.Chktoautoshowqtyf2.TabIndex = 124
        Me.Chktoautoshowqtyf2.Text = "Auto Show Qty F2"
        Me.ToolTip1.SetToolTip(Me.Chktoautoshowqtyf2, "Check or UnCheck.")
        Me.Chktoautoshowqtyf2.UseVisualStyleBackColor = False
        '
        'Chktohotinfo
        '
        Me.Chktohotinfo.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.Chktohotinfo.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Chktohotinfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chktohotinfo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chktohotinfo.Location = New System.Drawing.Point(480, 104)
        Me.Chktohotinfo.Name = "Chktohotinfo"
        Me.Chktohotinfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chktohotinfo.Size = New System.Drawing.Size(179, 18)
        Me.Chktohotinfo.TabIndex = 123
        Me.Chktohotinfo.Text = "Hot Info"
        Me.ToolTip1.SetToolTip(Me.Chktohotinfo, "Check or UnCheck.")
        Me.Chktohotinfo.UseVisualStyleBackColor = False
        '
        'Chktoautonetcalculation
        '
        Me.Chktoautonetcalculation.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.Chktoautonetcalculation.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Chktoautonetcalculation.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chktoautonetcalculation.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chktoautonetcalculation.Location = New System.Drawing.Point(480, 82)
        Me.Chktoautonetcalculation.Name = "Chktoautonetcalculation"
        Me.Chktoautonetcalculation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chktoautonetcalculation.Size = New System.Drawing.Size(179, 18)
        Me.Chktoautonetcalculation.TabIndex = 122
        Me.Chktoautonetcalculation.Text = "Auto Net Calculation"
        Me.ToolTip1.SetToolTip(Me.Chktoautonetcalculation, "Check or UnCheck.")
        Me.Chktoautonetcalculation.UseVisualStyleBackColor = False
        '
        'Chktoschemeautosale
        '
        Me.Chktoschemeautosale.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.Chktoschemeautosale.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Chktoschemeautosale.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chktoschemeautosale.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chktoschemeautosale.Location = New System.Drawing.Point(480, 61)
        Me.Chktoschemeautosale.Name = "Chktoschemeautosale"
        Me.Chktoschemeautosale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chktoschemeautosale.Size = New System.Drawing.Size(179, 18)
        Me.Chktoschemeautosale.TabIndex = 121
        Me.Chktoschemeautosale.Text = "Scheme Auto Sale"
        Me.ToolTip1.SetToolTip(Me.Chktoschemeautosale, "Check or UnCheck.")
        Me.Chktoschemeautosale.UseVisualStyleBackColor = False
        '
        'Chktopostinginreport
        '
        Me.Chktopostinginreport.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.Chktopostinginreport.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Chktopostinginreport.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chktopostinginreport.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chktopostinginreport.Location = New System.Drawing.Point(480, 38)
        Me.Chktopostinginreport.Name = "Chktopostinginreport"
        Me.Chktopostinginreport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chktopostinginreport.Size = New System.Drawing.Size(179, 20)
        Me.Chktopostinginreport.TabIndex = 120
        Me.Chktopostinginreport.Text = "Posting In Report"
        Me.ToolTip1.SetToolTip(Me.Chktopostinginreport, "Check or UnCheck.")
        Me.Chktopostinginreport.UseVisualStyleBackColor = False
        '
        'Chktopostinginaccount
        '
        Me.Chktopostinginaccount.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.Chktopostinginaccount.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Chktopostinginaccount.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chktopostinginaccount.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chktopostinginaccount.Location = New System.Drawing.Point(480, 15)
        Me.Chktopostinginaccount.Name = "Chktopostinginaccount"
        Me.Chktopostinginaccount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chktopostinginaccount.Size = New System.Drawing.Size(179, 20)
        Me.Chktopostinginaccount.TabIndex = 119
        Me.Chktopostinginaccount.Text = "Posting In Account"
        Me.ToolTip1.SetToolTip(Me.Chktopostinginaccount, "Check or UnCheck.")
        Me.Chktopostinginaccount.UseVisualStyleBackColor = False
        '
        'Chktostoponbatchtoprint
        '
        Me.Chktostoponbatchtoprint.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.Chktostoponbatchtoprint.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Chktostoponbatchtoprint.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chktostoponbatchtoprint.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chktostoponbatchtoprint.Location = New System.Drawing.Point(297, 237)
        Me.Chktostoponbatchtoprint.Name = "Chktostoponbatchtoprint"
        Me.Chktostoponbatchtoprint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chktostoponbatchtoprint.Size = New System.Drawing.Size(171, 20)
        Me.Chktostoponbatchtoprint.TabIndex = 117
        Me.Chktostoponbatchtoprint.Text = "Stop On Batch To Print"
        Me.ToolTip1.SetToolTip(Me.Chktostoponbatchtoprint, "Check or UnCheck.")
        Me.Chktostoponbatchtoprint.UseVisualStyleBackColor = False
        '
        'Chktostoponreplace
        '
        Me.Chktostoponreplace.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.Chktostoponreplace.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Chktostoponreplace.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chktostoponreplace.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chktostoponreplace.Location = New System.Drawing.Point(297, 215)
        Me.Chktostoponreplace.Name = "Chktostoponreplace"
        Me.Chktostoponreplace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chktostoponreplace.Size = New System.Drawing.Size(171, 22)
        Me.Chktostoponreplace.TabIndex = 116
        Me.Chktostoponreplace.Text = "Stop On Replace"
        Me.ToolTip1.SetToolTip(Me.Chktostoponreplace, "Check or UnCheck.")
        Me.Chktostoponreplace.UseVisualStyleBackColor = False
        '
        'Chktostoponfree
        '
        Me.Chktostoponfree.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.Chktostoponfree.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Chktostoponfree.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chktostoponfree.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chktostoponfree.Location = New System.Drawing.Point(297, 170)
        Me.Chktostoponfree.Name = "Chktostoponfree"
        Me.Chktostoponfree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chktostoponfree.Size = New System.Drawing.Size(171, 22)
        Me.Chktostoponfree.TabIndex = 114
        Me.Chktostoponfree.Text = "Stop On Free"
        Me.ToolTip1.SetToolTip(Me.Chktostoponfree, "Check or UnCheck.")
        Me.Chktostoponfree.UseVisualStyleBackColor = False
        '
        'Chktostoponextrafield
        '
        Me.Chktostoponextrafield.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.Chktostoponextrafield.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Chktostoponextrafield.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chktostoponextrafield.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chktostoponextrafield.Location = New System.Drawing.Point(297, 149)
        Me.Chktostoponextrafield.Name = "Chktostoponextrafield"
        Me.Chktostoponextrafield.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chktostoponextrafield.Size = New System.Drawing.Size(171, 21)
        Me.Chktostoponextrafield.TabIndex = 113
        Me.Chktostoponextrafield.Text = "Stop On Extra Field"
        Me.ToolTip1.SetToolTip(Me.Chktostoponextrafield, "Check or UnCheck.")
        Me.Chktostoponextrafield.UseVisualStyleBackColor = False
        '
        'Chktostoponmastertax
        '
        Me.Chktostoponmastertax.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.Chktostoponmastertax.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Chktostoponmastertax.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chktostoponmastertax.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chktostoponmastertax.Location = New System.Drawing.Point(297, 125)
        Me.Chktostoponmastertax.Name = "Chktostoponmastertax"
        Me.Chktostoponmastertax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chktostoponmastertax.Size = New System.Drawing.Size(171, 22)
        Me.Chktostoponmastertax.TabIndex = 112
        Me.Chktostoponmastertax.Text = "Stop On Master Tax"
        Me.ToolTip1.SetToolTip(Me.Chktostoponmastertax, "Check or UnCheck.")
        Me.Chktostoponmastertax.UseVisualStyleBackColor = False
        '
        'Chktostoponcashcredit
        '
        Me.Chktostoponcashcredit.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.Chktostoponcashcredit.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Chktostoponcashcredit.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chktostoponcashcredit.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chktostoponcashcredit.Location = New System.Drawing.Point(297, 104)
        Me.Chktostoponcashcredit.Name = "Chktostoponcashcredit"
        Me.Chktostoponcashcredit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chktostoponcashcredit.Size = New System.Drawing.Size(171, 21)
        Me.Chktostoponcashcredit.TabIndex = 111
        Me.Chktostoponcashcredit.Text = "Stop On Cash Credit"
        Me.ToolTip1.SetToolTip(Me.Chktostoponcashcredit, "Check or UnCheck.")
        Me.Chktostoponcashcredit.UseVisualStyleBackColor = False
        '
        'Chktostoponbatch
        '
        Me.Chktostoponbatch.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.Chktostoponbatch.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Chktostoponbatch.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chktostoponbatch.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chktostoponbatch.Location = New System.Drawing.Point(297, 82)
        Me.Chktostoponbatch.Name = "Chktostoponbatch"
        Me.Chktostoponbatch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chktostoponbatch.Size = New System.Drawing.Size(171, 20)
        Me.Chktostoponbatch.TabIndex = 110
        Me.Chktostoponbatch.Text = "Stop On Batch"
        Me.ToolTip1.SetToolTip(Me.Chktostoponbatch, "Check or UnCheck.")
        Me.Chktostoponbatch.UseVisualStyleBackColor = False
        '
        'Chktostopontax
        '
        Me.Chktostopontax.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.Chktostopontax.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Chktostopontax.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chktostopontax.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chktostopontax.Location = New System.Drawing.Point(297, 59)
        Me.Chktostopontax.Name = "Chktostopontax"
        Me.Chktostopontax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chktostopontax.Size = New System.Drawing.Size(171, 21)
        Me.Chktostopontax.TabIndex = 109
        Me.Chktostopontax.Text = "Stop On Tax"
        Me.ToolTip1.SetToolTip(Me.Chktostopontax, "Check or UnCheck.")
        Me.Chktostopontax.UseVisualStyleBackColor = False
        '
        'Chktostoponrate
        '
        Me.Chktostoponrate.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.Chktostoponrate.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Chktostoponrate.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chktostoponrate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chktostoponrate.Location = New System.Drawing.Point(297, 37)
        Me.Chktostoponrate.Name = "Chktostoponrate"
        Me.Chktostoponrate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chktostoponrate.Size = New System.Drawing.Size(171, 21)
        Me.Chktostoponrate.TabIndex = 108
        Me.Chktostoponrate.Text = "Stop On Rate"
        Me.ToolTip1.SetToolTip(Me.Chktostoponrate, "Check or UnCheck.")
        Me.Chktostoponrate.UseVisualStyleBackColor = False
        '
        'Chktostoponmaster
        '
        Me.Chktostoponmaster.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.Chktostoponmaster.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Chktostoponmaster.Cursor = System.Windows.Forms.Cursors.Default
        Me.Chktostoponmaster.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chktostoponmaster.Location = New System.Drawing.Point(297, 15)
        Me.Chktostoponmaster.Name = "Chktostoponmaster"
        Me.Chktostoponmaster.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Chktostoponmaster.Size = New System.Drawing.Size(171, 21)
        Me.Chktostoponmaster.TabIndex = 107
        Me.Chktostoponmaster.Text = "Stop On Master"
        Me.ToolTip1.SetToolTip(Me.Chktostoponmaster, "Check or UnCheck.")
        Me.Chktostoponmaster.UseVisualStyleBackColor = False
        '
        'TxtRoundedvaluepur
        '
        Me.TxtRoundedvaluepur.AcceptsReturn = True
        Me.TxtRoundedvaluepur.BackColor = System.Drawing.SystemColors.Window
        Me.TxtRoundedvaluepur.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtRoundedvaluepur.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRoundedvaluepur.Location = New System.Drawing.Point(129, 67)
        Me.TxtRoundedvaluepur.MaxLength = 4
        Me.TxtRoundedvaluepur.Name = "TxtRoundedvaluepur"
        Me.TxtRoundedvaluepur.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtRoundedvaluepur.Size = New System.Drawing.Size(89, 20)
        Me.TxtRoundedvaluepur.TabIndex = 127
        Me.TxtRoundedvaluepur.Text = " "
        Me.TxtRoundedvaluepur.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtRoundedvaluepur, "Enter Value.")
        '
        'TxtStoponpurexcise
        '
        Me.TxtStoponpurexcise.AcceptsReturn = True
        Me.TxtStoponpurexcise.BackColor = System.Drawing.SystemColors.Window
        Me.TxtStoponpurexcise.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtStoponpurexcise.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStoponpurexcise.Location = New System.Drawing.Point(129, 41)
        Me.TxtStoponpurexcise.MaxLength = 4
        Me.TxtStoponpurexcise.Name = "TxtStoponpurexcise"
        Me.TxtStoponpurexcise.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtStoponpurexcise.Size = New System.Drawing.Size(89, 20)
        Me.TxtStoponpurexcise.TabIndex = 126
        Me.TxtStoponpurexcise.Text = " "
        Me.TxtStoponpurexcise.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtStoponpurexcise, "Enter Value.")
        '
        'TxtPurrateStyle
        '
        Me.TxtPurrateStyle.AcceptsReturn = True
        Me.TxtPurrateStyle.BackColor = System.Drawing.SystemColors.Window
        Me.TxtPurrateStyle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPurrateStyle.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPurrateStyle.Location = New System.Drawing.Point(129, 15)
        Me.TxtPurrateStyle.MaxLength = 2
        Me.TxtPurrateStyle.Name = "TxtPurrateStyle"
        Me.TxtPurrateStyle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPurrateStyle.Size = New System.Drawing.Size(89, 20)
        Me.TxtPurrateStyle.TabIndex = 125
        Me.TxtPurrateStyle.Text = " "
        Me.TxtPurrateStyle.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtPurrateStyle, "Enter Value.")
        '
        'ChkPurMastCheck
        '
        Me.ChkPurMastCheck.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.ChkPurMastCheck.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkPurMastCheck.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkPurMastCheck.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPurMastCheck.Location = New System.Drawing.Point(9, 271)
        Me.ChkPurMastCheck.Name = "ChkPurMastCheck"
        Me.ChkPurMastCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkPurMastCheck.Size = New System.Drawing.Size(207, 18)
        Me.ChkPurMastCheck.TabIndex = 136
        Me.ChkPurMastCheck.Text = "Mast Check"
        Me.ToolTip1.SetToolTip(Me.ChkPurMastCheck, "Check or UnCheck.")
        Me.ChkPurMastCheck.UseVisualStyleBackColor = False
        '
        'ChkPautonetcalculation
        '
        Me.ChkPautonetcalculation.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.ChkPautonetcalculation.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkPautonetcalculation.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkPautonetcalculation.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPautonetcalculation.Location = New System.Drawing.Point(9, 249)
        Me.ChkPautonetcalculation.Name = "ChkPautonetcalculation"
        Me.ChkPautonetcalculation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkPautonetcalculation.Size = New System.Drawing.Size(207, 18)
        Me.ChkPautonetcalculation.TabIndex = 135
        Me.ChkPautonetcalculation.Text = "Auto Net Calculation"
        Me.ToolTip1.SetToolTip(Me.ChkPautonetcalculation, "Check or UnCheck.")
        Me.ChkPautonetcalculation.UseVisualStyleBackColor = False
        '
        'ChkstopOncompanypur
        '
        Me.ChkstopOncompanypur.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.ChkstopOncompanypur.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkstopOncompanypur.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkstopOncompanypur.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkstopOncompanypur.Location = New System.Drawing.Point(9, 93)
        Me.ChkstopOncompanypur.Name = "ChkstopOncompanypur"
        Me.ChkstopOncompanypur.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkstopOncompanypur.Size = New System.Drawing.Size(207, 20)
        Me.ChkstopOncompanypur.TabIndex = 128
        Me.ChkstopOncompanypur.Text = "Stop On Company Purchase"
        Me.ToolTip1.SetToolTip(Me.ChkstopOncompanypur, "Check or UnCheck.")
        Me.ChkstopOncompanypur.UseVisualStyleBackColor = False
        '
        'ChkshowSalePurDis
        '
        Me.ChkshowSalePurDis.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.ChkshowSalePurDis.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkshowSalePurDis.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkshowSalePurDis.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkshowSalePurDis.Location = New System.Drawing.Point(9, 115)
        Me.ChkshowSalePurDis.Name = "ChkshowSalePurDis"
        Me.ChkshowSalePurDis.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkshowSalePurDis.Size = New System.Drawing.Size(207, 19)
        Me.ChkshowSalePurDis.TabIndex = 129
        Me.ChkshowSalePurDis.Text = "Show Sale Purchase Dis"
        Me.ToolTip1.SetToolTip(Me.ChkshowSalePurDis, "Check or UnCheck.")
        Me.ChkshowSalePurDis.UseVisualStyleBackColor = False
        '
        'ChkShowSalePurNetDis
        '
        Me.ChkShowSalePurNetDis.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.ChkShowSalePurNetDis.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkShowSalePurNetDis.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkShowSalePurNetDis.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkShowSalePurNetDis.Location = New System.Drawing.Point(9, 137)
        Me.ChkShowSalePurNetDis.Name = "ChkShowSalePurNetDis"
        Me.ChkShowSalePurNetDis.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkShowSalePurNetDis.Size = New System.Drawing.Size(207, 18)
        Me.ChkShowSalePurNetDis.TabIndex = 130
        Me.ChkShowSalePurNetDis.Text = "Show Sale Purchase Net Dis"
        Me.ToolTip1.SetToolTip(Me.ChkShowSalePurNetDis, "Check or UnCheck.")
        Me.ChkShowSalePurNetDis.UseVisualStyleBackColor = False
        '
        'ChkpurStopOnexp
        '
        Me.ChkpurStopOnexp.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.ChkpurStopOnexp.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkpurStopOnexp.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkpurStopOnexp.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkpurStopOnexp.Location = New System.Drawing.Point(9, 160)
        Me.ChkpurStopOnexp.Name = "ChkpurStopOnexp"
        Me.ChkpurStopOnexp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkpurStopOnexp.Size = New System.Drawing.Size(207, 20)
        Me.ChkpurStopOnexp.TabIndex = 131
        Me.ChkpurStopOnexp.Text = "Pur Stop On Exp"
        Me.ToolTip1.SetToolTip(Me.ChkpurStopOnexp, "Check or UnCheck.")
        Me.ChkpurStopOnexp.UseVisualStyleBackColor = False
        '
        'ChkPurStoponrate
        '
        Me.ChkPurStoponrate.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.ChkPurStoponrate.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkPurStoponrate.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkPurStoponrate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPurStoponrate.Location = New System.Drawing.Point(9, 182)
        Me.ChkPurStoponrate.Name = "ChkPurStoponrate"
        Me.ChkPurStoponrate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkPurStoponrate.Size = New System.Drawing.Size(207, 20)
        Me.ChkPurStoponrate.TabIndex = 132
        Me.ChkPurStoponrate.Text = "Pur Stop On Rate"
        Me.ToolTip1.SetToolTip(Me.ChkPurStoponrate, "Check or UnCheck.")
        Me.ChkPurStoponrate.UseVisualStyleBackColor = False
        '
        'ChkPstopOnPurrate
        '
        Me.ChkPstopOnPurrate.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.ChkPstopOnPurrate.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkPstopOnPurrate.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkPstopOnPurrate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPstopOnPurrate.Location = New System.Drawing.Point(9, 204)
        Me.ChkPstopOnPurrate.Name = "ChkPstopOnPurrate"
        Me.ChkPstopOnPurrate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkPstopOnPurrate.Size = New System.Drawing.Size(207, 20)
        Me.ChkPstopOnPurrate.TabIndex = 133
        Me.ChkPstopOnPurrate.Text = "P Stop on Purchase Rate"
        Me.ToolTip1.SetToolTip(Me.ChkPstopOnPurrate, "Check or UnCheck.")
        Me.ChkPstopOnPurrate.UseVisualStyleBackColor = False
        '
        'ChkStopOnPurTax
        '
        Me.ChkStopOnPurTax.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.ChkStopOnPurTax.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkStopOnPurTax.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkStopOnPurTax.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkStopOnPurTax.Location = New System.Drawing.Point(9, 227)
        Me.ChkStopOnPurTax.Name = "ChkStopOnPurTax"
        Me.ChkStopOnPurTax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkStopOnPurTax.Size = New System.Drawing.Size(207, 20)
        Me.ChkStopOnPurTax.TabIndex = 134
        Me.ChkStopOnPurTax.Text = "Stop On Purchase Tax"
        Me.ToolTip1.SetToolTip(Me.ChkStopOnPurTax, "Check or UnCheck.")
        Me.ChkStopOnPurTax.UseVisualStyleBackColor = False
        '
        'ChkTAutoNetCalculation
        '
        Me.ChkTAutoNetCalculation.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.ChkTAutoNetCalculation.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkTAutoNetCalculation.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkTAutoNetCalculation.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkTAutoNetCalculation.Location = New System.Drawing.Point(9, 171)
        Me.ChkTAutoNetCalculation.Name = "ChkTAutoNetCalculation"
        Me.ChkTAutoNetCalculation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkTAutoNetCalculation.Size = New System.Drawing.Size(207, 23)
        Me.ChkTAutoNetCalculation.TabIndex = 145
        Me.ChkTAutoNetCalculation.Text = "Tin Auto Net Calculation"
        Me.ToolTip1.SetToolTip(Me.ChkTAutoNetCalculation, "Check or UnCheck.")
        Me.ChkTAutoNetCalculation.UseVisualStyleBackColor = False
        Me.ChkTAutoNetCalculation.Visible = False
        '
        'chkStopOnCompanyTin
        '
        Me.chkStopOnCompanyTin.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.chkStopOnCompanyTin.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkStopOnCompanyTin.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkStopOnCompanyTin.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStopOnCompanyTin.Location = New System.Drawing.Point(9, 15)
        Me.chkStopOnCompanyTin.Name = "chkStopOnCompanyTin"
        Me.chkStopOnCompanyTin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkStopOnCompanyTin.Size = New System.Drawing.Size(207, 20)
        Me.chkStopOnCompanyTin.TabIndex = 138
        Me.chkStopOnCompanyTin.Text = "Stop On Company Tin"
        Me.ToolTip1.SetToolTip(Me.chkStopOnCompanyTin, "Check or UnCheck.")
        Me.chkStopOnCompanyTin.UseVisualStyleBackColor = False
        '
        'chkTinStopOnExp
        '
        Me.chkTinStopOnExp.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.chkTinStopOnExp.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTinStopOnExp.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkTinStopOnExp.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTinStopOnExp.Location = New System.Drawing.Point(9, 37)
        Me.chkTinStopOnExp.Name = "chkTinStopOnExp"
        Me.chkTinStopOnExp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTinStopOnExp.Size = New System.Drawing.Size(207, 21)
        Me.chkTinStopOnExp.TabIndex = 139
        Me.chkTinStopOnExp.Text = "Tin Stop On Exp"
        Me.ToolTip1.SetToolTip(Me.chkTinStopOnExp, "Check or UnCheck.")
        Me.chkTinStopOnExp.UseVisualStyleBackColor = False
        '
        'chktStoponTinRate
        '
        Me.chktStoponTinRate.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.chktStoponTinRate.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chktStoponTinRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.chktStoponTinRate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chktStoponTinRate.Location = New System.Drawing.Point(9, 59)
        Me.chktStoponTinRate.Name = "chktStoponTinRate"
        Me.chktStoponTinRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chktStoponTinRate.Size = New System.Drawing.Size(207, 21)
        Me.chktStoponTinRate.TabIndex = 140
        Me.chktStoponTinRate.Text = "Tin Stop On Tin Rate"
        Me.ToolTip1.SetToolTip(Me.chktStoponTinRate, "Check or UnCheck.")
        Me.chktStoponTinRate.UseVisualStyleBackColor = False
        '
        'chkTransferInStop
        '
        Me.chkTransferInStop.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.chkTransferInStop.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTransferInStop.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkTransferInStop.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTransferInStop.Location = New System.Drawing.Point(9, 82)
        Me.chkTransferInStop.Name = "chkTransferInStop"
        Me.chkTransferInStop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTransferInStop.Size = New System.Drawing.Size(207, 21)
        Me.chkTransferInStop.TabIndex = 141
        Me.chkTransferInStop.Text = "Transfer In Stop"
        Me.ToolTip1.SetToolTip(Me.chkTransferInStop, "Check or UnCheck.")
        Me.chkTransferInStop.UseVisualStyleBackColor = False
        '
        'chkStopOnTransferInTax
        '
        Me.chkStopOnTransferInTax.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.chkStopOnTransferInTax.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkStopOnTransferInTax.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkStopOnTransferInTax.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStopOnTransferInTax.Location = New System.Drawing.Point(9, 104)
        Me.chkStopOnTransferInTax.Name = "chkStopOnTransferInTax"
        Me.chkStopOnTransferInTax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkStopOnTransferInTax.Size = New System.Drawing.Size(207, 21)
        Me.chkStopOnTransferInTax.TabIndex = 142
        Me.chkStopOnTransferInTax.Text = "Stop On Transfer In Tax"
        Me.ToolTip1.SetToolTip(Me.chkStopOnTransferInTax, "Check or UnCheck.")
        Me.chkStopOnTransferInTax.UseVisualStyleBackColor = False
        '
        'chkTinPostingInAccount
        '
        Me.chkTinPostingInAccount.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.chkTinPostingInAccount.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTinPostingInAccount.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkTinPostingInAccount.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTinPostingInAccount.Location = New System.Drawing.Point(9, 126)
        Me.chkTinPostingInAccount.Name = "chkTinPostingInAccount"
        Me.chkTinPostingInAccount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTinPostingInAccount.Size = New System.Drawing.Size(207, 21)
        Me.chkTinPostingInAccount.TabIndex = 143
        Me.chkTinPostingInAccount.Text = "Tin Posting In Account"
        Me.ToolTip1.SetToolTip(Me.chkTinPostingInAccount, "Check or UnCheck.")
        Me.chkTinPostingInAccount.UseVisualStyleBackColor = False
        '
        'chkTinPostingInReport
        '
        Me.chkTinPostingInReport.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.chkTinPostingInReport.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTinPostingInReport.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkTinPostingInReport.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTinPostingInReport.Location = New System.Drawing.Point(9, 149)
        Me.chkTinPostingInReport.Name = "chkTinPostingInReport"
        Me.chkTinPostingInReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTinPostingInReport.Size = New System.Drawing.Size(207, 21)
        Me.chkTinPostingInReport.TabIndex = 144
        Me.chkTinPostingInReport.Text = "Tin Posting In Report"
        Me.ToolTip1.SetToolTip(Me.chkTinPostingInReport, "Check or UnCheck.")
        Me.chkTinPostingInReport.UseVisualStyleBackColor = False
        '
        'TxtNoTearSpace
        '
        Me.TxtNoTearSpace.AcceptsReturn = True
        Me.TxtNoTearSpace.BackColor = System.Drawing.SystemColors.Window
        Me.TxtNoTearSpace.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtNoTearSpace.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNoTearSpace.Location = New System.Drawing.Point(165, 119)
        Me.TxtNoTearSpace.MaxLength = 2
        Me.TxtNoTearSpace.Name = "TxtNoTearSpace"
        Me.TxtNoTearSpace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtNoTearSpace.Size = New System.Drawing.Size(161, 20)
        Me.TxtNoTearSpace.TabIndex = 150
        Me.TxtNoTearSpace.Text = " "
        Me.ToolTip1.SetToolTip(Me.TxtNoTearSpace, "Enter Value.")
        '
        'ChkPageejectReport
        '
        Me.ChkPageejectReport.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.ChkPageejectReport.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkPageejectReport.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkPageejectReport.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPageejectReport.Location = New System.Drawing.Point(9, 254)
        Me.ChkPageejectReport.Name = "ChkPageejectReport"
        Me.ChkPageejectReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkPageejectReport.Size = New System.Drawing.Size(168, 22)
        Me.ChkPageejectReport.TabIndex = 156
        Me.ChkPageejectReport.Text = "Page Eject Report"
        Me.ToolTip1.SetToolTip(Me.ChkPageejectReport, "Check or UnCheck.")
        Me.ChkPageejectReport.UseVisualStyleBackColor = False
        '
        'ChktearoffReport
        '
        Me.ChktearoffReport.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.ChktearoffReport.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChktearoffReport.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChktearoffReport.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChktearoffReport.Location = New System.Drawing.Point(9, 209)
        Me.ChktearoffReport.Name = "ChktearoffReport"
        Me.ChktearoffReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChktearoffReport.Size = New System.Drawing.Size(168, 21)
        Me.ChktearoffReport.TabIndex = 154
        Me.ChktearoffReport.Text = "Tear Off Report"
        Me.ToolTip1.SetToolTip(Me.ChktearoffReport, "Check or UnCheck.")
        Me.ChktearoffReport.UseVisualStyleBackColor = False
        '
        'ChkTearOff
        '
        Me.ChkTearOff.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.ChkTearOff.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkTearOff.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkTearOff.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkTearOff.Location = New System.Drawing.Point(9, 232)
        Me.ChkTearOff.Name = "ChkTearOff"
        Me.ChkTearOff.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkTearOff.Size = New System.Drawing.Size(168, 20)
        Me.ChkTearOff.TabIndex = 155
        Me.ChkTearOff.Text = "Tear Off"
        Me.ToolTip1.SetToolTip(Me.ChkTearOff, "Check or UnCheck.")
        Me.ChkTearOff.UseVisualStyleBackColor = False
        '
        'ChkShowPrintEditMode
        '
        Me.ChkShowPrintEditMode.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.ChkShowPrintEditMode.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkShowPrintEditMode.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkShowPrintEditMode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkShowPrintEditMode.Location = New System.Drawing.Point(9, 140)
        Me.ChkShowPrintEditMode.Name = "ChkShowPrintEditMode"
        Me.ChkShowPrintEditMode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkShowPrintEditMode.Size = New System.Drawing.Size(168, 20)
        Me.ChkShowPrintEditMode.TabIndex = 151
        Me.ChkShowPrintEditMode.Text = "Show Print Edit Mode"
        Me.ToolTip1.SetToolTip(Me.ChkShowPrintEditMode, "Check or UnCheck.")
        Me.ChkShowPrintEditMode.UseVisualStyleBackColor = False
        '
        'ChkStoponBatchToPrint
        '
        Me.ChkStoponBatchToPrint.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.ChkStoponBatchToPrint.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkStoponBatchToPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkStoponBatchToPrint.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkStoponBatchToPrint.Location = New System.Drawing.Point(9, 161)
        Me.ChkStoponBatchToPrint.Name = "ChkStoponBatchToPrint"
        Me.ChkStoponBatchToPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkStoponBatchToPrint.Size = New System.Drawing.Size(168, 24)
        Me.ChkStoponBatchToPrint.TabIndex = 152
        Me.ChkStoponBatchToPrint.Text = "Stop On Batch To Print"
        Me.ToolTip1.SetToolTip(Me.ChkStoponBatchToPrint, "Check or UnCheck.")
        Me.ChkStoponBatchToPrint.UseVisualStyleBackColor = False
        '
        'ChkCustomHeadReport
        '
        Me.ChkCustomHeadReport.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.ChkCustomHeadReport.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCustomHeadReport.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkCustomHeadReport.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCustomHeadReport.Location = New System.Drawing.Point(9, 186)
        Me.ChkCustomHeadReport.Name = "ChkCustomHeadReport"
        Me.ChkCustomHeadReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkCustomHeadReport.Size = New System.Drawing.Size(168, 22)
        Me.ChkCustomHeadReport.TabIndex = 153
        Me.ChkCustomHeadReport.Text = "Custom Head Report"
        Me.ToolTip1.SetToolTip(Me.ChkCustomHeadReport, "Check or UnCheck.")
        Me.ChkCustomHeadReport.UseVisualStyleBackColor = False
        '
        'txtBatchPname
        '
        Me.txtBatchPname.AcceptsReturn = True
        Me.txtBatchPname.BackColor = System.Drawing.SystemColors.Window
        Me.txtBatchPname.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBatchPname.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBatchPname.Location = New System.Drawing.Point(165, 93)
        Me.txtBatchPname.MaxLength = 20
        Me.txtBatchPname.Name = "txtBatchPname"
        Me.txtBatchPname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBatchPname.Size = New System.Drawing.Size(161, 20)
        Me.txtBatchPname.TabIndex = 149
        Me.txtBatchPname.Text = " "
        Me.ToolTip1.SetToolTip(Me.txtBatchPname, "Enter Text.")
        '
        'txtTearSpaceReport
        '
        Me.txtTearSpaceReport.AcceptsReturn = True
        Me.txtTearSpaceReport.BackColor = System.Drawing.SystemColors.Window
        Me.txtTearSpaceReport.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTearSpaceReport.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTearSpaceReport.Location = New System.Drawing.Point(165, 67)
        Me.txtTearSpaceReport.MaxLength = 10
        Me.txtTearSpaceReport.Name = "txtTearSpaceReport"
        Me.txtTearSpaceReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTearSpaceReport.Size = New System.Drawing.Size(161, 20)
        Me.txtTearSpaceReport.TabIndex = 148
        Me.txtTearSpaceReport.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtTearSpaceReport, "Enter Value.")
        '
        'cmbDefPdestn
        '
        Me.cmbDefPdestn.BackColor = System.Drawing.SystemColors.Window
        Me.cmbDefPdestn.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbDefPdestn.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDefPdestn.Location = New System.Drawing.Point(165, 15)
        Me.cmbDefPdestn.Name = "cmbDefPdestn"
        Me.cmbDefPdestn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbDefPdestn.Size = New System.Drawing.Size(161, 22)
        Me.cmbDefPdestn.TabIndex = 146
        Me.cmbDefPdestn.Text = " "
        Me.ToolTip1.SetToolTip(Me.cmbDefPdestn, "Select a Value.")
        '
        'cmbDefPmode
        '
        Me.cmbDefPmode.BackColor = System.Drawing.SystemColors.Window
        Me.cmbDefPmode.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbDefPmode.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDefPmode.Location = New System.Drawing.Point(165, 41)
        Me.cmbDefPmode.Name = "cmbDefPmode"
        Me.cmbDefPmode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbDefPmode.Size = New System.Drawing.Size(161, 22)
        Me.cmbDefPmode.TabIndex = 147
        Me.cmbDefPmode.Text = " "
        Me.ToolTip1.SetToolTip(Me.cmbDefPmode, "Select a Value.")
        '
        'txtRptLessDis
        '
        Me.txtRptLessDis.AcceptsReturn = True
        Me.txtRptLessDis.BackColor = System.Drawing.SystemColors.Window
        Me.txtRptLessDis.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRptLessDis.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRptLessDis.Location = New System.Drawing.Point(156, 74)
        Me.txtRptLessDis.MaxLength = 10
        Me.txtRptLessDis.Name = "txtRptLessDis"
        Me.txtRptLessDis.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRptLessDis.Size = New System.Drawing.Size(137, 20)
        Me.txtRptLessDis.TabIndex = 159
        Me.txtRptLessDis.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtRptLessDis, "Enter Value.")
        '
        'txTinRptWord
        '
        Me.txTinRptWord.AcceptsReturn = True
        Me.txTinRptWord.BackColor = System.Drawing.SystemColors.Window
        Me.txTinRptWord.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txTinRptWord.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txTinRptWord.Location = New System.Drawing.Point(156, 45)
        Me.txTinRptWord.MaxLength = 10
        Me.txTinRptWord.Name = "txTinRptWord"
        Me.txTinRptWord.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txTinRptWord.Size = New System.Drawing.Size(137, 20)
        Me.txTinRptWord.TabIndex = 158
        Me.txTinRptWord.Text = " "
        Me.ToolTip1.SetToolTip(Me.txTinRptWord, "Enter Text or Value.")
        '
        'txTRptWord
        '
        Me.txTRptWord.AcceptsReturn = True
        Me.txTRptWord.BackColor = System.Drawing.SystemColors.Window
        Me.txTRptWord.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txTRptWord.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txTRptWord.Location = New System.Drawing.Point(156, 15)
        Me.txTRptWord.MaxLength = 10
        Me.txTRptWord.Name = "txTRptWord"
        Me.txTRptWord.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txTRptWord.Size = New System.Drawing.Size(137, 20)
        Me.txTRptWord.TabIndex = 157
        Me.txTRptWord.Text = " "
        Me.ToolTip1.SetToolTip(Me.txTRptWord, "Enter Text or Value.")
        '
        'txtOSage3
        '
        Me.txtOSage3.AcceptsReturn = True
        Me.txtOSage3.BackColor = System.Drawing.SystemColors.Window
        Me.txtOSage3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOSage3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOSage3.Location = New System.Drawing.Point(132, 74)
        Me.txtOSage3.MaxLength = 4
        Me.txtOSage3.Name = "txtOSage3"
        Me.txtOSage3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOSage3.Size = New System.Drawing.Size(117, 20)
        Me.txtOSage3.TabIndex = 162
        Me.txtOSage3.Text = " "
        Me.txtOSage3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtOSage3, "Enter Value.")
        '
        'txtOSage2
        '
        Me.txtOSage2.AcceptsReturn = True
        Me.txtOSage2.BackColor = System.Drawing.SystemColors.Window
        Me.txtOSage2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOSage2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOSage2.Location = New System.Drawing.Point(132, 45)
        Me.txtOSage2.MaxLength = 4
        Me.txtOSage2.Name = "txtOSage2"
        Me.txtOSage2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOSage2.Size = New System.Drawing.Size(117, 20)
        Me.txtOSage2.TabIndex = 161
        Me.txtOSage2.Text = " "
        Me.txtOSage2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtOSage2, "Enter Value.")
        '
        'txtOSage1
        '
        Me.txtOSage1.AcceptsReturn = True
        Me.txtOSage1.BackColor = System.Drawing.SystemColors.Window
        Me.txtOSage1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOSage1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOSage1.Location = New System.Drawing.Point(132, 15)
        Me.txtOSage1.MaxLength = 4
        Me.txtOSage1.Name = "txtOSage1"
        Me.txtOSage1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOSage1.Size = New System.Drawing.Size(117, 20)
        Me.txtOSage1.TabIndex = 160
        Me.txtOSage1.Text = " "
        Me.txtOSage1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtOSage1, "Enter Value.")
        '
        'TxtAppBatchChar
        '
        Me.TxtAppBatchChar.AcceptsReturn = True
        Me.TxtAppBatchChar.BackColor = System.Drawing.SystemColors.Window
        Me.TxtAppBatchChar.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAppBatchChar.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAppBatchChar.Location = New System.Drawing.Point(141, 41)
        Me.TxtAppBatchChar.MaxLength = 2
        Me.TxtAppBatchChar.Name = "TxtAppBatchChar"
        Me.TxtAppBatchChar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAppBatchChar.Size = New System.Drawing.Size(77, 20)
        Me.TxtAppBatchChar.TabIndex = 164
        Me.TxtAppBatchChar.Text = " "
        Me.ToolTip1.SetToolTip(Me.TxtAppBatchChar, "Enter Text or Value.")
        '
        'ChkAppBillSlipDeleteafterconv
        '
        Me.ChkAppBillSlipDeleteafterconv.BackColor = System.Drawing.Color.FromArgb(192, 255, 192)
        Me.ChkAppBillSlipDeleteafterconv.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
    End Sub
#End Region
End Class
