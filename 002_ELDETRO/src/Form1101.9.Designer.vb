Partial Class Form1101
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1101))
        Me.Label72.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label72.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label72.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label72.Location = New System.Drawing.Point(685, 27)
        Me.Label72.Name = "Label72"
        Me.Label72.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label72.Size = New System.Drawing.Size(57, 16)
        Me.Label72.TabIndex = 151
        Me.Label72.Text = "S. Net"
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label72.Visible = False
        Me.Label73.BackColor = System.Drawing.SystemColors.Control
        Me.Label73.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label73.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label73.Location = New System.Drawing.Point(685, 42)
        Me.Label73.Name = "Label73"
        Me.Label73.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label73.Size = New System.Drawing.Size(57, 16)
        Me.Label73.TabIndex = 150
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label73.Visible = False
        Me.Label74.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label74.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label74.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label74.Location = New System.Drawing.Point(259, 27)
        Me.Label74.Name = "Label74"
        Me.Label74.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label74.Size = New System.Drawing.Size(49, 16)
        Me.Label74.TabIndex = 149
        Me.Label74.Text = "P.Net D."
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label74.Visible = False
        Me.Label76.BackColor = System.Drawing.SystemColors.Control
        Me.Label76.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label76.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label76.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label76.Location = New System.Drawing.Point(259, 42)
        Me.Label76.Name = "Label76"
        Me.Label76.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label76.Size = New System.Drawing.Size(49, 16)
        Me.Label76.TabIndex = 148
        Me.Label76.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label76.Visible = False
        Me._Shape1_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._Shape1_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Shape1.SetIndex(Me._Shape1_1, CType(1, Short))
        Me._Shape1_1.Location = New System.Drawing.Point(0, asToutPatientLayoutDelta)
        Me._Shape1_1.Name = "_Shape1_1"
        Me._Shape1_1.Size = New System.Drawing.Size(154, 48)
        Me._Shape1_1.TabIndex = 92
        Me.Frame11.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Frame11.Controls.Add(Me.Label20)
        Me.Frame11.Controls.Add(Me.ListboxReturnpos)
        Me.Frame11.Controls.Add(Me.Label95)
        Me.Frame11.Controls.Add(Me.TxtToutReturnpos)
        Me.Frame11.Controls.Add(Me.Label77)
        Me.Frame11.Controls.Add(Me.Label62)
        Me.Frame11.Controls.Add(Me.lblSalesPerson)
        Me.Frame11.Controls.Add(Me.Text63)
        Me.Frame11.Controls.Add(Me._Label64_0)
        Me.Frame11.Controls.Add(Me.List26)
        Me.Frame11.Controls.Add(Me.List28)
        Me.Frame11.Controls.Add(Me.List31)
        Me.Frame11.Controls.Add(Me.List32)
        Me.Frame11.Controls.Add(Me.List34)
        Me.Frame11.Controls.Add(Me.List35)
        Me.Frame11.Controls.Add(Me.List36)
        Me.Frame11.Controls.Add(Me.List37)
        Me.Frame11.Controls.Add(Me.List38)
        Me.Frame11.Controls.Add(Me.List40)
        Me.Frame11.Controls.Add(Me.Text68)
        Me.Frame11.Controls.Add(Me.Text58)
        Me.Frame11.Controls.Add(Me.Text62)
        Me.Frame11.Controls.Add(Me.Text71)
        Me.Frame11.Controls.Add(Me.Text72)
        Me.Frame11.Controls.Add(Me.Text74)
        Me.Frame11.Controls.Add(Me.Text76)
        Me.Frame11.Controls.Add(Me.Text77)
        Me.Frame11.Controls.Add(Me.Combo8)
        Me.Frame11.Controls.Add(Me.Combo13)
        Me.Frame11.Controls.Add(Me.txtSalesManCode)
        Me.Frame11.Controls.Add(Me.txtSalesReturnSalesMan)
        Me.Frame11.Controls.Add(Me.lstSalesMan)
        Me.Frame11.Controls.Add(Me.List30)
        Me.Frame11.Controls.Add(Me.MaskEdBox1)
        Me.Frame11.Controls.Add(Me.List21)
        Me.Frame11.Controls.Add(Me.Combo16)
        Me.Frame11.Controls.Add(Me.Text60)
        Me.Frame11.Controls.Add(Me.Text61)
        Me.Frame11.Controls.Add(Me.List24)
        Me.Frame11.Controls.Add(Me.Text65)
        Me.Frame11.Controls.Add(Me.Text66)
        Me.Frame11.Controls.Add(Me.Command9)
        Me.Frame11.Controls.Add(Me.Text67)
        Me.Frame11.Controls.Add(Me.Combo14)
        Me.Frame11.Controls.Add(Me.List25)
        Me.Frame11.Controls.Add(Me.List27)
        Me.Frame11.Controls.Add(Me.Text69)
        Me.Frame11.Controls.Add(Me.List29)
        Me.Frame11.Controls.Add(Me.Text73)
        Me.Frame11.Controls.Add(Me.Text75)
        Me.Frame11.Controls.Add(Me.List33)
        Me.Frame11.Controls.Add(Me.List39)
        Me.Frame11.Controls.Add(Me.Text64)
        Me.Frame11.Controls.Add(Me._Label64_3)
        Me.Frame11.Controls.Add(Me._Label64_2)
        Me.Frame11.Controls.Add(Me._Label64_1)
        Me.Frame11.Controls.Add(Me._Label32_11)
        Me.Frame11.Controls.Add(Me._Label32_9)
        Me.Frame11.Controls.Add(Me._Label32_8)
        Me.Frame11.Controls.Add(Me._Label32_7)
        Me.Frame11.Controls.Add(Me._Label32_6)
        Me.Frame11.Controls.Add(Me._Label32_4)
        Me.Frame11.Controls.Add(Me._Label32_3)
        Me.Frame11.Controls.Add(Me._Label32_2)
        Me.Frame11.Controls.Add(Me._Label32_1)
        Me.Frame11.Controls.Add(Me._Label32_0)
        Me.Frame11.Controls.Add(Me.Label57)
        Me.Frame11.Controls.Add(Me.Label68)
        Me.Frame11.Controls.Add(Me.Label56)
        Me.Frame11.Controls.Add(Me.Grid2)
        Me.Frame11.Controls.Add(Me.MSHFlexGrid2)
        Me.Frame11.Location = New System.Drawing.Point(981, 46)
        Me.Frame11.Name = "Frame11"
        Me.Frame11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame11.Size = New System.Drawing.Size(780, 277)
        Me.Frame11.TabIndex = 98
        Me.Frame11.TabStop = False
        Me.Frame11.Text = resources.GetString("Frame11.Text")
        Me.Frame11.Visible = False
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(501, 127)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(58, 16)
        Me.Label20.TabIndex = 3905
        Me.Label20.Text = "ProdPos"
        Me.ListboxReturnpos.BackColor = System.Drawing.SystemColors.Window
        Me.ListboxReturnpos.Cursor = System.Windows.Forms.Cursors.Default
        Me.ListboxReturnpos.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListboxReturnpos.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListboxReturnpos.ItemHeight = 16
        Me.ListboxReturnpos.Location = New System.Drawing.Point(499, 171)
        Me.ListboxReturnpos.Name = "ListboxReturnpos"
        Me.ListboxReturnpos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ListboxReturnpos.Size = New System.Drawing.Size(60, 68)
        Me.ListboxReturnpos.TabIndex = 3904
        Me.ListboxReturnpos.TabStop = False
        Me.Label95.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label95.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label95.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label95.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label95.Location = New System.Drawing.Point(307, 129)
        Me.Label95.Name = "Label95"
        Me.Label95.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label95.Size = New System.Drawing.Size(56, 16)
        Me.Label95.TabIndex = 176
        Me.Label95.Text = "Godown"
        Me.TxtToutReturnpos.AcceptsReturn = True
        Me.TxtToutReturnpos.BackColor = System.Drawing.SystemColors.Window
        Me.TxtToutReturnpos.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtToutReturnpos.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtToutReturnpos.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtToutReturnpos.Location = New System.Drawing.Point(499, 146)
        Me.TxtToutReturnpos.MaxLength = 11
        Me.TxtToutReturnpos.Name = "TxtToutReturnpos"
        Me.TxtToutReturnpos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtToutReturnpos.Size = New System.Drawing.Size(60, 22)
        Me.TxtToutReturnpos.TabIndex = 3903
        Me.TxtToutReturnpos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label77.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label77.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label77.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label77.Location = New System.Drawing.Point(8, 129)
        Me.Label77.Name = "Label77"
        Me.Label77.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label77.Size = New System.Drawing.Size(203, 16)
        Me.Label77.TabIndex = 143
        Me.Label77.Text = "Inv. Rate  Exp. Date      Tax Plan"
        Me.Label62.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label62.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label62.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label62.Location = New System.Drawing.Point(216, 129)
        Me.Label62.Name = "Label62"
        Me.Label62.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label62.Size = New System.Drawing.Size(90, 16)
        Me.Label62.TabIndex = 180
        Me.Label62.Text = "Batch To Print"
        Me.lblSalesPerson.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblSalesPerson.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSalesPerson.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSalesPerson.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSalesPerson.Location = New System.Drawing.Point(366, 129)
        Me.lblSalesPerson.Name = "lblSalesPerson"
        Me.lblSalesPerson.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSalesPerson.Size = New System.Drawing.Size(130, 16)
        Me.lblSalesPerson.TabIndex = 234
        Me.lblSalesPerson.Text = "Salesman"
        Me._Label64_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label64_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label64_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label64_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label64.SetIndex(Me._Label64_0, CType(0, Short))
        Me._Label64_0.Location = New System.Drawing.Point(599, 135)
        Me._Label64_0.Name = "_Label64_0"
        Me._Label64_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label64_0.Size = New System.Drawing.Size(92, 21)
        Me._Label64_0.TabIndex = 145
        Me._Label64_0.Text = " Amount"
        Me.List26.BackColor = System.Drawing.SystemColors.Window
        Me.List26.Cursor = System.Windows.Forms.Cursors.Default
        Me.List26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List26.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List26.ItemHeight = 16
        Me.List26.Location = New System.Drawing.Point(711, 41)
        Me.List26.Name = "List26"
        Me.List26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List26.Size = New System.Drawing.Size(65, 84)
        Me.List26.TabIndex = 137
        Me.List26.TabStop = False
        Me.List28.BackColor = System.Drawing.SystemColors.Window
        Me.List28.Cursor = System.Windows.Forms.Cursors.Default
        Me.List28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List28.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List28.ItemHeight = 16
        Me.List28.Location = New System.Drawing.Point(668, 41)
        Me.List28.Name = "List28"
        Me.List28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List28.Size = New System.Drawing.Size(41, 84)
        Me.List28.TabIndex = 134
        Me.List28.TabStop = False
        Me.List31.BackColor = System.Drawing.SystemColors.Window
        Me.List31.Cursor = System.Windows.Forms.Cursors.Default
        Me.List31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List31.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List31.ItemHeight = 16
        Me.List31.Location = New System.Drawing.Point(288, 41)
        Me.List31.Name = "List31"
        Me.List31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List31.Size = New System.Drawing.Size(76, 84)
        Me.List31.TabIndex = 132
        Me.List31.TabStop = False
        Me.List32.BackColor = System.Drawing.SystemColors.Window
        Me.List32.Cursor = System.Windows.Forms.Cursors.Default
        Me.List32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List32.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List32.ItemHeight = 16
        Me.List32.Location = New System.Drawing.Point(440, 41)
        Me.List32.Name = "List32"
        Me.List32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List32.Size = New System.Drawing.Size(62, 84)
        Me.List32.TabIndex = 130
        Me.List32.TabStop = False
        Me.List34.BackColor = System.Drawing.SystemColors.Window
        Me.List34.Cursor = System.Windows.Forms.Cursors.Default
        Me.List34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List34.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List34.ItemHeight = 16
        Me.List34.Location = New System.Drawing.Point(615, 41)
        Me.List34.Name = "List34"
        Me.List34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List34.Size = New System.Drawing.Size(50, 84)
        Me.List34.TabIndex = 128
        Me.List34.TabStop = False
        Me.List35.BackColor = System.Drawing.SystemColors.Window
        Me.List35.Cursor = System.Windows.Forms.Cursors.Default
        Me.List35.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List35.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List35.ItemHeight = 16
        Me.List35.Location = New System.Drawing.Point(560, 41)
        Me.List35.Name = "List35"
        Me.List35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List35.Size = New System.Drawing.Size(53, 84)
        Me.List35.TabIndex = 127
        Me.List35.TabStop = False
        Me.List36.BackColor = System.Drawing.SystemColors.Window
        Me.List36.Cursor = System.Windows.Forms.Cursors.Default
        Me.List36.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List36.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List36.ItemHeight = 16
        Me.List36.Location = New System.Drawing.Point(88, 41)
        Me.List36.Name = "List36"
        Me.List36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List36.Size = New System.Drawing.Size(195, 84)
        Me.List36.TabIndex = 126
        Me.List36.TabStop = False
        Me.List37.BackColor = System.Drawing.SystemColors.Window
        Me.List37.Cursor = System.Windows.Forms.Cursors.Default
        Me.List37.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List37.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List37.ItemHeight = 16
        Me.List37.Location = New System.Drawing.Point(8, 42)
        Me.List37.Name = "List37"
        Me.List37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List37.Size = New System.Drawing.Size(75, 84)
        Me.List37.TabIndex = 124
        Me.List37.TabStop = False
        Me.List38.BackColor = System.Drawing.SystemColors.Window
        Me.List38.Cursor = System.Windows.Forms.Cursors.Default
        Me.List38.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List38.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List38.ItemHeight = 16
        Me.List38.Location = New System.Drawing.Point(368, 41)
        Me.List38.Name = "List38"
        Me.List38.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List38.Size = New System.Drawing.Size(69, 84)
        Me.List38.TabIndex = 103
        Me.List38.TabStop = False
        Me.List40.BackColor = System.Drawing.SystemColors.Window
        Me.List40.Cursor = System.Windows.Forms.Cursors.Default
        Me.List40.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List40.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List40.ItemHeight = 16
        Me.List40.Location = New System.Drawing.Point(505, 41)
        Me.List40.Name = "List40"
        Me.List40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List40.Size = New System.Drawing.Size(52, 84)
        Me.List40.TabIndex = 101
        Me.List40.TabStop = False
        Me.txtSalesManCode.AcceptsReturn = True
        Me.txtSalesManCode.BackColor = System.Drawing.Color.White
        Me.txtSalesManCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSalesManCode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSalesManCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSalesManCode.Location = New System.Drawing.Point(705, 242)
        Me.txtSalesManCode.MaxLength = 0
        Me.txtSalesManCode.Name = "txtSalesManCode"
        Me.txtSalesManCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSalesManCode.Size = New System.Drawing.Size(69, 22)
        Me.txtSalesManCode.TabIndex = 235
        Me.txtSalesManCode.Visible = False
        Me.lstSalesMan.BackColor = System.Drawing.SystemColors.Window
        Me.lstSalesMan.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstSalesMan.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstSalesMan.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstSalesMan.ItemHeight = 16
        Me.lstSalesMan.Items.AddRange(New Object() {"lstSalesMan"})
        Me.lstSalesMan.Location = New System.Drawing.Point(363, 171)
        Me.lstSalesMan.Name = "lstSalesMan"
        Me.lstSalesMan.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstSalesMan.Size = New System.Drawing.Size(131, 68)
        Me.lstSalesMan.TabIndex = 233
        Me.lstSalesMan.TabStop = False
        Me.List30.BackColor = System.Drawing.SystemColors.Window
        Me.List30.Cursor = System.Windows.Forms.Cursors.Default
        Me.List30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List30.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List30.ItemHeight = 16
        Me.List30.Location = New System.Drawing.Point(72, 170)
        Me.List30.Name = "List30"
        Me.List30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List30.Size = New System.Drawing.Size(61, 68)
        Me.List30.TabIndex = 184
        Me.List30.TabStop = False
        Me.MaskEdBox1.AllowPromptAsInput = False
        Me.MaskEdBox1.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskEdBox1.Location = New System.Drawing.Point(71, 146)
        Me.MaskEdBox1.Mask = "##/####"
        Me.MaskEdBox1.Name = "MaskEdBox1"
        Me.MaskEdBox1.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.MaskEdBox1.Size = New System.Drawing.Size(60, 21)
        Me.MaskEdBox1.TabIndex = 115
        Me.List21.BackColor = System.Drawing.SystemColors.Window
        Me.List21.Cursor = System.Windows.Forms.Cursors.Default
        Me.List21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List21.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List21.ItemHeight = 16
        Me.List21.Location = New System.Drawing.Point(307, 171)
        Me.List21.Name = "List21"
        Me.List21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List21.Size = New System.Drawing.Size(54, 68)
        Me.List21.TabIndex = 175
        Me.List21.TabStop = False
        Me.List24.BackColor = System.Drawing.SystemColors.Window
        Me.List24.Cursor = System.Windows.Forms.Cursors.Default
        Me.List24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List24.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List24.ItemHeight = 16
        Me.List24.Location = New System.Drawing.Point(216, 170)
        Me.List24.Name = "List24"
        Me.List24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List24.Size = New System.Drawing.Size(89, 68)
        Me.List24.TabIndex = 140
        Me.List24.TabStop = False
        Me.List25.BackColor = System.Drawing.SystemColors.Window
        Me.List25.Cursor = System.Windows.Forms.Cursors.Default
        Me.List25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List25.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List25.ItemHeight = 16
        Me.List25.Location = New System.Drawing.Point(136, 171)
        Me.List25.Name = "List25"
        Me.List25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List25.Size = New System.Drawing.Size(77, 68)
        Me.List25.TabIndex = 138
        Me.List25.TabStop = False
        Me.List27.BackColor = System.Drawing.SystemColors.Window
        Me.List27.Cursor = System.Windows.Forms.Cursors.Default
        Me.List27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List27.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List27.ItemHeight = 16
        Me.List27.Location = New System.Drawing.Point(547, 170)
        Me.List27.Name = "List27"
        Me.List27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List27.Size = New System.Drawing.Size(47, 68)
        Me.List27.TabIndex = 136
        Me.List27.TabStop = False
        Me.List27.Visible = False
        Me.List29.BackColor = System.Drawing.SystemColors.Window
        Me.List29.Cursor = System.Windows.Forms.Cursors.Default
        Me.List29.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List29.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List29.ItemHeight = 16
        Me.List29.Location = New System.Drawing.Point(548, 170)
        Me.List29.Name = "List29"
        Me.List29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List29.Size = New System.Drawing.Size(49, 68)
        Me.List29.TabIndex = 133
        Me.List29.TabStop = False
        Me.List29.Visible = False
        Me.List33.BackColor = System.Drawing.SystemColors.Window
        Me.List33.Cursor = System.Windows.Forms.Cursors.Default
        Me.List33.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List33.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List33.ItemHeight = 16
        Me.List33.Location = New System.Drawing.Point(8, 170)
        Me.List33.Name = "List33"
        Me.List33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List33.Size = New System.Drawing.Size(60, 68)
        Me.List33.TabIndex = 129
        Me.List33.TabStop = False
        Me.List39.BackColor = System.Drawing.SystemColors.Window
        Me.List39.Cursor = System.Windows.Forms.Cursors.Default
        Me.List39.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List39.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List39.ItemHeight = 14
        Me.List39.Location = New System.Drawing.Point(547, 170)
        Me.List39.Name = "List39"
        Me.List39.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List39.Size = New System.Drawing.Size(49, 60)
        Me.List39.TabIndex = 102
        Me.List39.TabStop = False
        Me.List39.Visible = False
        Me._Label64_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label64_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label64_3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label64_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label64.SetIndex(Me._Label64_3, CType(3, Short))
        Me._Label64_3.Location = New System.Drawing.Point(599, 208)
        Me._Label64_3.Name = "_Label64_3"
        Me._Label64_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label64_3.Size = New System.Drawing.Size(95, 19)
        Me._Label64_3.TabIndex = 238
        Me._Label64_3.Text = "Credit Amount"
        Me._Label64_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label64_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label64_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label64_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label64.SetIndex(Me._Label64_2, CType(2, Short))
        Me._Label64_2.Location = New System.Drawing.Point(599, 185)
        Me._Label64_2.Name = "_Label64_2"
        Me._Label64_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label64_2.Size = New System.Drawing.Size(95, 19)
        Me._Label64_2.TabIndex = 237
        Me._Label64_2.Text = "Prod. Discount"
        Me._Label64_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label64_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label64_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label64_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label64.SetIndex(Me._Label64_1, CType(1, Short))
        Me._Label64_1.Location = New System.Drawing.Point(599, 160)
        Me._Label64_1.Name = "_Label64_1"
        Me._Label64_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label64_1.Size = New System.Drawing.Size(93, 21)
        Me._Label64_1.TabIndex = 236
        Me._Label64_1.Text = "Prod. Tax"
        Me._Label32_11.AutoSize = True
        Me._Label32_11.BackColor = System.Drawing.Color.Transparent
        Me._Label32_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label32_11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label32_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label32.SetIndex(Me._Label32_11, CType(11, Short))
        Me._Label32_11.Location = New System.Drawing.Point(711, 0)
        Me._Label32_11.Name = "_Label32_11"
        Me._Label32_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label32_11.Size = New System.Drawing.Size(57, 16)
        Me._Label32_11.TabIndex = 229
        Me._Label32_11.Text = "Amount"
        Me._Label32_9.AutoSize = True
        Me._Label32_9.BackColor = System.Drawing.Color.Transparent
        Me._Label32_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label32_9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label32_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label32.SetIndex(Me._Label32_9, CType(9, Short))
        Me._Label32_9.Location = New System.Drawing.Point(669, 0)
        Me._Label32_9.Name = "_Label32_9"
        Me._Label32_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label32_9.Size = New System.Drawing.Size(37, 16)
        Me._Label32_9.TabIndex = 228
        Me._Label32_9.Text = "Dis%"
        Me._Label32_8.AutoSize = True
        Me._Label32_8.BackColor = System.Drawing.Color.Transparent
        Me._Label32_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label32_8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label32_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label32.SetIndex(Me._Label32_8, CType(8, Short))
        Me._Label32_8.Location = New System.Drawing.Point(611, 0)
        Me._Label32_8.Name = "_Label32_8"
        Me._Label32_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label32_8.Size = New System.Drawing.Size(63, 16)
        Me._Label32_8.TabIndex = 227
        Me._Label32_8.Text = "Cur Rate"
        Me._Label32_7.AutoSize = True
        Me._Label32_7.BackColor = System.Drawing.Color.Transparent
        Me._Label32_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label32_7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label32_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label32.SetIndex(Me._Label32_7, CType(7, Short))
        Me._Label32_7.Location = New System.Drawing.Point(555, 0)
        Me._Label32_7.Name = "_Label32_7"
        Me._Label32_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label32_7.Size = New System.Drawing.Size(60, 16)
        Me._Label32_7.TabIndex = 226
        Me._Label32_7.Text = "Scheme"
        Me._Label32_6.AutoSize = True
        Me._Label32_6.BackColor = System.Drawing.Color.Transparent
        Me._Label32_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label32_6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label32_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label32.SetIndex(Me._Label32_6, CType(6, Short))
        Me._Label32_6.Location = New System.Drawing.Point(504, 0)
        Me._Label32_6.Name = "_Label32_6"
        Me._Label32_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label32_6.Size = New System.Drawing.Size(37, 16)
        Me._Label32_6.TabIndex = 225
        Me._Label32_6.Text = "Free"
        Me._Label32_4.AutoSize = True
        Me._Label32_4.BackColor = System.Drawing.Color.Transparent
        Me._Label32_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label32_4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label32_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label32.SetIndex(Me._Label32_4, CType(4, Short))
        Me._Label32_4.Location = New System.Drawing.Point(443, 0)
        Me._Label32_4.Name = "_Label32_4"
        Me._Label32_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label32_4.Size = New System.Drawing.Size(29, 16)
        Me._Label32_4.TabIndex = 224
        Me._Label32_4.Text = "Qty"
        Me._Label32_3.AutoSize = True
        Me._Label32_3.BackColor = System.Drawing.Color.Transparent
        Me._Label32_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label32_3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label32_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label32.SetIndex(Me._Label32_3, CType(3, Short))
        Me._Label32_3.Location = New System.Drawing.Point(374, 0)
        Me._Label32_3.Name = "_Label32_3"
        Me._Label32_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label32_3.Size = New System.Drawing.Size(37, 16)
        Me._Label32_3.TabIndex = 223
        Me._Label32_3.Text = "MRP"
        Me._Label32_2.AutoSize = True
        Me._Label32_2.BackColor = System.Drawing.Color.Transparent
        Me._Label32_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label32_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label32_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label32.SetIndex(Me._Label32_2, CType(2, Short))
        Me._Label32_2.Location = New System.Drawing.Point(289, 0)
        Me._Label32_2.Name = "_Label32_2"
        Me._Label32_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label32_2.Size = New System.Drawing.Size(65, 16)
        Me._Label32_2.TabIndex = 222
        Me._Label32_2.Text = "Batch No"
        Me._Label32_1.AutoSize = True
        Me._Label32_1.BackColor = System.Drawing.Color.Transparent
        Me._Label32_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label32_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label32_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label32.SetIndex(Me._Label32_1, CType(1, Short))
        Me._Label32_1.Location = New System.Drawing.Point(90, 0)
        Me._Label32_1.Name = "_Label32_1"
        Me._Label32_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label32_1.Size = New System.Drawing.Size(79, 16)
        Me._Label32_1.TabIndex = 221
        Me._Label32_1.Text = "Description"
        Me._Label32_0.AutoSize = True
        Me._Label32_0.BackColor = System.Drawing.Color.Transparent
        Me._Label32_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label32_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label32_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label32.SetIndex(Me._Label32_0, CType(0, Short))
        Me._Label32_0.Location = New System.Drawing.Point(6, 0)
        Me._Label32_0.Name = "_Label32_0"
        Me._Label32_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label32_0.Size = New System.Drawing.Size(81, 16)
        Me._Label32_0.TabIndex = 220
        Me._Label32_0.Text = "Prod Status"
        Me.Label57.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label57.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label57.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label57.Location = New System.Drawing.Point(288, 15)
        Me.Label57.Name = "Label57"
        Me.Label57.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label57.Size = New System.Drawing.Size(73, 16)
        Me.Label57.TabIndex = 146
        Me.Label57.Text = "Batch No."
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label68.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label68.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label68.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label68.Location = New System.Drawing.Point(133, 253)
        Me.Label68.Name = "Label68"
        Me.Label68.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label68.Size = New System.Drawing.Size(81, 19)
        Me.Label68.TabIndex = 144
        Me.Label68.Text = "No. Of Items"
        Me.Label56.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label56.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label56.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label56.Location = New System.Drawing.Point(7, 252)
        Me.Label56.Name = "Label56"
        Me.Label56.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label56.Size = New System.Drawing.Size(56, 19)
        Me.Label56.TabIndex = 142
        Me.Label56.Text = "Packing"
        Me.Grid2.DataSource = Nothing
        Me.Grid2.Location = New System.Drawing.Point(10, 41)
        Me.Grid2.Name = "Grid2"
        Me.Grid2.OcxState = CType(resources.GetObject("Grid2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.Grid2.Size = New System.Drawing.Size(765, 86)
        Me.Grid2.TabIndex = 100
        Me.Grid2.Visible = False
        Me.MSHFlexGrid2.DataSource = Nothing
        Me.MSHFlexGrid2.Location = New System.Drawing.Point(10, 40)
        Me.MSHFlexGrid2.Name = "MSHFlexGrid2"
        Me.MSHFlexGrid2.OcxState = CType(resources.GetObject("MSHFlexGrid2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid2.Size = New System.Drawing.Size(765, asToutPatientLayoutDelta)
        Me.MSHFlexGrid2.TabIndex = 99
        Me.MSHFlexGrid2.Visible = False
        Me.Frame6.Controls.Add(Me.btnViewCurrencyBox)
        Me.Frame6.Controls.Add(Me.Command17)
        Me.Frame6.Controls.Add(Me.Command18)
        Me.Frame6.Controls.Add(Me.Command5)
        Me.Frame6.Controls.Add(Me.Command3)
        Me.Frame6.Controls.Add(Me.Command4)
        Me.Frame6.Controls.Add(Me.Command2)
        Me.Frame6.Controls.Add(Me._Shape3_8)
        Me.Frame6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame6.Location = New System.Drawing.Point(500, 502)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(283, 69)
        Me.Frame6.TabIndex = 7
        Me._Shape3_8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Shape3_8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Shape3_8.CausesValidation = False
        Me.Shape3.SetIndex(Me._Shape3_8, CType(8, Short))
        Me._Shape3_8.Location = New System.Drawing.Point(3, 0)
        Me._Shape3_8.Name = "_Shape3_8"
        Me._Shape3_8.Size = New System.Drawing.Size(278, 66)
        Me._Shape3_8.TabIndex = 3
        Me.Timer1.Interval = 500
        Me.Frame5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame5.CausesValidation = False
        Me.Frame5.Controls.Add(Me.PmsUCMultiUnit1)
        Me.Frame5.Controls.Add(Me.Label26)
        Me.Frame5.Controls.Add(Me.PmsUCPatient1)
        Me.Frame5.Controls.Add(Me.txtMobileNo)
        Me.Frame5.Controls.Add(Me.Label25)
        Me.Frame5.Controls.Add(Me.Label21)
        Me.Frame5.Controls.Add(Me.txtStripBoxLocation)
        Me.Frame5.Controls.Add(Me.Label300)
        Me.Frame5.Controls.Add(Me.Command19)
        Me.Frame5.Controls.Add(Me.pnlMultiDisc)
        Me.Frame5.Controls.Add(Me.Panel2)
        Me.Frame5.Controls.Add(Me.Text15)
        Me.Frame5.Controls.Add(Me._txtCommon_4)
        Me.Frame5.Controls.Add(Me._Label3_27)
        Me.Frame5.Controls.Add(Me._txtCommon_5)
        Me.Frame5.Controls.Add(Me.Command21)
        Me.Frame5.Controls.Add(Me._LabelShow_39)
        Me.Frame5.Controls.Add(Me._Label3_13)
        Me.Frame5.Controls.Add(Me._Label3_7)
        Me.Frame5.Controls.Add(Me.txtSalePlan)
        Me.Frame5.Controls.Add(Me._Label3_6)
        Me.Frame5.Controls.Add(Me.Text3)
        Me.Frame5.Controls.Add(Me.Command8)
        Me.Frame5.Controls.Add(Me.Label27)
        Me.Frame5.Controls.Add(Me._Label3_14)
        Me.Frame5.Controls.Add(Me.Command7)
        Me.Frame5.Controls.Add(Me._Label3_0)
        Me.Frame5.Controls.Add(Me.Text28)
        Me.Frame5.Controls.Add(Me.TextParty)
        Me.Frame5.Controls.Add(Me._Label3_5)
        Me.Frame5.Controls.Add(Me.Combo25)
        Me.Frame5.Controls.Add(Me.Label65)
        Me.Frame5.Controls.Add(Me.Text99)
        Me.Frame5.Controls.Add(Me.Text57)
        Me.Frame5.Controls.Add(Me.Label12)
        Me.Frame5.Controls.Add(Me.Text2)
        Me.Frame5.Controls.Add(Me.Combo17)
        Me.Frame5.Controls.Add(Me.Label6)
        Me.Frame5.Controls.Add(Me.Text42)
        Me.Frame5.Controls.Add(Me._Label3_2)
        Me.Frame5.Controls.Add(Me.Label5)
        Me.Frame5.Controls.Add(Me.Text41)
        Me.Frame5.Controls.Add(Me.Label2)
        Me.Frame5.Controls.Add(Me.Combo7)
        Me.Frame5.Controls.Add(Me.Panel1)
        Me.Frame5.Controls.Add(Me.Text21)
        Me.Frame5.Controls.Add(Me._Label3_4)
        Me.Frame5.Controls.Add(Me.txttoutrate1)
        Me.Frame5.Controls.Add(Me._Label3_3)
        Me.Frame5.Controls.Add(Me.Label7)
        Me.Frame5.Controls.Add(Me.Text18)
        Me.Frame5.Controls.Add(Me.Label14)
        Me.Frame5.Controls.Add(Me.txtBatchToPrint2)
        Me.Frame5.Controls.Add(Me.Label51)
        Me.Frame5.Controls.Add(Me.txtRefundAmount)
        Me.Frame5.Controls.Add(Me.Label50)
        Me.Frame5.Controls.Add(Me.Text14)
        Me.Frame5.Controls.Add(Me.Label44)
        Me.Frame5.Controls.Add(Me.Text56)
        Me.Frame5.Controls.Add(Me.Text222)
        Me.Frame5.Controls.Add(Me.Text37)
        Me.Frame5.Controls.Add(Me.Text225)
        Me.Frame5.Controls.Add(Me.Combo9)
        Me.Frame5.Controls.Add(Me.Text223)
        Me.Frame5.Controls.Add(Me._LabelShow_20)
        Me.Frame5.Controls.Add(Me.txtExcise)
        Me.Frame5.Controls.Add(Me._Label3_8)
        Me.Frame5.Controls.Add(Me._Label3_26)
        Me.Frame5.Controls.Add(Me.txtDisAmt)
        Me.Frame5.Controls.Add(Me.txtRsQty)
        Me.Frame5.Controls.Add(Me.Command20)
        Me.Frame5.Controls.Add(Me.FText)
        Me.Frame5.Controls.Add(Me.ListPrddetail)
        Me.Frame5.Controls.Add(Me.Label11)
        Me.Frame5.Controls.Add(Me.Frame8)
        Me.Frame5.Controls.Add(Me.Label1)
        Me.Frame5.Controls.Add(Me.Command6)
        Me.Frame5.Controls.Add(Me.Text34)
        Me.Frame5.Controls.Add(Me.Text27)
        Me.Frame5.Controls.Add(Me.Check9)
        Me.Frame5.Controls.Add(Me.Check8)
        Me.Frame5.Controls.Add(Me.Text70)
        Me.Frame5.Controls.Add(Me.TextPrd)
        Me.Frame5.Controls.Add(Me.List43)
        Me.Frame5.Controls.Add(Me.Text55)
        Me.Frame5.Controls.Add(Me.Text54)
        Me.Frame5.Controls.Add(Me.Combo15)
        Me.Frame5.Controls.Add(Me.Text52)
        Me.Frame5.Controls.Add(Me.Text51)
        Me.Frame5.Controls.Add(Me.Text1)
        Me.Frame5.Controls.Add(Me.Text10)
        Me.Frame5.Controls.Add(Me.Text11)
        Me.Frame5.Controls.Add(Me.Text31)
        Me.Frame5.Controls.Add(Me.Text4)
        Me.Frame5.Controls.Add(Me.Text40)
        Me.Frame5.Controls.Add(Me.Text12)
        Me.Frame5.Controls.Add(Me.Text20)
        Me.Frame5.Controls.Add(Me.Text9)
        Me.Frame5.Controls.Add(Me.Text35)
        Me.Frame5.Controls.Add(Me.Combo10)
        Me.Frame5.Controls.Add(Me.Text33)
        Me.Frame5.Controls.Add(Me.Text32)
        Me.Frame5.Controls.Add(Me.Text45)
        Me.Frame5.Controls.Add(Me.Text8)
        Me.Frame5.Controls.Add(Me.Text43)
        Me.Frame5.Controls.Add(Me.Text19)
        Me.Frame5.Controls.Add(Me.Text13)
        Me.Frame5.Controls.Add(Me.Text23)
        Me.Frame5.Controls.Add(Me.Command1)
        Me.Frame5.Controls.Add(Me.ListGrid)
        Me.Frame5.Controls.Add(Me.MaskEdBox2)
        Me.Frame5.Controls.Add(Me.txtFalseFocus)
        Me.Frame5.Controls.Add(Me.Text224)
        Me.Frame5.Controls.Add(Me._Label29_7)
        Me.Frame5.Controls.Add(Me._Label29_4)
        Me.Frame5.Controls.Add(Me._Label29_3)
        Me.Frame5.Controls.Add(Me.Label9)
        Me.Frame5.Controls.Add(Me._Label3_23)
        Me.Frame5.Controls.Add(Me._Label3_22)
        Me.Frame5.Controls.Add(Me._Label3_21)
        Me.Frame5.Controls.Add(Me._Label3_20)
        Me.Frame5.Controls.Add(Me._Shape3_6)
        Me.Frame5.Controls.Add(Me._Label3_19)
        Me.Frame5.Controls.Add(Me._Label3_18)
        Me.Frame5.Controls.Add(Me._Label3_17)
        Me.Frame5.Controls.Add(Me._Label3_16)
        Me.Frame5.Controls.Add(Me._Label3_15)
        Me.Frame5.Controls.Add(Me.lblExcise)
        Me.Frame5.Controls.Add(Me.Label31)
        Me.Frame5.Controls.Add(Me.Label24)
        Me.Frame5.Controls.Add(Me.Label36)
        Me.Frame5.Controls.Add(Me.Label53)
        Me.Frame5.Controls.Add(Me.Label10)
        Me.Frame5.Controls.Add(Me.Label16)
        Me.Frame5.Controls.Add(Me.Label28)
        Me.Frame5.Controls.Add(Me.Label18)
        Me.Frame5.Controls.Add(Me.Label94)
        Me.Frame5.Controls.Add(Me.Label46)
        Me.Frame5.Controls.Add(Me.Label47)
        Me.Frame5.Controls.Add(Me.Label8)
        Me.Frame5.Controls.Add(Me.Label23)
        Me.Frame5.Controls.Add(Me.Label37)
        Me.Frame5.Controls.Add(Me.Label38)
        Me.Frame5.Controls.Add(Me.Label39)
        Me.Frame5.Controls.Add(Me.Label54)
        Me.Frame5.Controls.Add(Me.Label17)
        Me.Frame5.Controls.Add(Me.Label15)
        Me.Frame5.Controls.Add(Me.Label13)
        Me.Frame5.Controls.Add(Me._Shape3_11)
        Me.Frame5.Controls.Add(Me.Grid1)
        Me.Frame5.Controls.Add(Me._Shape3_12)
        Me.Frame5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame5.Location = New System.Drawing.Point(1, asToutPatientLayoutDelta)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(780, 470)
        Me.Frame5.TabIndex = 2
        Me.Frame5.Text = "Product Inf."
        Me.PmsUCMultiUnit1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PmsUCMultiUnit1.Location = New System.Drawing.Point(255, 9)
        Me.PmsUCMultiUnit1.Name = "PmsUCMultiUnit1"
        Me.PmsUCMultiUnit1.Size = New System.Drawing.Size(81, 171)
        Me.PmsUCMultiUnit1.TabIndex = asToutPatientLayoutDelta
        Me.PmsUCMultiUnit1.Visible = False
        Me.PmsUCPatient1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PmsUCPatient1.Location = New System.Drawing.Point(11, asToutPatientRowTop)
        Me.PmsUCPatient1.Name = "PmsUCPatient1"
        Me.PmsUCPatient1.Size = New System.Drawing.Size(639, asToutPatientRowHeight)
        Me.PmsUCPatient1.TabIndex = 8
        Me.PmsUCPatient1.Visible = False
        Me.txtMobileNo.AcceptsReturn = True
        Me.txtMobileNo.BackColor = System.Drawing.SystemColors.Window
        Me.txtMobileNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMobileNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMobileNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMobileNo.Location = New System.Drawing.Point(363, 46)
        Me.txtMobileNo.MaxLength = 50
        Me.txtMobileNo.Name = "txtMobileNo"
        Me.txtMobileNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMobileNo.Size = New System.Drawing.Size(151, 22)
        Me.txtMobileNo.TabIndex = 7
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label25.Location = New System.Drawing.Point(292, 51)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(51, 16)
        Me.Label25.TabIndex = 3903
        Me.Label25.Text = "Mobile"
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label21.Location = New System.Drawing.Point(3, 71)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(61, 16)
        Me.Label21.TabIndex = 3902
        Me.Label21.Text = "DL. No 1"
        Me.Label300.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label300.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label300.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label300.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label300.Location = New System.Drawing.Point(418, 164)
        Me.Label300.Name = "Label300"
        Me.Label300.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label300.Size = New System.Drawing.Size(65, 16)
        Me.Label300.TabIndex = 271
        Me.Label300.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.pnlMultiDisc.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlMultiDisc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMultiDisc.Controls.Add(Me._LabelShow_44)
        Me.pnlMultiDisc.Controls.Add(Me._txtDiscCommon_4)
        Me.pnlMultiDisc.Controls.Add(Me.txtDiscCode)
        Me.pnlMultiDisc.Controls.Add(Me.pnlDiscConv)
        Me.pnlMultiDisc.Controls.Add(Me._txtDiscCommon_5)
        Me.pnlMultiDisc.Controls.Add(Me._LabelShow_45)
        Me.pnlMultiDisc.Controls.Add(Me._txtDiscCommon_6)
        Me.pnlMultiDisc.Controls.Add(Me._LabelShow_48)
        Me.pnlMultiDisc.Controls.Add(Me._txtDiscCommon_7)
        Me.pnlMultiDisc.Controls.Add(Me._LabelShow_47)
        Me.pnlMultiDisc.Controls.Add(Me._LabelShow_46)
        Me.pnlMultiDisc.Location = New System.Drawing.Point(567, 101)
        Me.pnlMultiDisc.Name = "pnlMultiDisc"
        Me.pnlMultiDisc.Size = New System.Drawing.Size(200, 82)
        Me.pnlMultiDisc.TabIndex = 35
        Me.pnlMultiDisc.Visible = False
        Me._txtDiscCommon_4.AcceptsReturn = True
        Me._txtDiscCommon_4.AccessibleDescription = "Calculation on BASE RATE"
        Me._txtDiscCommon_4.BackColor = System.Drawing.SystemColors.Window
        Me._txtDiscCommon_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtDiscCommon_4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtDiscCommon_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtDiscCommon_4.Location = New System.Drawing.Point(1, 1)
        Me._txtDiscCommon_4.MaxLength = 7
        Me._txtDiscCommon_4.Name = "_txtDiscCommon_4"
        Me._txtDiscCommon_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtDiscCommon_4.Size = New System.Drawing.Size(38, 22)
        Me._txtDiscCommon_4.TabIndex = 38
        Me._txtDiscCommon_4.TabStop = False
    End Sub
#End Region
End Class
