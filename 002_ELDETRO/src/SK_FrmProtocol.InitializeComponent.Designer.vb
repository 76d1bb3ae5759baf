Partial Friend Class SK_FrmProtocol
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Text6 = New System.Windows.Forms.TextBox()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me.Text7 = New System.Windows.Forms.TextBox()
        Me.Command4 = New System.Windows.Forms.Label()
        Me.dgIn = New System.Windows.Forms.DataGridView()
        Me.txtInProduct = New System.Windows.Forms.TextBox()
        Me.Text8 = New System.Windows.Forms.TextBox()
        Me.Text11 = New System.Windows.Forms.TextBox()
        Me.Text9 = New System.Windows.Forms.TextBox()
        Me.Command5 = New System.Windows.Forms.Label()
        Me.dgOut = New System.Windows.Forms.DataGridView()
        Me.txtoutproduct = New System.Windows.Forms.TextBox()
        Me.Text15 = New System.Windows.Forms.TextBox()
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.Text14 = New System.Windows.Forms.TextBox()
        Me.Text21 = New System.Windows.Forms.TextBox()
        Me.Command7 = New System.Windows.Forms.Label()
        Me.dgPcd = New System.Windows.Forms.DataGridView()
        Me.Txtpcd = New System.Windows.Forms.TextBox()
        Me.txtPcbTotal = New System.Windows.Forms.TextBox()
        Me.txtlbl29 = New System.Windows.Forms.TextBox()
        Me.Text16 = New System.Windows.Forms.TextBox()
        Me.Text18 = New System.Windows.Forms.TextBox()
        Me.Text17 = New System.Windows.Forms.TextBox()
        Me.Command8 = New System.Windows.Forms.Label()
        Me.dgMfg = New System.Windows.Forms.DataGridView()
        Me.txtmfgItems = New System.Windows.Forms.TextBox()
        Me.txtmfgtotal = New System.Windows.Forms.TextBox()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Text19 = New System.Windows.Forms.TextBox()
        Me.Text12 = New System.Windows.Forms.TextBox()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.btnProdCostdetails = New System.Windows.Forms.Button()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Frame7 = New System.Windows.Forms.GroupBox()
        Me.MSHFlexGrid3 = New System.Windows.Forms.PictureBox()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgIn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgOut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgPcd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgMfg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexGrid3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame7.SuspendLayout()
        Me.SuspendLayout()
        Me.Label9.Location = New System.Drawing.Point(12, 15)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 20)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "S.No."
        Me.Text1.Location = New System.Drawing.Point(75, 12)
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(70, 22)
        Me.Text1.TabIndex = 1
        Me.Label11.Location = New System.Drawing.Point(160, 15)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(100, 20)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "Protocol Name"
        Me.Text2.Location = New System.Drawing.Point(265, 12)
        Me.Text2.Name = "Text2"
        Me.Text2.Size = New System.Drawing.Size(350, 22)
        Me.Text2.TabIndex = 3
        Me.Label19.Location = New System.Drawing.Point(12, 45)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(100, 20)
        Me.Label19.TabIndex = 4
        Me.Label19.Text = "Batch Size (Lt)"
        Me.Text4.Location = New System.Drawing.Point(115, 42)
        Me.Text4.Name = "Text4"
        Me.Text4.Size = New System.Drawing.Size(90, 22)
        Me.Text4.TabIndex = 5
        Me.Label22.Location = New System.Drawing.Point(220, 45)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(110, 20)
        Me.Label22.TabIndex = 6
        Me.Label22.Text = "Batch Size (Unit)"
        Me.Text3.Location = New System.Drawing.Point(335, 42)
        Me.Text3.Name = "Text3"
        Me.Text3.Size = New System.Drawing.Size(90, 22)
        Me.Text3.TabIndex = 7
        Me.Label24.Location = New System.Drawing.Point(440, 45)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(115, 20)
        Me.Label24.TabIndex = 8
        Me.Label24.Text = "Conv. Charge/Unit"
        Me.Text5.Location = New System.Drawing.Point(560, 42)
        Me.Text5.Name = "Text5"
        Me.Text5.Size = New System.Drawing.Size(90, 22)
        Me.Text5.TabIndex = 9
        Me.Label15.Location = New System.Drawing.Point(12, 72)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(990, 20)
        Me.Label15.TabIndex = 10
        Me.Label15.Text = ""
        Me.Text6.Location = New System.Drawing.Point(12, 100)
        Me.Text6.Name = "Text6"
        Me.Text6.Size = New System.Drawing.Size(145, 22)
        Me.Text6.TabIndex = 11
        Me.Text10.Location = New System.Drawing.Point(157, 100)
        Me.Text10.Name = "Text10"
        Me.Text10.Size = New System.Drawing.Size(145, 22)
        Me.Text10.TabIndex = 12
        Me.Text10.TabStop = False
        Me.Text7.Location = New System.Drawing.Point(302, 100)
        Me.Text7.Name = "Text7"
        Me.Text7.Size = New System.Drawing.Size(145, 22)
        Me.Text7.TabIndex = 13
        Me.Command4.Location = New System.Drawing.Point(452, 100)
        Me.Command4.Name = "Command4"
        Me.Command4.Size = New System.Drawing.Size(48, 21)
        Me.Command4.TabIndex = 14
        Me.Command4.Text = "OK"
        Me.Command4.BackColor = System.Drawing.Color.Lime
        Me.Command4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Command4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.dgIn.Location = New System.Drawing.Point(12, 125)
        Me.dgIn.Name = "dgIn"
        Me.dgIn.Size = New System.Drawing.Size(435, 170)
        Me.dgIn.TabIndex = 15
        Me.dgIn.AllowUserToAddRows = False
        Me.dgIn.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgIn.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3})
        Me.dgIn.ReadOnly = True
        Me.dgIn.RowHeadersVisible = False
        Me.dgIn.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Column1.HeaderText = "IN PRODUCT"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column2.HeaderText = "P.NO"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column3.HeaderText = "QUANTITY"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.txtInProduct.Location = New System.Drawing.Point(12, 298)
        Me.txtInProduct.Name = "txtInProduct"
        Me.txtInProduct.Size = New System.Drawing.Size(145, 22)
        Me.txtInProduct.TabIndex = 16
        Me.txtInProduct.TabStop = False
        Me.Text8.Location = New System.Drawing.Point(510, 100)
        Me.Text8.Name = "Text8"
        Me.Text8.Size = New System.Drawing.Size(145, 22)
        Me.Text8.TabIndex = 17
        Me.Text11.Location = New System.Drawing.Point(655, 100)
        Me.Text11.Name = "Text11"
        Me.Text11.Size = New System.Drawing.Size(145, 22)
        Me.Text11.TabIndex = 18
        Me.Text11.TabStop = False
        Me.Text9.Location = New System.Drawing.Point(800, 100)
        Me.Text9.Name = "Text9"
        Me.Text9.Size = New System.Drawing.Size(145, 22)
        Me.Text9.TabIndex = 19
        Me.Command5.Location = New System.Drawing.Point(950, 100)
        Me.Command5.Name = "Command5"
        Me.Command5.Size = New System.Drawing.Size(52, 21)
        Me.Command5.TabIndex = 20
        Me.Command5.Text = "OK"
        Me.Command5.BackColor = System.Drawing.Color.Lime
        Me.Command5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Command5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.dgOut.Location = New System.Drawing.Point(510, 125)
        Me.dgOut.Name = "dgOut"
        Me.dgOut.Size = New System.Drawing.Size(435, 170)
        Me.dgOut.TabIndex = 21
        Me.dgOut.AllowUserToAddRows = False
        Me.dgOut.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgOut.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3})
        Me.dgOut.ReadOnly = True
        Me.dgOut.RowHeadersVisible = False
        Me.dgOut.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridViewTextBoxColumn1.HeaderText = "OUT PRODUCT"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.HeaderText = "P.NO"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.HeaderText = "QUANTITY"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.txtoutproduct.Location = New System.Drawing.Point(510, 298)
        Me.txtoutproduct.Name = "txtoutproduct"
        Me.txtoutproduct.Size = New System.Drawing.Size(145, 22)
        Me.txtoutproduct.TabIndex = 22
        Me.txtoutproduct.TabStop = False
        Me.Text15.Location = New System.Drawing.Point(12, 330)
        Me.Text15.Name = "Text15"
        Me.Text15.Size = New System.Drawing.Size(109, 22)
        Me.Text15.TabIndex = 23
        Me.Text13.Location = New System.Drawing.Point(121, 330)
        Me.Text13.Name = "Text13"
        Me.Text13.Size = New System.Drawing.Size(109, 22)
        Me.Text13.TabIndex = 24
        Me.Text13.TabStop = False
        Me.Text14.Location = New System.Drawing.Point(230, 330)
        Me.Text14.Name = "Text14"
        Me.Text14.Size = New System.Drawing.Size(109, 22)
        Me.Text14.TabIndex = 25
        Me.Text21.Location = New System.Drawing.Point(339, 330)
        Me.Text21.Name = "Text21"
        Me.Text21.Size = New System.Drawing.Size(108, 22)
        Me.Text21.TabIndex = 26
        Me.Command7.Location = New System.Drawing.Point(452, 330)
        Me.Command7.Name = "Command7"
        Me.Command7.Size = New System.Drawing.Size(47, 21)
        Me.Command7.TabIndex = 27
        Me.Command7.Text = "OK"
        Me.Command7.BackColor = System.Drawing.Color.Lime
        Me.Command7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Command7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.dgPcd.Location = New System.Drawing.Point(12, 355)
        Me.dgPcd.Name = "dgPcd"
        Me.dgPcd.Size = New System.Drawing.Size(435, 170)
        Me.dgPcd.TabIndex = 28
        Me.dgPcd.AllowUserToAddRows = False
        Me.dgPcd.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgPcd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7})
        Me.dgPcd.ReadOnly = True
        Me.dgPcd.RowHeadersVisible = False
        Me.dgPcd.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridViewTextBoxColumn4.HeaderText = "PRODUCTION CHARGE"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.HeaderText = "NO"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.HeaderText = "AMOUNT"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.HeaderText = "PERCENT"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.Txtpcd.Location = New System.Drawing.Point(12, 528)
        Me.Txtpcd.Name = "Txtpcd"
        Me.Txtpcd.Size = New System.Drawing.Size(109, 22)
        Me.Txtpcd.TabIndex = 29
        Me.Txtpcd.TabStop = False
        Me.txtPcbTotal.Location = New System.Drawing.Point(230, 528)
        Me.txtPcbTotal.Name = "txtPcbTotal"
        Me.txtPcbTotal.Size = New System.Drawing.Size(109, 22)
        Me.txtPcbTotal.TabIndex = 30
        Me.txtPcbTotal.TabStop = False
        Me.txtlbl29.Location = New System.Drawing.Point(339, 528)
        Me.txtlbl29.Name = "txtlbl29"
        Me.txtlbl29.Size = New System.Drawing.Size(108, 22)
        Me.txtlbl29.TabIndex = 31
        Me.txtlbl29.TabStop = False
        Me.Text16.Location = New System.Drawing.Point(510, 330)
        Me.Text16.Name = "Text16"
        Me.Text16.Size = New System.Drawing.Size(145, 22)
        Me.Text16.TabIndex = 32
        Me.Text18.Location = New System.Drawing.Point(655, 330)
        Me.Text18.Name = "Text18"
        Me.Text18.Size = New System.Drawing.Size(145, 22)
        Me.Text18.TabIndex = 33
        Me.Text18.TabStop = False
        Me.Text17.Location = New System.Drawing.Point(800, 330)
        Me.Text17.Name = "Text17"
        Me.Text17.Size = New System.Drawing.Size(145, 22)
        Me.Text17.TabIndex = 34
        Me.Command8.Location = New System.Drawing.Point(950, 330)
        Me.Command8.Name = "Command8"
        Me.Command8.Size = New System.Drawing.Size(51, 21)
        Me.Command8.TabIndex = 35
        Me.Command8.Text = "OK"
        Me.Command8.BackColor = System.Drawing.Color.Lime
        Me.Command8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Command8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.dgMfg.Location = New System.Drawing.Point(510, 355)
        Me.dgMfg.Name = "dgMfg"
        Me.dgMfg.Size = New System.Drawing.Size(435, 170)
        Me.dgMfg.TabIndex = 36
        Me.dgMfg.AllowUserToAddRows = False
        Me.dgMfg.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgMfg.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column4, Me.Column5, Me.DataGridViewTextBoxColumn9})
        Me.dgMfg.ReadOnly = True
        Me.dgMfg.RowHeadersVisible = False
        Me.dgMfg.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Column4.HeaderText = "MFG SECTION"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column5.HeaderText = "NO"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.HeaderText = "VALUE"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.txtmfgItems.Location = New System.Drawing.Point(510, 528)
        Me.txtmfgItems.Name = "txtmfgItems"
        Me.txtmfgItems.Size = New System.Drawing.Size(145, 22)
        Me.txtmfgItems.TabIndex = 37
        Me.txtmfgItems.TabStop = False
        Me.txtmfgtotal.Location = New System.Drawing.Point(800, 528)
        Me.txtmfgtotal.Name = "txtmfgtotal"
        Me.txtmfgtotal.Size = New System.Drawing.Size(145, 22)
        Me.txtmfgtotal.TabIndex = 38
        Me.txtmfgtotal.TabStop = False
        Me.Command2.Location = New System.Drawing.Point(12, 565)
        Me.Command2.Name = "Command2"
        Me.Command2.Size = New System.Drawing.Size(100, 28)
        Me.Command2.TabIndex = 39
        Me.Command2.Text = "&Accept"
        Me.Command2.UseVisualStyleBackColor = True
        Me.Command1.Location = New System.Drawing.Point(120, 565)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(100, 28)
        Me.Command1.TabIndex = 40
        Me.Command1.Text = "D&elete"
        Me.Command1.UseVisualStyleBackColor = True
        Me.Command3.Location = New System.Drawing.Point(228, 565)
        Me.Command3.Name = "Command3"
        Me.Command3.Size = New System.Drawing.Size(100, 28)
        Me.Command3.TabIndex = 41
        Me.Command3.Text = "&Close"
        Me.Command3.UseVisualStyleBackColor = True
        Me.Text19.Location = New System.Drawing.Point(650, 565)
        Me.Text19.Name = "Text19"
        Me.Text19.Size = New System.Drawing.Size(60, 22)
        Me.Text19.TabIndex = 42
        Me.Text19.TabStop = False
        Me.Text19.Visible = False
        Me.Text12.Location = New System.Drawing.Point(650, 565)
        Me.Text12.Name = "Text12"
        Me.Text12.Size = New System.Drawing.Size(60, 22)
        Me.Text12.TabIndex = 43
        Me.Text12.TabStop = False
        Me.Text12.Visible = False
        Me.Check1.Location = New System.Drawing.Point(650, 565)
        Me.Check1.Name = "Check1"
        Me.Check1.Size = New System.Drawing.Size(60, 22)
        Me.Check1.TabIndex = 44
        Me.Check1.Text = ""
        Me.Check1.TabStop = False
        Me.Check1.Visible = False
        Me.btnProdCostdetails.Location = New System.Drawing.Point(650, 565)
        Me.btnProdCostdetails.Name = "btnProdCostdetails"
        Me.btnProdCostdetails.Size = New System.Drawing.Size(100, 28)
        Me.btnProdCostdetails.TabIndex = 45
        Me.btnProdCostdetails.Text = "Prod. Cost Details"
        Me.btnProdCostdetails.UseVisualStyleBackColor = True
        Me.btnProdCostdetails.Visible = False
        Me.Label26.Location = New System.Drawing.Point(650, 565)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(60, 20)
        Me.Label26.TabIndex = 46
        Me.Label26.Text = ""
        Me.Label26.Visible = False
        Me.Frame7.Location = New System.Drawing.Point(250, 125)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Size = New System.Drawing.Size(500, 300)
        Me.Frame7.TabIndex = 47
        Me.Frame7.Text = ""
        Me.Frame7.Visible = False
        Me.MSHFlexGrid3.Location = New System.Drawing.Point(8, 16)
        Me.MSHFlexGrid3.Name = "MSHFlexGrid3"
        Me.MSHFlexGrid3.Size = New System.Drawing.Size(484, 276)
        Me.MSHFlexGrid3.TabIndex = 48
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Text2)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Text4)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Text3)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Text5)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Text6)
        Me.Controls.Add(Me.Text10)
        Me.Controls.Add(Me.Text7)
        Me.Controls.Add(Me.Command4)
        Me.Controls.Add(Me.dgIn)
        Me.Controls.Add(Me.txtInProduct)
        Me.Controls.Add(Me.Text8)
        Me.Controls.Add(Me.Text11)
        Me.Controls.Add(Me.Text9)
        Me.Controls.Add(Me.Command5)
        Me.Controls.Add(Me.dgOut)
        Me.Controls.Add(Me.txtoutproduct)
        Me.Controls.Add(Me.Text15)
        Me.Controls.Add(Me.Text13)
        Me.Controls.Add(Me.Text14)
        Me.Controls.Add(Me.Text21)
        Me.Controls.Add(Me.Command7)
        Me.Controls.Add(Me.dgPcd)
        Me.Controls.Add(Me.Txtpcd)
        Me.Controls.Add(Me.txtPcbTotal)
        Me.Controls.Add(Me.txtlbl29)
        Me.Controls.Add(Me.Text16)
        Me.Controls.Add(Me.Text18)
        Me.Controls.Add(Me.Text17)
        Me.Controls.Add(Me.Command8)
        Me.Controls.Add(Me.dgMfg)
        Me.Controls.Add(Me.txtmfgItems)
        Me.Controls.Add(Me.txtmfgtotal)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.Text19)
        Me.Controls.Add(Me.Text12)
        Me.Controls.Add(Me.Check1)
        Me.Controls.Add(Me.btnProdCostdetails)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Frame7)
        Me.Frame7.Controls.Add(Me.MSHFlexGrid3)
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1015, 605)
        Me.KeyPreview = True
        Me.Name = "SK_FrmProtocol"
        Me.Text = "Protocol"
        CType(Me.dgIn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgOut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgPcd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMfg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame7.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
