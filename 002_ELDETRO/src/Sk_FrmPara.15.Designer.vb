Partial Class Sk_FrmPara
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        _Label88_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _Label88_1.Cursor = System.Windows.Forms.Cursors.Default
        _Label88_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label88.SetIndex(_Label88_1, CType(1, Short))
        _Label88_1.Location = New System.Drawing.Point(9, 93)
        _Label88_1.Name = "_Label88_1"
        _Label88_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        _Label88_1.Size = New System.Drawing.Size(101, 16)
        _Label88_1.TabIndex = 275
        _Label88_1.Text = "Local Tax Name"
        _Label90_3.AutoSize = True
        _Label90_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _Label90_3.Cursor = System.Windows.Forms.Cursors.Default
        _Label90_3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label90.SetIndex(_Label90_3, CType(3, Short))
        _Label90_3.Location = New System.Drawing.Point(9, 223)
        _Label90_3.Name = "_Label90_3"
        _Label90_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        _Label90_3.Size = New System.Drawing.Size(124, 16)
        _Label90_3.TabIndex = 250
        _Label90_3.Text = "Prod D. Pack Name"
        _Label90_2.AutoSize = True
        _Label90_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _Label90_2.Cursor = System.Windows.Forms.Cursors.Default
        _Label90_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label90.SetIndex(_Label90_2, CType(2, Short))
        _Label90_2.Location = New System.Drawing.Point(9, 197)
        _Label90_2.Name = "_Label90_2"
        _Label90_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        _Label90_2.Size = New System.Drawing.Size(130, 16)
        _Label90_2.TabIndex = 249
        _Label90_2.Text = "Prod Unit Size Name"
        _Label90_0.AutoSize = True
        _Label90_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _Label90_0.Cursor = System.Windows.Forms.Cursors.Default
        _Label90_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label90.SetIndex(_Label90_0, CType(0, Short))
        _Label90_0.Location = New System.Drawing.Point(9, 171)
        _Label90_0.Name = "_Label90_0"
        _Label90_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        _Label90_0.Size = New System.Drawing.Size(114, 16)
        _Label90_0.TabIndex = 248
        _Label90_0.Text = "Prod Cases Name"
        _Label86_0.AutoSize = True
        _Label86_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _Label86_0.Cursor = System.Windows.Forms.Cursors.Default
        _Label86_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label86.SetIndex(_Label86_0, CType(0, Short))
        _Label86_0.Location = New System.Drawing.Point(9, 15)
        _Label86_0.Name = "_Label86_0"
        _Label86_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        _Label86_0.Size = New System.Drawing.Size(100, 16)
        _Label86_0.TabIndex = 235
        _Label86_0.Text = "Bar Code Active"
        _Label90_1.AutoSize = True
        _Label90_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _Label90_1.Cursor = System.Windows.Forms.Cursors.Default
        _Label90_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label90.SetIndex(_Label90_1, CType(1, Short))
        _Label90_1.Location = New System.Drawing.Point(9, 145)
        _Label90_1.Name = "_Label90_1"
        _Label90_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        _Label90_1.Size = New System.Drawing.Size(80, 16)
        _Label90_1.TabIndex = 234
        _Label90_1.Text = "Non-Pharma"
        _Label87_0.AutoSize = True
        _Label87_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _Label87_0.Cursor = System.Windows.Forms.Cursors.Default
        _Label87_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label87.SetIndex(_Label87_0, CType(0, Short))
        _Label87_0.Location = New System.Drawing.Point(9, 41)
        _Label87_0.Name = "_Label87_0"
        _Label87_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        _Label87_0.Size = New System.Drawing.Size(97, 16)
        _Label87_0.TabIndex = 233
        _Label87_0.Text = "Bill Series Size"
        _Label88_0.AutoSize = True
        _Label88_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _Label88_0.Cursor = System.Windows.Forms.Cursors.Default
        _Label88_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label88.SetIndex(_Label88_0, CType(0, Short))
        _Label88_0.Location = New System.Drawing.Point(9, 67)
        _Label88_0.Name = "_Label88_0"
        _Label88_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        _Label88_0.Size = New System.Drawing.Size(111, 16)
        _Label88_0.TabIndex = 232
        _Label88_0.Text = "Central Tax Name"
        _SSTab1_TabPage11.Controls.Add(Me.Frame15)
        _SSTab1_TabPage11.Location = New System.Drawing.Point(4, 22)
        _SSTab1_TabPage11.Name = "_SSTab1_TabPage11"
        _SSTab1_TabPage11.Size = New System.Drawing.Size(696, 396)
        _SSTab1_TabPage11.TabIndex = 11
        _SSTab1_TabPage11.Text = "Para"
        Frame15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Frame15.Controls.Add(Me.ComboMover)
        Frame15.Controls.Add(Me.txtMover)
        Frame15.Controls.Add(Me.Rk_FlexGrid1)
        Frame15.Location = New System.Drawing.Point(0, 8)
        Frame15.Name = "Frame15"
        Frame15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Frame15.Size = New System.Drawing.Size(683, 389)
        Frame15.TabIndex = 282
        Frame15.TabStop = False
        txtMover.AcceptsReturn = True
        txtMover.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        txtMover.BorderStyle = System.Windows.Forms.BorderStyle.None
        txtMover.Cursor = System.Windows.Forms.Cursors.IBeam
        txtMover.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtMover.Location = New System.Drawing.Point(12, 367)
        txtMover.MaxLength = 0
        txtMover.Name = "txtMover"
        txtMover.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtMover.Size = New System.Drawing.Size(93, 15)
        txtMover.TabIndex = 283
        txtMover.Text = "Text5"
        txtMover.Visible = False
        _Label87_3.AutoSize = True
        _Label87_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        _Label87_3.Cursor = System.Windows.Forms.Cursors.Default
        _Label87_3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label87.SetIndex(_Label87_3, CType(3, Short))
        _Label87_3.Location = New System.Drawing.Point(498, 496)
        _Label87_3.Name = "_Label87_3"
        _Label87_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        _Label87_3.Size = New System.Drawing.Size(0, 16)
        _Label87_3.TabIndex = 296
        _Label87_3.Visible = False
        _Label87_2.BackColor = System.Drawing.Color.Transparent
        _Label87_2.Cursor = System.Windows.Forms.Cursors.Default
        _Label87_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label87.SetIndex(_Label87_2, CType(2, Short))
        _Label87_2.Location = New System.Drawing.Point(6, 549)
        _Label87_2.Name = "_Label87_2"
        _Label87_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        _Label87_2.Size = New System.Drawing.Size(183, 18)
        _Label87_2.TabIndex = 0
        Button1.BackColor = System.Drawing.Color.Lime
        Button1.Cursor = System.Windows.Forms.Cursors.Default
        Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Button1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Button1.Location = New System.Drawing.Point(156, 11)
        Button1.Name = "Button1"
        Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Button1.Size = New System.Drawing.Size(121, 23)
        Button1.TabIndex = 2
        Button1.Text = "&Reject"
        ToolTip1.SetToolTip(Me.Button1, "Press Alt+C  To Close.")
        Button1.UseVisualStyleBackColor = False
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(685, 564)
        Me.Controls.Add(Me.Frame16)
        Me.Controls.Add(Me.Check1)
        Me.Controls.Add(Me.Frame12)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me._Label87_3)
        Me.Controls.Add(Me._Label87_2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 14)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Sk_FrmPara"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = " Parameter"
        Me.fraScrlData.ResumeLayout(False)
        CType(Me.Rk_FlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame16.ResumeLayout(False)
        Me.Frame12.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.SSTab1.ResumeLayout(False)
        Me._SSTab1_TabPage0.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me._SSTab1_TabPage1.ResumeLayout(False)
        Me.Picture2.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me._SSTab1_TabPage2.ResumeLayout(False)
        Me.Picture3.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Frame5.PerformLayout()
        Me._SSTab1_TabPage3.ResumeLayout(False)
        Me.Picture4.ResumeLayout(False)
        Me.Frame6.ResumeLayout(False)
        Me.Frame6.PerformLayout()
        Me._SSTab1_TabPage4.ResumeLayout(False)
        Me.Picture5.ResumeLayout(False)
        Me.Frame7.ResumeLayout(False)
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
        Me._SSTab1_TabPage8.ResumeLayout(False)
        Me.Picture10.ResumeLayout(False)
        Me.Frame13.ResumeLayout(False)
        Me.Frame13.PerformLayout()
        Me._SSTab1_TabPage9.ResumeLayout(False)
        Me.Picture11.ResumeLayout(False)
        Me.Frame14.ResumeLayout(False)
        Me.Frame14.PerformLayout()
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
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
