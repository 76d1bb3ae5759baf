Partial Class Form4
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form4))
        '
        'dg
        '
        Me.dg.RowHeadersWidth = 25
        Me.dg.Size = New System.Drawing.Size(298, 432)
        Me.dg.TabIndex = 240
        Me.dg.Visible = False
        '
        'Column1
        '
        Me.Column1.HeaderText = "FROMQTY"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 80
        '
        'Column2
        '
        Me.Column2.HeaderText = "TOQTY"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 80
        '
        'Column3
        '
        Me.Column3.HeaderText = "BILLINGON"
        Me.Column3.Items.AddRange(New Object() {"", "SaleRate", "TradeRate", "InstRate", "Mrp", "PurchaseRate"})
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 135
        '
        'FrmShowPicture
        '
        Me.FrmShowPicture.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.FrmShowPicture.Controls.Add(Me.Picture2)
        Me.FrmShowPicture.Controls.Add(Me.DGrid1)
        Me.FrmShowPicture.Controls.Add(Me.DFrame2)
        Me.FrmShowPicture.Controls.Add(Me._Label77_0)
        Me.FrmShowPicture.Controls.Add(Me.Label84)
        Me.FrmShowPicture.Controls.Add(Me.Line1)
        Me.FrmShowPicture.Controls.Add(Me.Shape9)
        Me.FrmShowPicture.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrmShowPicture.Location = New System.Drawing.Point(943, 145)
        Me.FrmShowPicture.Name = "FrmShowPicture"
        Me.FrmShowPicture.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrmShowPicture.Size = New System.Drawing.Size(318, 430)
        Me.FrmShowPicture.TabIndex = 241
        Me.FrmShowPicture.TabStop = False
        Me.FrmShowPicture.Visible = False
        '
        'Picture2
        '
        Me.Picture2.BackColor = System.Drawing.SystemColors.Window
        Me.Picture2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Picture2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture2.Location = New System.Drawing.Point(3, 33)
        Me.Picture2.Name = "Picture2"
        Me.Picture2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture2.Size = New System.Drawing.Size(316, 398)
        Me.Picture2.TabIndex = 240
        Me.Picture2.TabStop = True
        '
        'DGrid1
        '
        Me.DGrid1.DataSource = Nothing
        Me.DGrid1.Location = New System.Drawing.Point(6, 223)
        Me.DGrid1.Name = "DGrid1"
        Me.DGrid1.OcxState = CType(resources.GetObject("DGrid1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.DGrid1.Size = New System.Drawing.Size(321, 81)
        Me.DGrid1.TabIndex = 239
        Me.DGrid1.Visible = False
        '
        'DFrame2
        '
        Me.DFrame2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.DFrame2.Controls.Add(Me.Image1)
        Me.DFrame2.Controls.Add(Me.DGrid)
        Me.DFrame2.Controls.Add(Me.DText2)
        Me.DFrame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DFrame2.Location = New System.Drawing.Point(18, 92)
        Me.DFrame2.Name = "DFrame2"
        Me.DFrame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DFrame2.Size = New System.Drawing.Size(295, 92)
        Me.DFrame2.TabIndex = 239
        Me.DFrame2.TabStop = False
        Me.DFrame2.Visible = False
        '
        'Image1
        '
        Me.Image1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Location = New System.Drawing.Point(0, -29)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(443, 377)
        Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Image1.TabIndex = 239
        Me.Image1.TabStop = False
        Me.Image1.Visible = False
        '
        'DGrid
        '
        Me.DGrid.DataSource = Nothing
        Me.DGrid.Location = New System.Drawing.Point(8, 8)
        Me.DGrid.Name = "DGrid"
        Me.DGrid.OcxState = CType(resources.GetObject("DGrid.OcxState"), System.Windows.Forms.AxHost.State)
        Me.DGrid.Size = New System.Drawing.Size(321, 81)
        Me.DGrid.TabIndex = 136
        '
        'DText2
        '
        Me.DText2.AcceptsReturn = True
        Me.DText2.BackColor = System.Drawing.SystemColors.Window
        Me.DText2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DText2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DText2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DText2.Location = New System.Drawing.Point(134, 43)
        Me.DText2.MaxLength = 0
        Me.DText2.Name = "DText2"
        Me.DText2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DText2.Size = New System.Drawing.Size(71, 13)
        Me.DText2.TabIndex = 134
        Me.DText2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_Label77_0
        '
        Me._Label77_0.AutoSize = True
        Me._Label77_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Label77_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label77_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label77_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label77_0.Location = New System.Drawing.Point(125, 11)
        Me._Label77_0.Name = "_Label77_0"
        Me._Label77_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label77_0.Size = New System.Drawing.Size(95, 16)
        Me._Label77_0.TabIndex = 224
        Me._Label77_0.Text = "Product Image"
        Me._Label77_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label84
        '
        Me.Label84.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label84.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label84.Font = New System.Drawing.Font("Wingdings", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label84.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label84.Location = New System.Drawing.Point(304, 9)
        Me.Label84.Name = "Label84"
        Me.Label84.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label84.Size = New System.Drawing.Size(13, 19)
        Me.Label84.TabIndex = 223
        Me.Label84.Text = "û"
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Line1.Location = New System.Drawing.Point(302, 7)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(1, 20)
        Me.Line1.TabIndex = 225
        '
        'Shape9
        '
        Me.Shape9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Shape9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Shape9.Location = New System.Drawing.Point(3, 7)
        Me.Shape9.Name = "Shape9"
        Me.Shape9.Size = New System.Drawing.Size(316, 22)
        Me.Shape9.TabIndex = 226
        '
        'Frame9
        '
        Me.Frame9.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(253, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Frame9.Controls.Add(Me.Command19)
        Me.Frame9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame9.Location = New System.Drawing.Point(928, 32)
        Me.Frame9.Name = "Frame9"
        Me.Frame9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame9.Size = New System.Drawing.Size(81, 30)
        Me.Frame9.TabIndex = 242
        Me.Frame9.TabStop = False
        Me.Frame9.Visible = False
        '
        'Command19
        '
        Me.Command19.BackColor = System.Drawing.Color.Lime
        Me.Command19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command19.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command19.Location = New System.Drawing.Point(-31, -11)
        Me.Command19.Name = "Command19"
        Me.Command19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command19.Size = New System.Drawing.Size(109, 37)
        Me.Command19.TabIndex = 236
        Me.Command19.TabStop = False
        Me.Command19.Text = "D&etails"
        Me.Command19.UseVisualStyleBackColor = False
        '
        'ToolTip1
        '
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "PRODUCT INFO"
        '
        'lblgrdSearch
        '
        Me.lblgrdSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblgrdSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblgrdSearch.Location = New System.Drawing.Point(281, 578)
        Me.lblgrdSearch.Name = "lblgrdSearch"
        Me.lblgrdSearch.Size = New System.Drawing.Size(207, 15)
        Me.lblgrdSearch.TabIndex = 243
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(444, 619)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(45, 14)
        Me.Label59.TabIndex = 244
        Me.Label59.Text = "Label59"
        Me.Label59.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 200
        '
        'PmsUCMultiUnit1
        '
        Me.PmsUCMultiUnit1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PmsUCMultiUnit1.Location = New System.Drawing.Point(0, 579)
        Me.PmsUCMultiUnit1.Name = "PmsUCMultiUnit1"
        Me.PmsUCMultiUnit1.Size = New System.Drawing.Size(482, 165)
        Me.PmsUCMultiUnit1.TabIndex = 245
        '
        'pbOpng
        '
        Me.pbOpng.Location = New System.Drawing.Point(400, 567)
        Me.pbOpng.Name = "pbOpng"
        Me.pbOpng.Size = New System.Drawing.Size(290, 56)
        Me.pbOpng.TabIndex = 3907
        Me.pbOpng.TabStop = False
        Me.pbOpng.Visible = False
        '
        'Form4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(239, Byte), Integer), CType(CType(253, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1073, 717)
        Me.Controls.Add(Me.pbOpng)
        Me.Controls.Add(Me.PmsUCMultiUnit1)
        Me.Controls.Add(Me.txtStripBoxLocation)
        Me.Controls.Add(Me.Label59)
        Me.Controls.Add(Me.lblgrdSearch)
        Me.Controls.Add(Me.Frame9)
        Me.Controls.Add(Me.FrmShowPicture)
        Me.Controls.Add(Me.dg)
        Me.Controls.Add(Me.Frame8)
        Me.Controls.Add(Me.Check1)
        Me.Controls.Add(Me.TxtRemoveFileName)
        Me.Controls.Add(Me.Text53)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.Label72)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.SSTab1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "Form4"
        Me.Text = "PRODUCT INFO."
        Me.SSTab1.ResumeLayout(False)
        Me._SSTab1_TabPage0.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlProductSearch.ResumeLayout(False)
        CType(Me.dgvProductSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me._SSTab1_TabPage1.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Frame10.ResumeLayout(False)
        Me.Frame10.PerformLayout()
        Me._SSTab1_TabPage2.ResumeLayout(False)
        Me._SSTab1_TabPage2.PerformLayout()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.Picture1.ResumeLayout(False)
        CType(Me.Image3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        CType(Me.dgComposition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Frame6.ResumeLayout(False)
        Me.Frame6.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame5.ResumeLayout(False)
        Me.Frame8.ResumeLayout(False)
        Me.Frame8.PerformLayout()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrmShowPicture.ResumeLayout(False)
        Me.FrmShowPicture.PerformLayout()
        CType(Me.DGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DFrame2.ResumeLayout(False)
        Me.DFrame2.PerformLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame9.ResumeLayout(False)
        CType(Me.LabelArray1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelArray2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelArray3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelArray4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelArray5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelArray6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Txtstatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtchargeValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtsubgroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbOpng, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
