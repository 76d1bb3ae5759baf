Partial Class Form16
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form16))
        Me.Command12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command12.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command12.Font = New System.Drawing.Font("Webdings", 9.0!)
        Me.Command12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command12.Location = New System.Drawing.Point(98, 41)
        Me.Command12.Name = "Command12"
        Me.Command12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command12.Size = New System.Drawing.Size(21, 22)
        Me.Command12.TabIndex = 157
        Me.Command12.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command12, "Click Here To Create Group.")
        Me.Command12.UseVisualStyleBackColor = False
        '
        'Label78
        '
        Me.Label78.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label78.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label78.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label78.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label78.Location = New System.Drawing.Point(3, 22)
        Me.Label78.Name = "Label78"
        Me.Label78.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label78.Size = New System.Drawing.Size(45, 16)
        Me.Label78.TabIndex = 155
        Me.Label78.Text = "Group"
        '
        'Label79
        '
        Me.Label79.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label79.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label79.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label79.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label79.Location = New System.Drawing.Point(123, 22)
        Me.Label79.Name = "Label79"
        Me.Label79.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label79.Size = New System.Drawing.Size(54, 16)
        Me.Label79.TabIndex = 154
        Me.Label79.Text = "Product"
        '
        'Label80
        '
        Me.Label80.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label80.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label80.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label80.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label80.Location = New System.Drawing.Point(304, 22)
        Me.Label80.Name = "Label80"
        Me.Label80.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label80.Size = New System.Drawing.Size(31, 16)
        Me.Label80.TabIndex = 153
        Me.Label80.Text = "Tax"
        '
        'Label77
        '
        Me.Label77.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label77.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label77.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label77.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label77.Location = New System.Drawing.Point(-8, -1)
        Me.Label77.Name = "Label77"
        Me.Label77.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Label77.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label77.Size = New System.Drawing.Size(427, 20)
        Me.Label77.TabIndex = 152
        Me.Label77.Text = "Product Wise/Group Wise Tax Plan"
        Me.Label77.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel12
        '
        Me.Panel12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel12.Controls.Add(Me.TxtRate)
        Me.Panel12.Controls.Add(Me.txtcindexparticularR)
        Me.Panel12.Controls.Add(Me.Txtpartyproductno)
        Me.Panel12.Controls.Add(Me.DgPartyWiseProductRate)
        Me.Panel12.Controls.Add(Me.TxtPartyWiseProduct)
        Me.Panel12.Controls.Add(Me.Command9)
        Me.Panel12.Controls.Add(Me.Label75)
        Me.Panel12.Controls.Add(Me.Label76)
        Me.Panel12.Controls.Add(Me.Label74)
        Me.Panel12.Location = New System.Drawing.Point(2, 2)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(400, 158)
        Me.Panel12.TabIndex = 0
        '
        'TxtRate
        '
        Me.TxtRate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRate.Location = New System.Drawing.Point(293, 41)
        Me.TxtRate.Name = "TxtRate"
        Me.TxtRate.Size = New System.Drawing.Size(103, 22)
        Me.TxtRate.TabIndex = 1
        Me.TxtRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TxtRate, "Please Enter Rate.")
        '
        'txtcindexparticularR
        '
        Me.txtcindexparticularR.Location = New System.Drawing.Point(358, 21)
        Me.txtcindexparticularR.Name = "txtcindexparticularR"
        Me.txtcindexparticularR.Size = New System.Drawing.Size(21, 21)
        Me.txtcindexparticularR.TabIndex = 159
        Me.txtcindexparticularR.Visible = False
        '
        'Txtpartyproductno
        '
        Me.Txtpartyproductno.Location = New System.Drawing.Point(130, 18)
        Me.Txtpartyproductno.Name = "Txtpartyproductno"
        Me.Txtpartyproductno.Size = New System.Drawing.Size(37, 21)
        Me.Txtpartyproductno.TabIndex = 158
        Me.Txtpartyproductno.Visible = False
        '
        'DgPartyWiseProductRate
        '
        Me.DgPartyWiseProductRate.AllowUserToAddRows = False
        Me.DgPartyWiseProductRate.BackgroundColor = System.Drawing.Color.White
        Me.DgPartyWiseProductRate.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgPartyWiseProductRate.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ProductName, Me.Txtproductno, Me.Rate})
        Me.DgPartyWiseProductRate.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DgPartyWiseProductRate.Location = New System.Drawing.Point(3, 64)
        Me.DgPartyWiseProductRate.Name = "DgPartyWiseProductRate"
        Me.DgPartyWiseProductRate.RowHeadersVisible = False
        Me.DgPartyWiseProductRate.Size = New System.Drawing.Size(394, 90)
        Me.DgPartyWiseProductRate.TabIndex = 157
        '
        'ProductName
        '
        Me.ProductName.HeaderText = "Product Name"
        Me.ProductName.Name = "ProductName"
        Me.ProductName.Width = 287
        '
        'Txtproductno
        '
        Me.Txtproductno.HeaderText = "productno"
        Me.Txtproductno.Name = "Txtproductno"
        Me.Txtproductno.Visible = False
        Me.Txtproductno.Width = 50
        '
        'Rate
        '
        Me.Rate.HeaderText = "Rate"
        Me.Rate.Name = "Rate"
        '
        'TxtPartyWiseProduct
        '
        Me.TxtPartyWiseProduct.AcceptsReturn = True
        Me.TxtPartyWiseProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtPartyWiseProduct.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPartyWiseProduct.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPartyWiseProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPartyWiseProduct.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPartyWiseProduct.Location = New System.Drawing.Point(3, 41)
        Me.TxtPartyWiseProduct.Name = "TxtPartyWiseProduct"
        Me.TxtPartyWiseProduct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPartyWiseProduct.Size = New System.Drawing.Size(267, 22)
        Me.TxtPartyWiseProduct.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.TxtPartyWiseProduct, "Press Enter/Dubble Click To Select Product.")
        '
        'Command9
        '
        Me.Command9.BackColor = System.Drawing.Color.Lime
        Me.Command9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command9.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command9.Font = New System.Drawing.Font("Webdings", 9.0!)
        Me.Command9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command9.Location = New System.Drawing.Point(271, 41)
        Me.Command9.Name = "Command9"
        Me.Command9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command9.Size = New System.Drawing.Size(21, 22)
        Me.Command9.TabIndex = 155
        Me.Command9.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command9, "Click Here To Create Product.")
        Me.Command9.UseVisualStyleBackColor = False
        '
        'Label75
        '
        Me.Label75.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label75.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label75.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label75.Location = New System.Drawing.Point(297, 22)
        Me.Label75.Name = "Label75"
        Me.Label75.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label75.Size = New System.Drawing.Size(37, 16)
        Me.Label75.TabIndex = 153
        Me.Label75.Text = "Rate"
        '
        'Label76
        '
        Me.Label76.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label76.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label76.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label76.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label76.Location = New System.Drawing.Point(3, 22)
        Me.Label76.Name = "Label76"
        Me.Label76.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label76.Size = New System.Drawing.Size(54, 16)
        Me.Label76.TabIndex = 152
        Me.Label76.Text = "Product"
        '
        'Label74
        '
        Me.Label74.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label74.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label74.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label74.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label74.Location = New System.Drawing.Point(-8, -1)
        Me.Label74.Name = "Label74"
        Me.Label74.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.Label74.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label74.Size = New System.Drawing.Size(428, 20)
        Me.Label74.TabIndex = 151
        Me.Label74.Text = "Party Wise Product Rate"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        ' The form's resources hold no images: four blank placeholders take the keys below.
        If Me.ImageList1.Images.Count = 0 Then Me.ImageList1.Images.AddStrip(New System.Drawing.Bitmap(64, 16))
        Me.ImageList1.Images.SetKeyName(0, "group.png")
        Me.ImageList1.Images.SetKeyName(1, "img2.png")
        Me.ImageList1.Images.SetKeyName(2, "_config.png")
        Me.ImageList1.Images.SetKeyName(3, "EMIPART.png")
        '
        'Command2
        '
        Me.Command2.AutoSize = True
        Me.Command2.BackColor = System.Drawing.Color.Lime
        Me.Command2.CausesValidation = False
        Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Command2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command2.Location = New System.Drawing.Point(542, 10)
        Me.Command2.Name = "Command2"
        Me.Command2.Size = New System.Drawing.Size(95, 28)
        Me.Command2.TabIndex = 57
        Me.Command2.Text = "&Close"
        Me.ToolTip1.SetToolTip(Me.Command2, "Press Alt+C To Close.")
        Me.Command2.UseVisualStyleBackColor = False
        '
        'btnDelete
        '
        Me.btnDelete.AutoSize = True
        Me.btnDelete.BackColor = System.Drawing.Color.Lime
        Me.btnDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDelete.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelete.Location = New System.Drawing.Point(441, 10)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(95, 28)
        Me.btnDelete.TabIndex = 56
        Me.btnDelete.Text = "&Delete"
        Me.ToolTip1.SetToolTip(Me.btnDelete, "Press Alt+D To Delete.")
        Me.btnDelete.UseVisualStyleBackColor = False
        '
        'Command1
        '
        Me.Command1.AutoSize = True
        Me.Command1.BackColor = System.Drawing.Color.Lime
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Command1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command1.Location = New System.Drawing.Point(339, 10)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(95, 28)
        Me.Command1.TabIndex = 55
        Me.Command1.Text = "&Accept"
        Me.ToolTip1.SetToolTip(Me.Command1, "Press Alt+A/M To Accept/Modify.")
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Text53
        '
        Me.Text53.AcceptsReturn = True
        Me.Text53.Location = New System.Drawing.Point(33, 585)
        Me.Text53.Name = "Text53"
        Me.Text53.Size = New System.Drawing.Size(100, 20)
        Me.Text53.TabIndex = 12
        Me.Text53.TabStop = False
        Me.Text53.Visible = False
        '
        'TxtRemoveFileName
        '
        Me.TxtRemoveFileName.AcceptsReturn = True
        Me.TxtRemoveFileName.Location = New System.Drawing.Point(174, 585)
        Me.TxtRemoveFileName.Name = "TxtRemoveFileName"
        Me.TxtRemoveFileName.Size = New System.Drawing.Size(100, 20)
        Me.TxtRemoveFileName.TabIndex = 13
        Me.TxtRemoveFileName.TabStop = False
        Me.TxtRemoveFileName.Visible = False
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "Account Master Entry"
        '
        'Button1
        '
        Me.Button1.AutoSize = True
        Me.Button1.BackColor = System.Drawing.Color.Lime
        Me.Button1.CausesValidation = False
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(542, 10)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(95, 28)
        Me.Button1.TabIndex = 58
        Me.Button1.TabStop = False
        Me.Button1.Text = "&Reject"
        Me.ToolTip1.SetToolTip(Me.Button1, "Press Alt+C To Close.")
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Panel9
        '
        Me.Panel9.CausesValidation = False
        Me.Panel9.Controls.Add(Me.pbOpng)
        Me.Panel9.Controls.Add(Me.LblNoofitem)
        Me.Panel9.Controls.Add(Me.Command1)
        Me.Panel9.Controls.Add(Me.btnDelete)
        Me.Panel9.Controls.Add(Me.Command2)
        Me.Panel9.Controls.Add(Me.Button1)
        Me.Panel9.Location = New System.Drawing.Point(3, 580)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(969, 58)
        Me.Panel9.TabIndex = 8
        '
        'pbOpng
        '
        Me.pbOpng.Location = New System.Drawing.Point(0, 1)
        Me.pbOpng.Name = "pbOpng"
        Me.pbOpng.Size = New System.Drawing.Size(290, 56)
        Me.pbOpng.TabIndex = 3906
        Me.pbOpng.TabStop = False
        Me.pbOpng.Visible = False
        '
        'LblNoofitem
        '
        Me.LblNoofitem.AutoSize = True
        Me.LblNoofitem.BackColor = System.Drawing.Color.Transparent
        Me.LblNoofitem.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblNoofitem.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblNoofitem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblNoofitem.Location = New System.Drawing.Point(783, 6)
        Me.LblNoofitem.Name = "LblNoofitem"
        Me.LblNoofitem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblNoofitem.Size = New System.Drawing.Size(15, 16)
        Me.LblNoofitem.TabIndex = 91
        Me.LblNoofitem.Text = "0"
        Me.LblNoofitem.Visible = False
        '
        'txtPartyRankId
        '
        Me.txtPartyRankId.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtPartyRankId.Location = New System.Drawing.Point(979, 255)
        Me.txtPartyRankId.Name = "txtPartyRankId"
        Me.txtPartyRankId.Size = New System.Drawing.Size(39, 13)
        Me.txtPartyRankId.TabIndex = 174
        Me.txtPartyRankId.TabStop = False
        Me.txtPartyRankId.Visible = False
        '
        'txtPartyOrgId
        '
        Me.txtPartyOrgId.Location = New System.Drawing.Point(979, 276)
        Me.txtPartyOrgId.Name = "txtPartyOrgId"
        Me.txtPartyOrgId.Size = New System.Drawing.Size(39, 20)
        Me.txtPartyOrgId.TabIndex = 175
        Me.txtPartyOrgId.TabStop = False
        Me.txtPartyOrgId.Visible = False
        '
        'txtPartytServRetId
        '
        Me.txtPartytServRetId.Location = New System.Drawing.Point(979, 302)
        Me.txtPartytServRetId.Name = "txtPartytServRetId"
        Me.txtPartytServRetId.Size = New System.Drawing.Size(39, 20)
        Me.txtPartytServRetId.TabIndex = 176
        Me.txtPartytServRetId.TabStop = False
        Me.txtPartytServRetId.Visible = False
        '
        'Form16
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1014, 717)
        Me.Controls.Add(Me.txtPartytServRetId)
        Me.Controls.Add(Me.txtPartyOrgId)
        Me.Controls.Add(Me.txtPartyRankId)
        Me.Controls.Add(Me.Panel9)
        Me.Controls.Add(Me.TxtRemoveFileName)
        Me.Controls.Add(Me.Text53)
        Me.Controls.Add(Me.General)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Form16"
        Me.Text = "ACCOUNT MASTER"
        Me.General.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.Panel19.ResumeLayout(False)
        Me.Panel19.PerformLayout()
        Me.Panel18.ResumeLayout(False)
        Me.Panel18.PerformLayout()
        Me.Panel17.ResumeLayout(False)
        Me.Frame8.ResumeLayout(False)
        CType(Me.Image3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame5.ResumeLayout(False)
        Me.Frame5.PerformLayout()
        CType(Me.DgParty, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PnlManagement.ResumeLayout(False)
        Me.PnlManagement.PerformLayout()
        CType(Me.investmentSalesmanGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.investmentSalesmanPanel.ResumeLayout(False)
        Me.investmentSalesmanPanel.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.Panel20.ResumeLayout(False)
        Me.Panel20.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.Panel16.ResumeLayout(False)
        Me.Panel16.PerformLayout()
        CType(Me.DgoperatorWiseCreditLimit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel15.ResumeLayout(False)
        Me.Panel15.PerformLayout()
        CType(Me.DgCompanyForProduct, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        CType(Me.DgExtraAdjDetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        CType(Me.DgProductWiseTaxPlan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        CType(Me.DgPartyWiseProductRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        CType(Me.pbOpng, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
