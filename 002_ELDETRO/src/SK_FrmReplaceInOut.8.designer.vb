Partial Class SK_FrmReplaceInOut
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SK_FrmReplaceInOut))
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label53.Location = New System.Drawing.Point(620, 53)
        Me.Label53.Name = "Label53"
        Me.Label53.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label53.Size = New System.Drawing.Size(97, 16)
        Me.Label53.TabIndex = 159
        Me.Label53.Text = "Godown"
        Me.Label52.BackColor = System.Drawing.Color.Transparent
        Me.Label52.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label52.Location = New System.Drawing.Point(648, 13)
        Me.Label52.Name = "Label52"
        Me.Label52.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label52.Size = New System.Drawing.Size(78, 16)
        Me.Label52.TabIndex = 158
        Me.Label52.Text = "Rate"
        Me.Frame9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame9.Controls.Add(Me.Frame15A)
        Me.Frame9.Controls.Add(Me.MSHFlexGrid2)
        Me.Frame9.Controls.Add(Me.AxMSHFlexGrid1)
        Me.Frame9.Location = New System.Drawing.Point(6, 252)
        Me.Frame9.Name = "Frame9"
        Me.Frame9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame9.Size = New System.Drawing.Size(781, 105)
        Me.Frame9.TabIndex = 2
        Me.Frame9.TabStop = False
        Me.Frame15A.Controls.Add(Me.txtPrdDisc1)
        Me.Frame15A.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.Frame15A.Location = New System.Drawing.Point(418, 21)
        Me.Frame15A.Name = "Frame15A"
        Me.Frame15A.Size = New System.Drawing.Size(171, 64)
        Me.Frame15A.TabIndex = 178
        Me.Frame15A.TabStop = False
        Me.Frame15A.Text = "Product Description"
        Me.Frame15A.Visible = False
        Me.txtPrdDisc1.AcceptsReturn = True
        Me.txtPrdDisc1.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.txtPrdDisc1.Location = New System.Drawing.Point(7, 14)
        Me.txtPrdDisc1.Multiline = True
        Me.txtPrdDisc1.Name = "txtPrdDisc1"
        Me.txtPrdDisc1.Size = New System.Drawing.Size(158, 44)
        Me.txtPrdDisc1.TabIndex = 177
        Me.MSHFlexGrid2.DataSource = Nothing
        Me.MSHFlexGrid2.Location = New System.Drawing.Point(4, 15)
        Me.MSHFlexGrid2.Name = "MSHFlexGrid2"
        Me.MSHFlexGrid2.OcxState = CType(resources.GetObject("MSHFlexGrid2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid2.Size = New System.Drawing.Size(773, 89)
        Me.MSHFlexGrid2.TabIndex = 175
        Me.AxMSHFlexGrid1.DataSource = Nothing
        Me.AxMSHFlexGrid1.Location = New System.Drawing.Point(1, 14)
        Me.AxMSHFlexGrid1.Name = "AxMSHFlexGrid1"
        Me.AxMSHFlexGrid1.OcxState = CType(resources.GetObject("AxMSHFlexGrid1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxMSHFlexGrid1.Size = New System.Drawing.Size(791, 102)
        Me.AxMSHFlexGrid1.TabIndex = 176
        Me.AxMSHFlexGrid1.Visible = False
        Me.Frame12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame12.CausesValidation = False
        Me.Frame12.Controls.Add(Me.Command12)
        Me.Frame12.Controls.Add(Me.Button2)
        Me.Frame12.Controls.Add(Me.Command14)
        Me.Frame12.Controls.Add(Me.Command13)
        Me.Frame12.Controls.Add(Me.Command11)
        Me.Frame12.Location = New System.Drawing.Point(9, 444)
        Me.Frame12.Name = "Frame12"
        Me.Frame12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame12.Size = New System.Drawing.Size(781, 40)
        Me.Frame12.TabIndex = 4
        Me.Frame12.TabStop = False
        Me.Check6.BackColor = System.Drawing.SystemColors.Control
        Me.Check6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check6.Location = New System.Drawing.Point(628, 483)
        Me.Check6.Name = "Check6"
        Me.Check6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check6.Size = New System.Drawing.Size(93, 12)
        Me.Check6.TabIndex = 203
        Me.Check6.TabStop = False
        Me.Check6.Text = "Check6"
        Me.Check6.UseVisualStyleBackColor = False
        Me.Check6.Visible = False
        Me.Check5.BackColor = System.Drawing.SystemColors.Control
        Me.Check5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check5.Location = New System.Drawing.Point(360, 480)
        Me.Check5.Name = "Check5"
        Me.Check5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check5.Size = New System.Drawing.Size(21, 16)
        Me.Check5.TabIndex = 201
        Me.Check5.TabStop = False
        Me.Check5.Text = "Check5"
        Me.Check5.UseVisualStyleBackColor = False
        Me.Check5.Visible = False
        Me.Check4.BackColor = System.Drawing.SystemColors.Control
        Me.Check4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check4.Location = New System.Drawing.Point(332, 482)
        Me.Check4.Name = "Check4"
        Me.Check4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check4.Size = New System.Drawing.Size(17, 11)
        Me.Check4.TabIndex = 200
        Me.Check4.TabStop = False
        Me.Check4.Text = "Check4"
        Me.Check4.UseVisualStyleBackColor = False
        Me.Check4.Visible = False
        Me.Check3.BackColor = System.Drawing.SystemColors.Control
        Me.Check3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check3.Location = New System.Drawing.Point(164, 478)
        Me.Check3.Name = "Check3"
        Me.Check3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check3.Size = New System.Drawing.Size(17, 16)
        Me.Check3.TabIndex = 192
        Me.Check3.TabStop = False
        Me.Check3.Text = "Check2"
        Me.Check3.UseVisualStyleBackColor = False
        Me.Check3.Visible = False
        Me.Check2.BackColor = System.Drawing.SystemColors.Control
        Me.Check2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.Location = New System.Drawing.Point(140, 477)
        Me.Check2.Name = "Check2"
        Me.Check2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check2.Size = New System.Drawing.Size(17, 16)
        Me.Check2.TabIndex = 190
        Me.Check2.TabStop = False
        Me.Check2.Text = "Check2"
        Me.Check2.UseVisualStyleBackColor = False
        Me.Check2.Visible = False
        Me.Check1.BackColor = System.Drawing.SystemColors.Control
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.Location = New System.Drawing.Point(112, 476)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(17, 16)
        Me.Check1.TabIndex = 189
        Me.Check1.TabStop = False
        Me.Check1.Text = "Check1"
        Me.Check1.UseVisualStyleBackColor = False
        Me.Check1.Visible = False
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
        Me.SSTab1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab1.ItemSize = New System.Drawing.Size(42, 18)
        Me.SSTab1.Location = New System.Drawing.Point(0, 26)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 1
        Me.SSTab1.Size = New System.Drawing.Size(798, 525)
        Me.SSTab1.TabIndex = 0
        Me.ChKCompSuppRplin.BackColor = System.Drawing.Color.Green
        Me.ChKCompSuppRplin.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChKCompSuppRplin.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChKCompSuppRplin.ForeColor = System.Drawing.Color.White
        Me.ChKCompSuppRplin.Location = New System.Drawing.Point(3, 1)
        Me.ChKCompSuppRplin.Name = "ChKCompSuppRplin"
        Me.ChKCompSuppRplin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChKCompSuppRplin.Size = New System.Drawing.Size(396, 19)
        Me.ChKCompSuppRplin.TabIndex = 244
        Me.ChKCompSuppRplin.TabStop = False
        Me.ChKCompSuppRplin.Text = "Company/Supplier Wise Replace In"
        Me.ChKCompSuppRplin.UseVisualStyleBackColor = False
        Me.ChkCompSuppOut.BackColor = System.Drawing.Color.Green
        Me.ChkCompSuppOut.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkCompSuppOut.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCompSuppOut.ForeColor = System.Drawing.Color.White
        Me.ChkCompSuppOut.Location = New System.Drawing.Point(402, 1)
        Me.ChkCompSuppOut.Name = "ChkCompSuppOut"
        Me.ChkCompSuppOut.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkCompSuppOut.Size = New System.Drawing.Size(396, 19)
        Me.ChkCompSuppOut.TabIndex = 245
        Me.ChkCompSuppOut.TabStop = False
        Me.ChkCompSuppOut.Text = "Company/Supplier Wise Replace Out"
        Me.ChkCompSuppOut.UseVisualStyleBackColor = False
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(800, 542)
        Me.Controls.Add(Me.Check6)
        Me.Controls.Add(Me.Check5)
        Me.Controls.Add(Me.Check4)
        Me.Controls.Add(Me.Check3)
        Me.Controls.Add(Me.Check2)
        Me.Controls.Add(Me.Check1)
        Me.Controls.Add(Me.SSTab1)
        Me.Controls.Add(Me.ChKCompSuppRplin)
        Me.Controls.Add(Me.ChkCompSuppOut)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 21)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SK_FrmReplaceInOut"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = " Replace ( In/Out )"
        Me._SSTab1_TabPage0.ResumeLayout(False)
        Me.Picture1.ResumeLayout(False)
        Me.Frame13.ResumeLayout(False)
        CType(Me.MSHFlexGrid5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame6.ResumeLayout(False)
        CType(Me.MSHFlexGrid3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame4.ResumeLayout(False)
        Me.Frame15.ResumeLayout(False)
        Me.Frame15.PerformLayout()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Picture2.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Frame5.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me._SSTab1_TabPage1.ResumeLayout(False)
        Me.Picture3.ResumeLayout(False)
        Me.Frame11.ResumeLayout(False)
        CType(Me.MSHFlexGrid4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Picture4.ResumeLayout(False)
        Me.Frame7.ResumeLayout(False)
        Me.Frame7.PerformLayout()
        Me.Frame10.ResumeLayout(False)
        Me.Frame10.PerformLayout()
        Me.Frame8.ResumeLayout(False)
        Me.Frame8.PerformLayout()
        Me.Frame9.ResumeLayout(False)
        Me.Frame15A.ResumeLayout(False)
        Me.Frame15A.PerformLayout()
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxMSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame12.ResumeLayout(False)
        Me.SSTab1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
