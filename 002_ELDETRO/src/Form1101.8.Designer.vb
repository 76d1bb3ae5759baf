Partial Class Form1101
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1101))
        Me.Text51.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text51.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text51.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text51.Location = New System.Drawing.Point(232, 409)
        Me.Text51.MaxLength = 20
        Me.Text51.Name = "Text51"
        Me.Text51.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text51.Size = New System.Drawing.Size(65, 20)
        Me.Text51.TabIndex = 61
        Me.Text51.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Text51, "Packing.")
        Me.Text52.AcceptsReturn = True
        Me.Text52.BackColor = System.Drawing.SystemColors.Window
        Me.Text52.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text52.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text52.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Text52.Location = New System.Drawing.Point(686, 410)
        Me.Text52.MaxLength = 14
        Me.Text52.Name = "Text52"
        Me.Text52.ReadOnly = True
        Me.Text52.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text52.Size = New System.Drawing.Size(89, 21)
        Me.Text52.TabIndex = 93
        Me.Text52.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text52, "Rounded Off. Amount.")
        Me.Text54.AcceptsReturn = True
        Me.Text54.BackColor = System.Drawing.SystemColors.Window
        Me.Text54.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text54.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text54.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text54.Location = New System.Drawing.Point(80, 388)
        Me.Text54.MaxLength = 14
        Me.Text54.Name = "Text54"
        Me.Text54.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text54.Size = New System.Drawing.Size(81, 20)
        Me.Text54.TabIndex = 178
        Me.Text54.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text54, "Net Rate.")
        Me.Text56.AcceptsReturn = True
        Me.Text56.BackColor = System.Drawing.SystemColors.Window
        Me.Text56.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text56.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text56.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text56.Location = New System.Drawing.Point(363, 345)
        Me.Text56.MaxLength = 20
        Me.Text56.Name = "Text56"
        Me.Text56.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text56.Size = New System.Drawing.Size(39, 20)
        Me.Text56.TabIndex = 40
        Me.Text56.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text56, "Discount in. Rs (Qty * Rs)")
        Me.Text55.AcceptsReturn = True
        Me.Text55.BackColor = System.Drawing.SystemColors.Window
        Me.Text55.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text55.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text55.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text55.Location = New System.Drawing.Point(232, 388)
        Me.Text55.MaxLength = 14
        Me.Text55.Name = "Text55"
        Me.Text55.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text55.Size = New System.Drawing.Size(65, 20)
        Me.Text55.TabIndex = 179
        Me.Text55.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text55, "Net Amount.")
        Me.Text8.AcceptsReturn = True
        Me.Text8.BackColor = System.Drawing.SystemColors.Window
        Me.Text8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text8.Location = New System.Drawing.Point(417, 201)
        Me.Text8.MaxLength = 11
        Me.Text8.Name = "Text8"
        Me.Text8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text8.Size = New System.Drawing.Size(68, 22)
        Me.Text8.TabIndex = 26
        Me.Text8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text8, "Sale Rate.")
        Me.Text9.AcceptsReturn = True
        Me.Text9.BackColor = System.Drawing.SystemColors.Window
        Me.Text9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text9.Location = New System.Drawing.Point(690, 201)
        Me.Text9.MaxLength = 13
        Me.Text9.Name = "Text9"
        Me.Text9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text9.Size = New System.Drawing.Size(88, 22)
        Me.Text9.TabIndex = 43
        Me.Text9.TabStop = False
        Me.Text9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text9, "Amount For This Product (With Out Tax Discount).")
        Me.TextParty.AcceptsReturn = True
        Me.TextParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextParty.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextParty.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextParty.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextParty.Location = New System.Drawing.Point(73, 24)
        Me.TextParty.MaxLength = 60
        Me.TextParty.Name = "TextParty"
        Me.TextParty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextParty.Size = New System.Drawing.Size(213, 22)
        Me.TextParty.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.TextParty, resources.GetString("TextParty.ToolTip"))
        Me.TextPrd.AcceptsReturn = True
        Me.TextPrd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextPrd.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextPrd.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextPrd.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextPrd.Location = New System.Drawing.Point(6, 201)
        Me.TextPrd.MaxLength = 60
        Me.TextPrd.Name = "TextPrd"
        Me.TextPrd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextPrd.Size = New System.Drawing.Size(264, 22)
        Me.TextPrd.TabIndex = 21
        Me.ToolTip1.SetToolTip(Me.TextPrd, "Press CTRL+1 to view Composition List. Press ALT+Insert (In earlier version it wa" & _
        "s ALT+C) to create new product (in small window).")
        Me.txtExcise.AcceptsReturn = True
        Me.txtExcise.BackColor = System.Drawing.SystemColors.Window
        Me.txtExcise.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtExcise.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExcise.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtExcise.Location = New System.Drawing.Point(471, 367)
        Me.txtExcise.MaxLength = 0
        Me.txtExcise.Name = "txtExcise"
        Me.txtExcise.ReadOnly = True
        Me.txtExcise.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtExcise.Size = New System.Drawing.Size(49, 20)
        Me.txtExcise.TabIndex = 49
        Me.txtExcise.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtExcise, "Product excise.")
        Me.txtRsQty.AcceptsReturn = True
        Me.txtRsQty.BackColor = System.Drawing.SystemColors.Window
        Me.txtRsQty.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRsQty.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRsQty.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRsQty.Location = New System.Drawing.Point(283, 345)
        Me.txtRsQty.MaxLength = 20
        Me.txtRsQty.Name = "txtRsQty"
        Me.txtRsQty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRsQty.Size = New System.Drawing.Size(35, 20)
        Me.txtRsQty.TabIndex = 39
        Me.txtRsQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtRsQty, "Discount in. Rs (Qty * Rs)")
        Me.txtSalesReturnSalesMan.AcceptsReturn = True
        Me.txtSalesReturnSalesMan.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtSalesReturnSalesMan.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSalesReturnSalesMan.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSalesReturnSalesMan.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSalesReturnSalesMan.Location = New System.Drawing.Point(363, 146)
        Me.txtSalesReturnSalesMan.MaxLength = 0
        Me.txtSalesReturnSalesMan.Name = "txtSalesReturnSalesMan"
        Me.txtSalesReturnSalesMan.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSalesReturnSalesMan.Size = New System.Drawing.Size(132, 22)
        Me.txtSalesReturnSalesMan.TabIndex = 119
        Me.ToolTip1.SetToolTip(Me.txtSalesReturnSalesMan, "1. Double Click or start typing word and Press Enter to show the Salesman List." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This is an option field")
        Me.txtBatchToPrint2.AcceptsReturn = True
        Me.txtBatchToPrint2.BackColor = System.Drawing.SystemColors.Window
        Me.txtBatchToPrint2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBatchToPrint2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBatchToPrint2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBatchToPrint2.Location = New System.Drawing.Point(96, 345)
        Me.txtBatchToPrint2.MaxLength = 20
        Me.txtBatchToPrint2.Name = "txtBatchToPrint2"
        Me.txtBatchToPrint2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBatchToPrint2.Size = New System.Drawing.Size(50, 20)
        Me.txtBatchToPrint2.TabIndex = 37
        Me.txtBatchToPrint2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtBatchToPrint2, "Here user can enter Second 'Batch To Print' to show while printing the invoice" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Please note that, It dose not" & _
        " effect other calculation.")
        Me._txtDiscCommon_3.AcceptsReturn = True
        Me._txtDiscCommon_3.BackColor = System.Drawing.SystemColors.Window
        Me._txtDiscCommon_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtDiscCommon_3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtDiscCommon_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_3, CType(3, Short))
        Me._txtDiscCommon_3.Location = New System.Drawing.Point(129, 12)
        Me._txtDiscCommon_3.MaxLength = 30
        Me._txtDiscCommon_3.Name = "_txtDiscCommon_3"
        Me._txtDiscCommon_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDiscCommon_3.Size = New System.Drawing.Size(41, 21)
        Me._txtDiscCommon_3.TabIndex = 8
        Me._txtDiscCommon_3.TabStop = False
        Me.ToolTip1.SetToolTip(Me._txtDiscCommon_3, "Discount4 Amount")
        Me._txtDiscCommon_2.AcceptsReturn = True
        Me._txtDiscCommon_2.BackColor = System.Drawing.SystemColors.Window
        Me._txtDiscCommon_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtDiscCommon_2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtDiscCommon_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_2, CType(2, Short))
        Me._txtDiscCommon_2.Location = New System.Drawing.Point(85, 12)
        Me._txtDiscCommon_2.MaxLength = 30
        Me._txtDiscCommon_2.Name = "_txtDiscCommon_2"
        Me._txtDiscCommon_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDiscCommon_2.Size = New System.Drawing.Size(43, 21)
        Me._txtDiscCommon_2.TabIndex = 7
        Me._txtDiscCommon_2.TabStop = False
        Me.ToolTip1.SetToolTip(Me._txtDiscCommon_2, "Discount3 Amount")
        Me._txtDiscCommon_1.AcceptsReturn = True
        Me._txtDiscCommon_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtDiscCommon_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtDiscCommon_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtDiscCommon_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_1, CType(1, Short))
        Me._txtDiscCommon_1.Location = New System.Drawing.Point(42, 12)
        Me._txtDiscCommon_1.MaxLength = 30
        Me._txtDiscCommon_1.Name = "_txtDiscCommon_1"
        Me._txtDiscCommon_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDiscCommon_1.Size = New System.Drawing.Size(42, 21)
        Me._txtDiscCommon_1.TabIndex = 6
        Me._txtDiscCommon_1.TabStop = False
        Me.ToolTip1.SetToolTip(Me._txtDiscCommon_1, "Discount2 Amount")
        Me._txtDiscCommon_0.AcceptsReturn = True
        Me._txtDiscCommon_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtDiscCommon_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtDiscCommon_0.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtDiscCommon_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDiscCommon.SetIndex(Me._txtDiscCommon_0, CType(0, Short))
        Me._txtDiscCommon_0.Location = New System.Drawing.Point(1, 12)
        Me._txtDiscCommon_0.MaxLength = 30
        Me._txtDiscCommon_0.Name = "_txtDiscCommon_0"
        Me._txtDiscCommon_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDiscCommon_0.Size = New System.Drawing.Size(38, 21)
        Me._txtDiscCommon_0.TabIndex = 5
        Me._txtDiscCommon_0.TabStop = False
        Me.ToolTip1.SetToolTip(Me._txtDiscCommon_0, "Discount1 Amount")
        Me._LabelShow_44.AutoSize = True
        Me._LabelShow_44.BackColor = System.Drawing.Color.Transparent
        Me._LabelShow_44.Cursor = System.Windows.Forms.Cursors.Hand
        Me._LabelShow_44.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._LabelShow_44.ForeColor = System.Drawing.Color.Blue
        Me._LabelShow_44.Location = New System.Drawing.Point(4, 2)
        Me._LabelShow_44.Name = "_LabelShow_44"
        Me._LabelShow_44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LabelShow_44.Size = New System.Drawing.Size(15, 16)
        Me._LabelShow_44.TabIndex = 305
        Me._LabelShow_44.Text = "x"
        Me.ToolTip1.SetToolTip(Me._LabelShow_44, "Click Here To Hide Amount Section.")
        Me.txtDiscCode.AcceptsReturn = True
        Me.txtDiscCode.BackColor = System.Drawing.SystemColors.Window
        Me.txtDiscCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDiscCode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDiscCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDiscCode.Location = New System.Drawing.Point(1, 19)
        Me.txtDiscCode.MaxLength = 1
        Me.txtDiscCode.Name = "txtDiscCode"
        Me.txtDiscCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDiscCode.Size = New System.Drawing.Size(18, 21)
        Me.txtDiscCode.TabIndex = 9
        Me.txtDiscCode.TabStop = False
        Me.ToolTip1.SetToolTip(Me.txtDiscCode, "1.Enter 1 to calculate discount rupees/qty" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2.Enter 2 to calculate discount rupees." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3.Enter 3 to calculate disc" & _
        "ount after Tax/qty." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "4.Enter 4 to calculate discount after Tax.")
        Me._Command22_1.BackColor = System.Drawing.Color.Lime
        Me._Command22_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Command22_1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me._Command22_1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Command22_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command22.SetIndex(Me._Command22_1, CType(1, Short))
        Me._Command22_1.Location = New System.Drawing.Point(665, 3)
        Me._Command22_1.Name = "_Command22_1"
        Me._Command22_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Command22_1.Size = New System.Drawing.Size(109, 21)
        Me._Command22_1.TabIndex = 301
        Me._Command22_1.TabStop = False
        Me._Command22_1.Text = "Document &Info"
        Me._Command22_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me._Command22_1, "Click here to enter Document Related informations.")
        Me._Command22_1.UseVisualStyleBackColor = False
        Me.txtStripBoxLocation.AcceptsReturn = True
        Me.txtStripBoxLocation.BackColor = System.Drawing.SystemColors.Window
        Me.txtStripBoxLocation.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtStripBoxLocation.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStripBoxLocation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtStripBoxLocation.Location = New System.Drawing.Point(431, 83)
        Me.txtStripBoxLocation.MaxLength = 14
        Me.txtStripBoxLocation.Name = "txtStripBoxLocation"
        Me.txtStripBoxLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStripBoxLocation.Size = New System.Drawing.Size(19, 21)
        Me.txtStripBoxLocation.TabIndex = 3901
        Me.txtStripBoxLocation.TabStop = False
        Me.txtStripBoxLocation.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtStripBoxLocation, "In Trade Rate Calculation (Actual Rate)")
        Me.txtStripBoxLocation.Visible = False
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.FromArgb(CType(CType(61, Byte), Integer), CType(CType(108, Byte), Integer), CType(CType(180, Byte), Integer))
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.Font = New System.Drawing.Font("Wingdings", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Yellow
        Me.Label26.Location = New System.Drawing.Point(517, 48)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(24, 21)
        Me.Label26.TabIndex = 3904
        Me.Label26.Text = "3"
        Me.ToolTip1.SetToolTip(Me.Label26, "Click Here To Show Patient Detail")
        Me.Label26.Visible = False
        Me._Label78_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me._Label78_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label78_1.Font = New System.Drawing.Font("Webdings", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me._Label78_1.ForeColor = System.Drawing.Color.Red
        Me._Label78_1.Location = New System.Drawing.Point(290, 2)
        Me._Label78_1.Name = "_Label78_1"
        Me._Label78_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label78_1.Size = New System.Drawing.Size(29, 19)
        Me._Label78_1.TabIndex = 262
        Me._Label78_1.Text = "r"
        Me._Label78_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me._Label78_1, "Close")
        Me._Frame1_0.Controls.Add(Me._txtDiscCommon_8)
        Me._Frame1_0.Controls.Add(Me._txtDiscCommon_9)
        Me._Frame1_0.Controls.Add(Me._txtDiscCommon_10)
        Me._Frame1_0.Controls.Add(Me._txtDiscCommon_11)
        Me._Frame1_0.Controls.Add(Me._txtDiscCommon_12)
        Me._Frame1_0.Controls.Add(Me._txtDiscCommon_13)
        Me._Frame1_0.Controls.Add(Me._txtDiscCommon_14)
        Me._Frame1_0.Controls.Add(Me._txtDiscCommon_15)
        Me.Frame1.SetIndex(Me._Frame1_0, CType(0, Short))
        Me._Frame1_0.Location = New System.Drawing.Point(895, 329)
        Me._Frame1_0.Name = "_Frame1_0"
        Me._Frame1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame1_0.Size = New System.Drawing.Size(198, 56)
        Me._Frame1_0.TabIndex = 310
        Me._Frame1_0.TabStop = False
        Me._Frame1_0.Visible = False
        Me.Combo17.BackColor = System.Drawing.SystemColors.Window
        Me.Combo17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo17.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Combo17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo17.Location = New System.Drawing.Point(553, 135)
        Me.Combo17.MaxLength = 30
        Me.Combo17.Name = "Combo17"
        Me.Combo17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo17.Size = New System.Drawing.Size(192, 22)
        Me.Combo17.TabIndex = 15
        Me.Combo17.Visible = False
        Me._LabelShow_20.AutoSize = True
        Me._LabelShow_20.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._LabelShow_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._LabelShow_20.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._LabelShow_20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelShow.SetIndex(Me._LabelShow_20, CType(20, Short))
        Me._LabelShow_20.Location = New System.Drawing.Point(173, 114)
        Me._LabelShow_20.Name = "_LabelShow_20"
        Me._LabelShow_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LabelShow_20.Size = New System.Drawing.Size(43, 15)
        Me._LabelShow_20.TabIndex = 290
        Me._LabelShow_20.Text = "S Plan"
        Me._LabelShow_20.Visible = False
        Me._Label3_8.AutoSize = True
        Me._Label3_8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label3_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label3_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label3.SetIndex(Me._Label3_8, CType(8, Short))
        Me._Label3_8.Location = New System.Drawing.Point(5, 113)
        Me._Label3_8.Name = "_Label3_8"
        Me._Label3_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_8.Size = New System.Drawing.Size(64, 16)
        Me._Label3_8.TabIndex = 289
        Me._Label3_8.Text = "Billing On"
        Me._Label3_26.AutoSize = True
        Me._Label3_26.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label3_26.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_26.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label3_26.ForeColor = System.Drawing.Color.Black
        Me.Label3.SetIndex(Me._Label3_26, CType(26, Short))
        Me._Label3_26.Location = New System.Drawing.Point(285, 113)
        Me._Label3_26.Name = "_Label3_26"
        Me._Label3_26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_26.Size = New System.Drawing.Size(71, 16)
        Me._Label3_26.TabIndex = 275
        Me._Label3_26.Text = "Trans.Type"
        Me._Label3_3.AutoSize = True
        Me._Label3_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label3_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label3_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.SetIndex(Me._Label3_3, CType(3, Short))
        Me._Label3_3.Location = New System.Drawing.Point(7, 138)
        Me._Label3_3.Name = "_Label3_3"
        Me._Label3_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_3.Size = New System.Drawing.Size(39, 16)
        Me._Label3_3.TabIndex = 242
        Me._Label3_3.Text = "Dis%"
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(380, 138)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(50, 16)
        Me.Label7.TabIndex = 187
        Me.Label7.Text = "F. Rate"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(481, 138)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(72, 16)
        Me.Label14.TabIndex = 177
        Me.Label14.Text = "Sales Exe."
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label14.Visible = False
        Me.Label51.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label51.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label51.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label51.Location = New System.Drawing.Point(169, 138)
        Me.Label51.Name = "Label51"
        Me.Label51.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label51.Size = New System.Drawing.Size(41, 16)
        Me.Label51.TabIndex = 96
        Me.Label51.Text = "Sch."
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label50.AutoSize = True
        Me.Label50.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label50.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label50.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label50.Location = New System.Drawing.Point(248, 138)
        Me.Label50.Name = "Label50"
        Me.Label50.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label50.Size = New System.Drawing.Size(52, 16)
        Me.Label50.TabIndex = 95
        Me.Label50.Text = "A. Rate"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label44.AutoSize = True
        Me.Label44.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label44.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label44.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label44.Location = New System.Drawing.Point(81, 138)
        Me.Label44.Name = "Label44"
        Me.Label44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label44.Size = New System.Drawing.Size(asToutPatientLayoutDelta, 16)
        Me.Label44.TabIndex = 94
        Me.Label44.Text = "Tax"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(574, 111)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(60, 20)
        Me.Label11.TabIndex = 71
        Me.Label11.Text = "Remarks"
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(426, 113)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(62, 16)
        Me.Label1.TabIndex = 70
        Me.Label1.Text = "Due Date"
        Me.Frame9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame9.Controls.Add(Me.pnlInvno)
        Me.Frame9.Controls.Add(Me.Command10)
        Me.Frame9.Controls.Add(Me.cmbSeriesName)
        Me.Frame9.Controls.Add(Me.Text78)
        Me.Frame9.Controls.Add(Me._Label4_4)
        Me.Frame9.Controls.Add(Me._Label4_3)
        Me.Frame9.Controls.Add(Me.TextBox1)
        Me.Frame9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame9.Location = New System.Drawing.Point(1, -4)
        Me.Frame9.Name = "Frame9"
        Me.Frame9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame9.Size = New System.Drawing.Size(780, 38)
        Me.Frame9.TabIndex = 1
        Me.pnlInvno.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlInvno.Controls.Add(Me.txtTime)
        Me.pnlInvno.Controls.Add(Me._Label4_0)
        Me.pnlInvno.Controls.Add(Me._Label4_1)
        Me.pnlInvno.Controls.Add(Me._Label4_2)
        Me.pnlInvno.Controls.Add(Me.Text6)
        Me.pnlInvno.Controls.Add(Me.Text5)
        Me.pnlInvno.Location = New System.Drawing.Point(160, 8)
        Me.pnlInvno.Name = "pnlInvno"
        Me.pnlInvno.Size = New System.Drawing.Size(425, 26)
        Me.pnlInvno.TabIndex = 3
        Me.Text6.AllowPromptAsInput = False
        Me.Text6.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text6.Location = New System.Drawing.Point(206, 1)
        Me.Text6.Mask = "##/##/####"
        Me.Text6.Name = "Text6"
        Me.Text6.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.Text6.Size = New System.Drawing.Size(89, 22)
        Me.Text6.TabIndex = 2
        Me.Text78.AcceptsReturn = True
        Me.Text78.BackColor = System.Drawing.SystemColors.Window
        Me.Text78.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text78.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text78.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text78.Location = New System.Drawing.Point(575, 9)
        Me.Text78.MaxLength = 0
        Me.Text78.Name = "Text78"
        Me.Text78.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text78.Size = New System.Drawing.Size(62, 20)
        Me.Text78.TabIndex = 192
        Me.Text78.Text = " "
        Me.Text78.Visible = False
        Me.TextBox1.AcceptsReturn = True
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox1.Location = New System.Drawing.Point(62, 16)
        Me.TextBox1.MaxLength = 10
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox1.Size = New System.Drawing.Size(21, 10)
        Me.TextBox1.TabIndex = 1
        Me.Timer3.Enabled = True
        Me.Timer3.Interval = 1000
        Me.asFrameF2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.asFrameF2.Controls.Add(Me.asGridQtyF2)
        Me.asFrameF2.Controls.Add(Me.lblLogo)
        Me.asFrameF2.Controls.Add(Me.Label45)
        Me.asFrameF2.Controls.Add(Me.lblTitle)
        Me.asFrameF2.Cursor = System.Windows.Forms.Cursors.Default
        Me.asFrameF2.Location = New System.Drawing.Point(782, 98)
        Me.asFrameF2.Name = "asFrameF2"
        Me.asFrameF2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.asFrameF2.Size = New System.Drawing.Size(442, 126)
        Me.asFrameF2.TabIndex = 215
        Me.asFrameF2.Visible = False
        Me.asGridQtyF2.DataSource = Nothing
        Me.asGridQtyF2.Location = New System.Drawing.Point(3, 31)
        Me.asGridQtyF2.Name = "asGridQtyF2"
        Me.asGridQtyF2.OcxState = CType(resources.GetObject("asGridQtyF2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.asGridQtyF2.Size = New System.Drawing.Size(436, 94)
        Me.asGridQtyF2.TabIndex = 216
        Me.lblLogo.AutoSize = True
        Me.lblLogo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblLogo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLogo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLogo.Font = New System.Drawing.Font("Wingdings 3", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblLogo.ForeColor = System.Drawing.Color.Yellow
        Me.lblLogo.Location = New System.Drawing.Point(3, 3)
        Me.lblLogo.Name = "lblLogo"
        Me.lblLogo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLogo.Size = New System.Drawing.Size(30, asToutPatientRowHeight)
        Me.lblLogo.TabIndex = 219
        Me.lblLogo.Text = "R"
        Me.Label45.BackColor = System.Drawing.SystemColors.Control
        Me.Label45.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label45.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label45.Location = New System.Drawing.Point(15, 209)
        Me.Label45.Name = "Label45"
        Me.Label45.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label45.Size = New System.Drawing.Size(77, 13)
        Me.Label45.TabIndex = 218
        Me.Label45.Text = "Label1"
        Me.lblTitle.AutoSize = True
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.White
        Me.lblTitle.Location = New System.Drawing.Point(36, 8)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle.Size = New System.Drawing.Size(256, 18)
        Me.lblTitle.TabIndex = 217
        Me.lblTitle.Text = "Last Transaction Details of Product"
        Me.Frame10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame10.Controls.Add(Me._Label3_25)
        Me.Frame10.Controls.Add(Me._Label3_24)
        Me.Frame10.Controls.Add(Me._Shape3_10)
        Me.Frame10.Controls.Add(Me.Label93)
        Me.Frame10.Controls.Add(Me.Label92)
        Me.Frame10.Controls.Add(Me.Label91)
        Me.Frame10.Controls.Add(Me.Label90)
        Me.Frame10.Controls.Add(Me.Label89)
        Me.Frame10.Controls.Add(Me.Label88)
        Me.Frame10.Controls.Add(Me.Label87)
        Me.Frame10.Controls.Add(Me.Label86)
        Me.Frame10.Controls.Add(Me.Label85)
        Me.Frame10.Controls.Add(Me.Label84)
        Me.Frame10.Controls.Add(Me.Label83)
        Me.Frame10.Controls.Add(Me.Label82)
        Me.Frame10.Controls.Add(Me.Label81)
        Me.Frame10.Controls.Add(Me.Label80)
        Me.Frame10.Controls.Add(Me.Label79)
        Me.Frame10.Controls.Add(Me.Label78)
        Me.Frame10.Controls.Add(Me.Label58)
        Me.Frame10.Controls.Add(Me.Label59)
        Me.Frame10.Controls.Add(Me.Label60)
        Me.Frame10.Controls.Add(Me.Label61)
        Me.Frame10.Controls.Add(Me.Label63)
        Me.Frame10.Controls.Add(Me.Label70)
        Me.Frame10.Controls.Add(Me.Label72)
        Me.Frame10.Controls.Add(Me.Label73)
        Me.Frame10.Controls.Add(Me.Label74)
        Me.Frame10.Controls.Add(Me.Label76)
        Me.Frame10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame10.Location = New System.Drawing.Point(12, 285)
        Me.Frame10.Name = "Frame10"
        Me.Frame10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame10.Size = New System.Drawing.Size(747, 69)
        Me.Frame10.TabIndex = 147
        Me.Frame10.Text = "V.V.I."
        Me.Frame10.Visible = False
        Me._Label3_25.AutoSize = True
        Me._Label3_25.BackColor = System.Drawing.Color.FromArgb(CType(CType(61, Byte), Integer), CType(CType(108, Byte), Integer), CType(CType(180, Byte), Integer))
        Me._Label3_25.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_25.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label3_25.ForeColor = System.Drawing.Color.White
        Me.Label3.SetIndex(Me._Label3_25, CType(asToutPatientRowHeight, Short))
        Me._Label3_25.Location = New System.Drawing.Point(33, -1)
        Me._Label3_25.Name = "_Label3_25"
        Me._Label3_25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_25.Size = New System.Drawing.Size(45, 19)
        Me._Label3_25.TabIndex = 262
        Me._Label3_25.Text = "V.V.I."
        Me._Label3_24.AutoSize = True
        Me._Label3_24.BackColor = System.Drawing.Color.FromArgb(CType(CType(61, Byte), Integer), CType(CType(108, Byte), Integer), CType(CType(180, Byte), Integer))
        Me._Label3_24.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_24.Font = New System.Drawing.Font("Wingdings", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me._Label3_24.ForeColor = System.Drawing.Color.Yellow
        Me.Label3.SetIndex(Me._Label3_24, CType(24, Short))
        Me._Label3_24.Location = New System.Drawing.Point(3, -3)
        Me._Label3_24.Name = "_Label3_24"
        Me._Label3_24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_24.Size = New System.Drawing.Size(asToutPatientLayoutDelta, 21)
        Me._Label3_24.TabIndex = 261
        Me._Label3_24.Text = "?"
        Me._Shape3_10.BackColor = System.Drawing.Color.FromArgb(CType(CType(61, Byte), Integer), CType(CType(108, Byte), Integer), CType(CType(180, Byte), Integer))
        Me._Shape3_10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Shape3.SetIndex(Me._Shape3_10, CType(10, Short))
        Me._Shape3_10.Location = New System.Drawing.Point(0, 0)
        Me._Shape3_10.Name = "_Shape3_10"
        Me._Shape3_10.Size = New System.Drawing.Size(745, 21)
        Me._Shape3_10.TabIndex = 263
        Me.Label93.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label93.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label93.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label93.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label93.Location = New System.Drawing.Point(1, 27)
        Me.Label93.Name = "Label93"
        Me.Label93.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label93.Size = New System.Drawing.Size(52, 16)
        Me.Label93.TabIndex = 173
        Me.Label93.Text = "P. Net"
        Me.Label93.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label93.Visible = False
        Me.Label92.BackColor = System.Drawing.SystemColors.Control
        Me.Label92.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label92.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label92.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label92.Location = New System.Drawing.Point(1, 42)
        Me.Label92.Name = "Label92"
        Me.Label92.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label92.Size = New System.Drawing.Size(52, 16)
        Me.Label92.TabIndex = 172
        Me.Label92.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label92.Visible = False
        Me.Label91.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label91.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label91.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label91.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label91.Location = New System.Drawing.Point(54, 27)
        Me.Label91.Name = "Label91"
        Me.Label91.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label91.Size = New System.Drawing.Size(109, 16)
        Me.Label91.TabIndex = 171
        Me.Label91.Text = "P. Rate (A. Rate)"
        Me.Label91.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label91.Visible = False
        Me.Label90.BackColor = System.Drawing.SystemColors.Control
        Me.Label90.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label90.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label90.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label90.Location = New System.Drawing.Point(54, 42)
        Me.Label90.Name = "Label90"
        Me.Label90.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label90.Size = New System.Drawing.Size(109, 16)
        Me.Label90.TabIndex = 170
        Me.Label90.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label90.Visible = False
        Me.Label89.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label89.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label89.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label89.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label89.Location = New System.Drawing.Point(163, 27)
        Me.Label89.Name = "Label89"
        Me.Label89.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label89.Size = New System.Drawing.Size(49, 16)
        Me.Label89.TabIndex = 169
        Me.Label89.Text = "Scheme"
        Me.Label89.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label89.Visible = False
        Me.Label88.BackColor = System.Drawing.SystemColors.Control
        Me.Label88.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label88.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label88.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label88.Location = New System.Drawing.Point(163, 42)
        Me.Label88.Name = "Label88"
        Me.Label88.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label88.Size = New System.Drawing.Size(49, 16)
        Me.Label88.TabIndex = 168
        Me.Label88.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label88.Visible = False
        Me.Label87.BackColor = System.Drawing.SystemColors.Control
        Me.Label87.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label87.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label87.Location = New System.Drawing.Point(211, 42)
        Me.Label87.Name = "Label87"
        Me.Label87.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label87.Size = New System.Drawing.Size(49, 16)
        Me.Label87.TabIndex = 167
        Me.Label87.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label87.Visible = False
        Me.Label86.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label86.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label86.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label86.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label86.Location = New System.Drawing.Point(211, 27)
        Me.Label86.Name = "Label86"
        Me.Label86.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label86.Size = New System.Drawing.Size(49, 16)
        Me.Label86.TabIndex = 166
        Me.Label86.Text = "P. Dis."
        Me.Label86.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label86.Visible = False
        Me.Label85.BackColor = System.Drawing.SystemColors.Control
        Me.Label85.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label85.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label85.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label85.Location = New System.Drawing.Point(307, 42)
        Me.Label85.Name = "Label85"
        Me.Label85.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label85.Size = New System.Drawing.Size(49, 16)
        Me.Label85.TabIndex = 165
        Me.Label85.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label85.Visible = False
        Me.Label84.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label84.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label84.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label84.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label84.Location = New System.Drawing.Point(307, 27)
        Me.Label84.Name = "Label84"
        Me.Label84.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label84.Size = New System.Drawing.Size(49, 16)
        Me.Label84.TabIndex = 164
        Me.Label84.Text = "Margin%"
        Me.Label84.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label84.Visible = False
        Me.Label83.BackColor = System.Drawing.SystemColors.Control
        Me.Label83.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label83.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label83.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label83.Location = New System.Drawing.Point(355, 42)
        Me.Label83.Name = "Label83"
        Me.Label83.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label83.Size = New System.Drawing.Size(57, 16)
        Me.Label83.TabIndex = 163
        Me.Label83.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label83.Visible = False
        Me.Label82.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label82.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label82.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label82.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label82.Location = New System.Drawing.Point(355, 27)
        Me.Label82.Name = "Label82"
        Me.Label82.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label82.Size = New System.Drawing.Size(57, 16)
        Me.Label82.TabIndex = 162
        Me.Label82.Text = "Margin Amt."
        Me.Label82.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label82.Visible = False
        Me.Label81.BackColor = System.Drawing.SystemColors.Control
        Me.Label81.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label81.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label81.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label81.Location = New System.Drawing.Point(412, 42)
        Me.Label81.Name = "Label81"
        Me.Label81.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label81.Size = New System.Drawing.Size(49, 16)
        Me.Label81.TabIndex = 161
        Me.Label81.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label81.Visible = False
        Me.Label80.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label80.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label80.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label80.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label80.Location = New System.Drawing.Point(412, 27)
        Me.Label80.Name = "Label80"
        Me.Label80.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label80.Size = New System.Drawing.Size(49, 16)
        Me.Label80.TabIndex = 160
        Me.Label80.Text = "Mrp-Trade"
        Me.Label80.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label80.Visible = False
        Me.Label79.BackColor = System.Drawing.SystemColors.Control
        Me.Label79.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label79.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label79.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label79.Location = New System.Drawing.Point(460, 42)
        Me.Label79.Name = "Label79"
        Me.Label79.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label79.Size = New System.Drawing.Size(57, 16)
        Me.Label79.TabIndex = 159
        Me.Label79.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label79.Visible = False
        Me.Label78.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label78.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label78.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label78.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label78.Location = New System.Drawing.Point(460, 27)
        Me.Label78.Name = "Label78"
        Me.Label78.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label78.Size = New System.Drawing.Size(57, 16)
        Me.Label78.TabIndex = 158
        Me.Label78.Text = "Mrp - Sale"
        Me.Label78.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label78.Visible = False
        Me.Label58.BackColor = System.Drawing.SystemColors.Control
        Me.Label58.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label58.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label58.Location = New System.Drawing.Point(516, 42)
        Me.Label58.Name = "Label58"
        Me.Label58.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label58.Size = New System.Drawing.Size(57, 16)
        Me.Label58.TabIndex = 157
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label58.Visible = False
        Me.Label59.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label59.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label59.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label59.Location = New System.Drawing.Point(516, 27)
        Me.Label59.Name = "Label59"
        Me.Label59.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label59.Size = New System.Drawing.Size(57, 16)
        Me.Label59.TabIndex = 156
        Me.Label59.Text = "Trade-Sale"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label59.Visible = False
        Me.Label60.BackColor = System.Drawing.SystemColors.Control
        Me.Label60.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label60.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label60.Location = New System.Drawing.Point(572, 42)
        Me.Label60.Name = "Label60"
        Me.Label60.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label60.Size = New System.Drawing.Size(49, 16)
        Me.Label60.TabIndex = 155
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label60.Visible = False
        Me.Label61.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label61.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label61.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label61.Location = New System.Drawing.Point(572, 27)
        Me.Label61.Name = "Label61"
        Me.Label61.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label61.Size = New System.Drawing.Size(49, 16)
        Me.Label61.TabIndex = 154
        Me.Label61.Text = "Sale-Pur."
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label61.Visible = False
        Me.Label63.BackColor = System.Drawing.SystemColors.Control
        Me.Label63.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label63.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label63.Location = New System.Drawing.Point(620, 42)
        Me.Label63.Name = "Label63"
        Me.Label63.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label63.Size = New System.Drawing.Size(65, 16)
        Me.Label63.TabIndex = 153
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label63.Visible = False
        Me.Label70.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label70.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label70.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label70.Location = New System.Drawing.Point(620, 27)
        Me.Label70.Name = "Label70"
        Me.Label70.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label70.Size = New System.Drawing.Size(65, 16)
        Me.Label70.TabIndex = 152
        Me.Label70.Text = "S. Net-P.Net"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label70.Visible = False
    End Sub

End Class
