Partial Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart10()
        Me.Label175.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label176
        '
        Me.Label176.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label176.Location = New System.Drawing.Point(255, 80)
        Me.Label176.Name = "Label176"
        Me.Label176.Size = New System.Drawing.Size(66, 19)
        Me.Label176.TabIndex = 29
        Me.Label176.Text = "Bottom"
        Me.Label176.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label177
        '
        Me.Label177.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label177.Location = New System.Drawing.Point(190, 80)
        Me.Label177.Name = "Label177"
        Me.Label177.Size = New System.Drawing.Size(65, 22)
        Me.Label177.TabIndex = 28
        Me.Label177.Text = "Top" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label177.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChkWinRptBarCodeCustomPaperSizeAndPageMargin
        '
        Me.ChkWinRptBarCodeCustomPaperSizeAndPageMargin.AutoSize = True
        Me.ChkWinRptBarCodeCustomPaperSizeAndPageMargin.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ChkWinRptBarCodeCustomPaperSizeAndPageMargin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChkWinRptBarCodeCustomPaperSizeAndPageMargin.Location = New System.Drawing.Point(1, 31)
        Me.ChkWinRptBarCodeCustomPaperSizeAndPageMargin.Name = "ChkWinRptBarCodeCustomPaperSizeAndPageMargin"
        Me.ChkWinRptBarCodeCustomPaperSizeAndPageMargin.Size = New System.Drawing.Size(259, 19)
        Me.ChkWinRptBarCodeCustomPaperSizeAndPageMargin.TabIndex = 2
        Me.ChkWinRptBarCodeCustomPaperSizeAndPageMargin.Text = "Custom Paper Size And Page Margin"
        Me.ToolTip1.SetToolTip(Me.ChkWinRptBarCodeCustomPaperSizeAndPageMargin, "Please Checked Custom Paper Size And Page Margin")
        Me.ChkWinRptBarCodeCustomPaperSizeAndPageMargin.UseVisualStyleBackColor = False
        '
        'RdbWinRptBarCodeLandScape
        '
        Me.RdbWinRptBarCodeLandScape.AutoSize = True
        Me.RdbWinRptBarCodeLandScape.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RdbWinRptBarCodeLandScape.Location = New System.Drawing.Point(213, 6)
        Me.RdbWinRptBarCodeLandScape.Name = "RdbWinRptBarCodeLandScape"
        Me.RdbWinRptBarCodeLandScape.Size = New System.Drawing.Size(94, 19)
        Me.RdbWinRptBarCodeLandScape.TabIndex = 1
        Me.RdbWinRptBarCodeLandScape.TabStop = True
        Me.RdbWinRptBarCodeLandScape.Text = "Landscape"
        Me.ToolTip1.SetToolTip(Me.RdbWinRptBarCodeLandScape, "Please Checked Landscape.")
        Me.RdbWinRptBarCodeLandScape.UseVisualStyleBackColor = True
        '
        'RdbWinRptBarCodePortrait
        '
        Me.RdbWinRptBarCodePortrait.AutoSize = True
        Me.RdbWinRptBarCodePortrait.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RdbWinRptBarCodePortrait.Location = New System.Drawing.Point(125, 6)
        Me.RdbWinRptBarCodePortrait.Name = "RdbWinRptBarCodePortrait"
        Me.RdbWinRptBarCodePortrait.Size = New System.Drawing.Size(71, 19)
        Me.RdbWinRptBarCodePortrait.TabIndex = 0
        Me.RdbWinRptBarCodePortrait.TabStop = True
        Me.RdbWinRptBarCodePortrait.Text = "Portrait"
        Me.ToolTip1.SetToolTip(Me.RdbWinRptBarCodePortrait, "Please Checked Portrait.")
        Me.RdbWinRptBarCodePortrait.UseVisualStyleBackColor = True
        '
        'Label178
        '
        Me.Label178.AutoSize = True
        Me.Label178.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label178.Location = New System.Drawing.Point(-2, 5)
        Me.Label178.Name = "Label178"
        Me.Label178.Size = New System.Drawing.Size(112, 16)
        Me.Label178.TabIndex = 2
        Me.Label178.Text = "Paper Orientation"
        '
        'Panel36
        '
        Me.Panel36.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel36.Controls.Add(Me.Label179)
        Me.Panel36.Controls.Add(Me.Label180)
        Me.Panel36.Location = New System.Drawing.Point(216, 54)
        Me.Panel36.Name = "Panel36"
        Me.Panel36.Size = New System.Drawing.Size(204, 43)
        Me.Panel36.TabIndex = 32
        '
        'Label179
        '
        Me.Label179.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label179.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label179.Location = New System.Drawing.Point(3, 2)
        Me.Label179.Name = "Label179"
        Me.Label179.Size = New System.Drawing.Size(196, 18)
        Me.Label179.TabIndex = 1
        Me.Label179.Text = "Paper Margin"
        Me.Label179.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label180
        '
        Me.Label180.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label180.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label180.Location = New System.Drawing.Point(3, -16)
        Me.Label180.Name = "Label180"
        Me.Label180.Size = New System.Drawing.Size(196, 18)
        Me.Label180.TabIndex = 0
        Me.Label180.Text = "Paper Margin"
        Me.Label180.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabPage13
        '
        Me.TabPage13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TabPage13.Location = New System.Drawing.Point(4, 24)
        Me.TabPage13.Name = "TabPage13"
        Me.TabPage13.Size = New System.Drawing.Size(790, 532)
        Me.TabPage13.TabIndex = 7
        Me.TabPage13.Text = " Help "
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ToolTipTitle = "Printing Parameter"
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame6.Controls.Add(Me.Label21)
        Me.Frame6.Controls.Add(Me.Image1)
        Me.Frame6.Controls.Add(Me.OLE1)
        Me.Frame6.Controls.Add(Me.Label22)
        Me.Frame6.Controls.Add(Me.Label23)
        Me.Frame6.Location = New System.Drawing.Point(799, 24)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(366, 498)
        Me.Frame6.TabIndex = 667
        Me.Frame6.Visible = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("Arial Narrow", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label21.Location = New System.Drawing.Point(68, 190)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(235, 31)
        Me.Label21.TabIndex = 656
        Me.Label21.Text = "No Preview Available"
        '
        'Image1
        '
        Me.Image1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Location = New System.Drawing.Point(4, 7)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(357, 434)
        Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Image1.TabIndex = 657
        Me.Image1.TabStop = False
        '
        'OLE1
        '
        Me.OLE1.BackColor = System.Drawing.Color.Red
        Me.OLE1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.OLE1.Location = New System.Drawing.Point(4, 7)
        Me.OLE1.Name = "OLE1"
        Me.OLE1.Size = New System.Drawing.Size(355, 279)
        Me.OLE1.TabIndex = 655
        Me.OLE1.Text = "OLE1"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(8, 455)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(33, 18)
        Me.Label22.TabIndex = 654
        Me.Label22.Text = "lbl5"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(213, 455)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(33, 18)
        Me.Label23.TabIndex = 653
        Me.Label23.Text = "lbl4"
        '
        'Frame16
        '
        Me.Frame16.BackColor = System.Drawing.SystemColors.Control
        Me.Frame16.Controls.Add(Me.Label138)
        Me.Frame16.Controls.Add(Me.Shape1)
        Me.Frame16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame16.Location = New System.Drawing.Point(330, 583)
        Me.Frame16.Name = "Frame16"
        Me.Frame16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame16.Size = New System.Drawing.Size(1003, 88)
        Me.Frame16.TabIndex = 669
        Me.Frame16.Text = "Frame16"
        Me.Frame16.Visible = False
        '
        'Label138
        '
        Me.Label138.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label138.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label138.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label138.Location = New System.Drawing.Point(98, 4)
        Me.Label138.Name = "Label138"
        Me.Label138.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label138.Size = New System.Drawing.Size(998, 78)
        Me.Label138.TabIndex = 1
        Me.Label138.Visible = False
        '
        'Shape1
        '
        Me.Shape1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Shape1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Shape1.Location = New System.Drawing.Point(15, -5)
        Me.Shape1.Name = "Shape1"
        Me.Shape1.Size = New System.Drawing.Size(1003, 87)
        Me.Shape1.TabIndex = 293
        Me.Shape1.Visible = False
        '
        'Label137
        '
        Me.Label137.AutoSize = True
        Me.Label137.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label137.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label137.Location = New System.Drawing.Point(551, 563)
        Me.Label137.Name = "Label137"
        Me.Label137.Size = New System.Drawing.Size(243, 18)
        Me.Label137.TabIndex = 672
        Me.Label137.Text = "This Has Modified In August 2020."
        '
        'PmsFrmDistributionPara
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1260, 609)
        Me.Controls.Add(Me.Label137)
        Me.Controls.Add(Me.Frame16)
        Me.Controls.Add(Me.Frame6)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TabControl1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "PmsFrmDistributionPara"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Print Control Panel"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.pnlMenuArrangement.ResumeLayout(False)
        Me.pnlMenuArrangement.PerformLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.TabPage7.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabPage8.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.TabPage9.ResumeLayout(False)
        Me.TabPage9.PerformLayout()
        Me.PnlDosNewRec.ResumeLayout(False)
        Me.PnlDosNewRec.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicRecName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage10.ResumeLayout(False)
        Me.Panel15.ResumeLayout(False)
        Me.Panel15.PerformLayout()
        Me.Panel23.ResumeLayout(False)
        Me.Panel23.PerformLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel22.ResumeLayout(False)
        Me.Panel22.PerformLayout()
        Me.Panel19.ResumeLayout(False)
        Me.Panel19.PerformLayout()
        Me.Panel18.ResumeLayout(False)
        Me.Panel18.PerformLayout()
        Me.Panel17.ResumeLayout(False)
        Me.Panel17.PerformLayout()
        Me.Panel16.ResumeLayout(False)
        Me.PnlWinNewRec.ResumeLayout(False)
        Me.PnlWinNewRec.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.PicCopyPrintRecord, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicWinPreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicWinRecName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel13.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.TabPage11.ResumeLayout(False)
        Me.TabPage11.PerformLayout()
        Me.Panel27.ResumeLayout(False)
        Me.Panel27.PerformLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.Panel20.ResumeLayout(False)
        Me.Panel20.PerformLayout()
        Me.Panel25.ResumeLayout(False)
        Me.Panel25.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel21.ResumeLayout(False)
        Me.Panel21.PerformLayout()
        Me.Panel24.ResumeLayout(False)
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel28.ResumeLayout(False)
        Me.Panel28.PerformLayout()
        Me.Panel29.ResumeLayout(False)
        Me.Panel30.ResumeLayout(False)
        Me.TabPage12.ResumeLayout(False)
        Me.Panel26.ResumeLayout(False)
        Me.Panel26.PerformLayout()
        Me.Panel31.ResumeLayout(False)
        Me.Panel31.PerformLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel32.ResumeLayout(False)
        Me.Panel32.PerformLayout()
        Me.Panel33.ResumeLayout(False)
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel34.ResumeLayout(False)
        Me.Panel34.PerformLayout()
        Me.Panel35.ResumeLayout(False)
        Me.Panel36.ResumeLayout(False)
        Me.Frame6.ResumeLayout(False)
        Me.Frame6.PerformLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame16.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
