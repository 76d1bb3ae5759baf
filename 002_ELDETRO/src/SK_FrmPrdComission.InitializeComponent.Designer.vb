Partial Friend Class SK_FrmPrdComission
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
        Me.MSHFlexGrid2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Frame6 = New System.Windows.Forms.GroupBox()
        Me.MaskEdBox1 = New System.Windows.Forms.MaskedTextBox()
        Me.Text20 = New System.Windows.Forms.TextBox()
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Text19 = New System.Windows.Forms.TextBox()
        Me.Text15 = New System.Windows.Forms.TextBox()
        Me.Text14 = New System.Windows.Forms.TextBox()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.txtfromamt = New System.Windows.Forms.TextBox()
        Me.Text25 = New System.Windows.Forms.TextBox()
        Me.txttoAmt = New System.Windows.Forms.TextBox()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.txtToqty = New System.Windows.Forms.TextBox()
        Me.txtfrmqty = New System.Windows.Forms.TextBox()
        Me.txtCommperQty = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Text22 = New System.Windows.Forms.TextBox()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.MaskEdBox2 = New System.Windows.Forms.MaskedTextBox()
        Me.MaskEdBox3 = New System.Windows.Forms.MaskedTextBox()
        Me.MaskEdBox4 = New System.Windows.Forms.MaskedTextBox()
        Me.MaskEdBox5 = New System.Windows.Forms.MaskedTextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Command6 = New System.Windows.Forms.Button()
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Frame2 = New System.Windows.Forms.Panel()
        Me.Text27 = New System.Windows.Forms.TextBox()
        Me.Text26 = New System.Windows.Forms.TextBox()
        Me.Text24 = New System.Windows.Forms.TextBox()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Text23 = New System.Windows.Forms.TextBox()
        Me.Text21 = New System.Windows.Forms.TextBox()
        Me.Text18 = New System.Windows.Forms.TextBox()
        Me.Text17 = New System.Windows.Forms.TextBox()
        Me.Check2 = New System.Windows.Forms.CheckBox()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.Text16 = New System.Windows.Forms.TextBox()
        Me.Text12 = New System.Windows.Forms.TextBox()
        Me.Text11 = New System.Windows.Forms.TextBox()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me.Text7 = New System.Windows.Forms.TextBox()
        Me.Text8 = New System.Windows.Forms.TextBox()
        Me.Text9 = New System.Windows.Forms.TextBox()
        Me.Text6 = New System.Windows.Forms.TextBox()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.MaskEdBox6 = New System.Windows.Forms.MaskedTextBox()
        Me.MaskEdBox7 = New System.Windows.Forms.MaskedTextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.Label11.Location = New System.Drawing.Point(12, 12)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(230, 22)
        Me.Label11.TabIndex = 0
        Me.Frame6.Location = New System.Drawing.Point(257, 12)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Size = New System.Drawing.Size(230, 24)
        Me.Frame6.TabIndex = 1
        Me.Frame6.Text = "Frame6"
        Me.MaskEdBox1.Location = New System.Drawing.Point(502, 12)
        Me.MaskEdBox1.Name = "MaskEdBox1"
        Me.MaskEdBox1.Size = New System.Drawing.Size(230, 22)
        Me.MaskEdBox1.TabIndex = 2
        Me.Text20.Location = New System.Drawing.Point(747, 12)
        Me.Text20.Name = "Text20"
        Me.Text20.Size = New System.Drawing.Size(230, 22)
        Me.Text20.TabIndex = 3
        Me.Text13.Location = New System.Drawing.Point(12, 40)
        Me.Text13.Name = "Text13"
        Me.Text13.Size = New System.Drawing.Size(230, 22)
        Me.Text13.TabIndex = 4
        Me.Text19.Location = New System.Drawing.Point(257, 40)
        Me.Text19.Name = "Text19"
        Me.Text19.Size = New System.Drawing.Size(230, 22)
        Me.Text19.TabIndex = 5
        Me.Text15.Location = New System.Drawing.Point(502, 40)
        Me.Text15.Name = "Text15"
        Me.Text15.Size = New System.Drawing.Size(230, 22)
        Me.Text15.TabIndex = 6
        Me.Text14.Location = New System.Drawing.Point(747, 40)
        Me.Text14.Name = "Text14"
        Me.Text14.Size = New System.Drawing.Size(230, 22)
        Me.Text14.TabIndex = 7
        Me.Text2.Location = New System.Drawing.Point(12, 68)
        Me.Text2.Name = "Text2"
        Me.Text2.Size = New System.Drawing.Size(230, 22)
        Me.Text2.TabIndex = 8
        Me.txtfromamt.Location = New System.Drawing.Point(257, 68)
        Me.txtfromamt.Name = "txtfromamt"
        Me.txtfromamt.Size = New System.Drawing.Size(230, 22)
        Me.txtfromamt.TabIndex = 9
        Me.Text25.Location = New System.Drawing.Point(502, 68)
        Me.Text25.Name = "Text25"
        Me.Text25.Size = New System.Drawing.Size(230, 22)
        Me.Text25.TabIndex = 10
        Me.txttoAmt.Location = New System.Drawing.Point(747, 68)
        Me.txttoAmt.Name = "txttoAmt"
        Me.txttoAmt.Size = New System.Drawing.Size(230, 22)
        Me.txttoAmt.TabIndex = 11
        Me.txtToqty.Location = New System.Drawing.Point(12, 96)
        Me.txtToqty.Name = "txtToqty"
        Me.txtToqty.Size = New System.Drawing.Size(230, 22)
        Me.txtToqty.TabIndex = 12
        Me.txtfrmqty.Location = New System.Drawing.Point(257, 96)
        Me.txtfrmqty.Name = "txtfrmqty"
        Me.txtfrmqty.Size = New System.Drawing.Size(230, 22)
        Me.txtfrmqty.TabIndex = 13
        Me.txtCommperQty.Location = New System.Drawing.Point(502, 96)
        Me.txtCommperQty.Name = "txtCommperQty"
        Me.txtCommperQty.Size = New System.Drawing.Size(230, 22)
        Me.txtCommperQty.TabIndex = 14
        Me.Label13.Location = New System.Drawing.Point(747, 96)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(230, 22)
        Me.Label13.TabIndex = 15
        Me.Text22.Location = New System.Drawing.Point(12, 124)
        Me.Text22.Name = "Text22"
        Me.Text22.Size = New System.Drawing.Size(230, 22)
        Me.Text22.TabIndex = 16
        Me.Text1.Location = New System.Drawing.Point(257, 124)
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(230, 22)
        Me.Text1.TabIndex = 17
        Me.MaskEdBox2.Location = New System.Drawing.Point(502, 124)
        Me.MaskEdBox2.Name = "MaskEdBox2"
        Me.MaskEdBox2.Size = New System.Drawing.Size(230, 22)
        Me.MaskEdBox2.TabIndex = 18
        Me.MaskEdBox3.Location = New System.Drawing.Point(747, 124)
        Me.MaskEdBox3.Name = "MaskEdBox3"
        Me.MaskEdBox3.Size = New System.Drawing.Size(230, 22)
        Me.MaskEdBox3.TabIndex = 19
        Me.MaskEdBox4.Location = New System.Drawing.Point(12, 152)
        Me.MaskEdBox4.Name = "MaskEdBox4"
        Me.MaskEdBox4.Size = New System.Drawing.Size(230, 22)
        Me.MaskEdBox4.TabIndex = 20
        Me.MaskEdBox5.Location = New System.Drawing.Point(257, 152)
        Me.MaskEdBox5.Name = "MaskEdBox5"
        Me.MaskEdBox5.Size = New System.Drawing.Size(230, 22)
        Me.MaskEdBox5.TabIndex = 21
        Me.Label12.Location = New System.Drawing.Point(502, 152)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(230, 22)
        Me.Label12.TabIndex = 22
        Me.Label10.Location = New System.Drawing.Point(747, 152)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(230, 22)
        Me.Label10.TabIndex = 23
        Me.Label6.Location = New System.Drawing.Point(12, 180)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(230, 22)
        Me.Label6.TabIndex = 24
        Me.Label1.Location = New System.Drawing.Point(257, 180)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(230, 22)
        Me.Label1.TabIndex = 25
        Me.Frame1.Location = New System.Drawing.Point(502, 180)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(230, 24)
        Me.Frame1.TabIndex = 26
        Me.Frame1.Text = "Frame1"
        Me.Text3.Location = New System.Drawing.Point(747, 180)
        Me.Text3.Name = "Text3"
        Me.Text3.Size = New System.Drawing.Size(230, 22)
        Me.Text3.TabIndex = 27
        Me.Frame2.Location = New System.Drawing.Point(12, 208)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(230, 24)
        Me.Frame2.TabIndex = 28
        Me.Text27.Location = New System.Drawing.Point(257, 208)
        Me.Text27.Name = "Text27"
        Me.Text27.Size = New System.Drawing.Size(230, 22)
        Me.Text27.TabIndex = 29
        Me.Text26.Location = New System.Drawing.Point(502, 208)
        Me.Text26.Name = "Text26"
        Me.Text26.Size = New System.Drawing.Size(230, 22)
        Me.Text26.TabIndex = 30
        Me.Text24.Location = New System.Drawing.Point(747, 208)
        Me.Text24.Name = "Text24"
        Me.Text24.Size = New System.Drawing.Size(230, 22)
        Me.Text24.TabIndex = 31
        Me.Text23.Location = New System.Drawing.Point(12, 236)
        Me.Text23.Name = "Text23"
        Me.Text23.Size = New System.Drawing.Size(230, 22)
        Me.Text23.TabIndex = 32
        Me.Text21.Location = New System.Drawing.Point(257, 236)
        Me.Text21.Name = "Text21"
        Me.Text21.Size = New System.Drawing.Size(230, 22)
        Me.Text21.TabIndex = 33
        Me.Text18.Location = New System.Drawing.Point(502, 236)
        Me.Text18.Name = "Text18"
        Me.Text18.Size = New System.Drawing.Size(230, 22)
        Me.Text18.TabIndex = 34
        Me.Text17.Location = New System.Drawing.Point(747, 236)
        Me.Text17.Name = "Text17"
        Me.Text17.Size = New System.Drawing.Size(230, 22)
        Me.Text17.TabIndex = 35
        Me.Check2.Location = New System.Drawing.Point(12, 264)
        Me.Check2.Name = "Check2"
        Me.Check2.Size = New System.Drawing.Size(230, 22)
        Me.Check2.TabIndex = 36
        Me.Check2.Text = "Check2"
        Me.Check1.Location = New System.Drawing.Point(257, 264)
        Me.Check1.Name = "Check1"
        Me.Check1.Size = New System.Drawing.Size(230, 22)
        Me.Check1.TabIndex = 37
        Me.Check1.Text = "Check1"
        Me.Text16.Location = New System.Drawing.Point(502, 264)
        Me.Text16.Name = "Text16"
        Me.Text16.Size = New System.Drawing.Size(230, 22)
        Me.Text16.TabIndex = 38
        Me.Text12.Location = New System.Drawing.Point(747, 264)
        Me.Text12.Name = "Text12"
        Me.Text12.Size = New System.Drawing.Size(230, 22)
        Me.Text12.TabIndex = 39
        Me.Text11.Location = New System.Drawing.Point(12, 292)
        Me.Text11.Name = "Text11"
        Me.Text11.Size = New System.Drawing.Size(230, 22)
        Me.Text11.TabIndex = 40
        Me.Text10.Location = New System.Drawing.Point(257, 292)
        Me.Text10.Name = "Text10"
        Me.Text10.Size = New System.Drawing.Size(230, 22)
        Me.Text10.TabIndex = 41
        Me.Text7.Location = New System.Drawing.Point(502, 292)
        Me.Text7.Name = "Text7"
        Me.Text7.Size = New System.Drawing.Size(230, 22)
        Me.Text7.TabIndex = 42
        Me.Text8.Location = New System.Drawing.Point(747, 292)
        Me.Text8.Name = "Text8"
        Me.Text8.Size = New System.Drawing.Size(230, 22)
        Me.Text8.TabIndex = 43
        Me.Text9.Location = New System.Drawing.Point(12, 320)
        Me.Text9.Name = "Text9"
        Me.Text9.Size = New System.Drawing.Size(230, 22)
        Me.Text9.TabIndex = 44
        Me.Text6.Location = New System.Drawing.Point(257, 320)
        Me.Text6.Name = "Text6"
        Me.Text6.Size = New System.Drawing.Size(230, 22)
        Me.Text6.TabIndex = 45
        Me.Text5.Location = New System.Drawing.Point(502, 320)
        Me.Text5.Name = "Text5"
        Me.Text5.Size = New System.Drawing.Size(230, 22)
        Me.Text5.TabIndex = 46
        Me.Text4.Location = New System.Drawing.Point(747, 320)
        Me.Text4.Name = "Text4"
        Me.Text4.Size = New System.Drawing.Size(230, 22)
        Me.Text4.TabIndex = 47
        Me.MaskEdBox6.Location = New System.Drawing.Point(12, 348)
        Me.MaskEdBox6.Name = "MaskEdBox6"
        Me.MaskEdBox6.Size = New System.Drawing.Size(230, 22)
        Me.MaskEdBox6.TabIndex = 48
        Me.MaskEdBox7.Location = New System.Drawing.Point(257, 348)
        Me.MaskEdBox7.Name = "MaskEdBox7"
        Me.MaskEdBox7.Size = New System.Drawing.Size(230, 22)
        Me.MaskEdBox7.TabIndex = 49
        Me.Label18.Location = New System.Drawing.Point(502, 348)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(230, 22)
        Me.Label18.TabIndex = 50
        Me.Label17.Location = New System.Drawing.Point(747, 348)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(230, 22)
        Me.Label17.TabIndex = 51
        Me.Label16.Location = New System.Drawing.Point(12, 376)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(230, 22)
        Me.Label16.TabIndex = 52
        Me.Label9.Location = New System.Drawing.Point(257, 376)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(230, 22)
        Me.Label9.TabIndex = 53
        Me.Label15.Location = New System.Drawing.Point(502, 376)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(230, 22)
        Me.Label15.TabIndex = 54
        Me.Label14.Location = New System.Drawing.Point(747, 376)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(230, 22)
        Me.Label14.TabIndex = 55
        Me.MSHFlexGrid2.Location = New System.Drawing.Point(12, 412)
        Me.MSHFlexGrid2.Name = "MSHFlexGrid2"
        Me.MSHFlexGrid2.Size = New System.Drawing.Size(960, 170)
        Me.MSHFlexGrid2.TabIndex = 56
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(12, 590)
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(960, 170)
        Me.MSHFlexGrid1.TabIndex = 57
        Me.Command4.Location = New System.Drawing.Point(12, 768)
        Me.Command4.Name = "Command4"
        Me.Command4.Size = New System.Drawing.Size(92, 28)
        Me.Command4.TabIndex = 58
        Me.Command4.Text = "Command4"
        Me.Command4.UseVisualStyleBackColor = True
        Me.Command6.Location = New System.Drawing.Point(110, 768)
        Me.Command6.Name = "Command6"
        Me.Command6.Size = New System.Drawing.Size(92, 28)
        Me.Command6.TabIndex = 59
        Me.Command6.Text = "Command6"
        Me.Command6.UseVisualStyleBackColor = True
        Me.Command2.Location = New System.Drawing.Point(208, 768)
        Me.Command2.Name = "Command2"
        Me.Command2.Size = New System.Drawing.Size(92, 28)
        Me.Command2.TabIndex = 60
        Me.Command2.Text = "Command2"
        Me.Command2.UseVisualStyleBackColor = True
        Me.Command1.Location = New System.Drawing.Point(306, 768)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(92, 28)
        Me.Command1.TabIndex = 61
        Me.Command1.Text = "Command1"
        Me.Command1.UseVisualStyleBackColor = True
        Me.Command3.Location = New System.Drawing.Point(404, 768)
        Me.Command3.Name = "Command3"
        Me.Command3.Size = New System.Drawing.Size(92, 28)
        Me.Command3.TabIndex = 62
        Me.Command3.Text = "Command3"
        Me.Command3.UseVisualStyleBackColor = True
        Me.Command5.Location = New System.Drawing.Point(502, 768)
        Me.Command5.Name = "Command5"
        Me.Command5.Size = New System.Drawing.Size(92, 28)
        Me.Command5.TabIndex = 63
        Me.Command5.Text = "Command5"
        Me.Command5.UseVisualStyleBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(990, 700)
        Me.Controls.Add(Me.Command5)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command6)
        Me.Controls.Add(Me.Command4)
        Me.Controls.Add(Me.MSHFlexGrid1)
        Me.Controls.Add(Me.MSHFlexGrid2)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.MaskEdBox7)
        Me.Controls.Add(Me.MaskEdBox6)
        Me.Controls.Add(Me.Text4)
        Me.Controls.Add(Me.Text5)
        Me.Controls.Add(Me.Text6)
        Me.Controls.Add(Me.Text9)
        Me.Controls.Add(Me.Text8)
        Me.Controls.Add(Me.Text7)
        Me.Controls.Add(Me.Text10)
        Me.Controls.Add(Me.Text11)
        Me.Controls.Add(Me.Text12)
        Me.Controls.Add(Me.Text16)
        Me.Controls.Add(Me.Check1)
        Me.Controls.Add(Me.Check2)
        Me.Controls.Add(Me.Text17)
        Me.Controls.Add(Me.Text18)
        Me.Controls.Add(Me.Text21)
        Me.Controls.Add(Me.Text23)
        Me.Controls.Add(Me.Text24)
        Me.Controls.Add(Me.Text26)
        Me.Controls.Add(Me.Text27)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Text3)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.MaskEdBox5)
        Me.Controls.Add(Me.MaskEdBox4)
        Me.Controls.Add(Me.MaskEdBox3)
        Me.Controls.Add(Me.MaskEdBox2)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.Text22)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtCommperQty)
        Me.Controls.Add(Me.txtfrmqty)
        Me.Controls.Add(Me.txtToqty)
        Me.Controls.Add(Me.txttoAmt)
        Me.Controls.Add(Me.Text25)
        Me.Controls.Add(Me.txtfromamt)
        Me.Controls.Add(Me.Text2)
        Me.Controls.Add(Me.Text14)
        Me.Controls.Add(Me.Text15)
        Me.Controls.Add(Me.Text19)
        Me.Controls.Add(Me.Text13)
        Me.Controls.Add(Me.Text20)
        Me.Controls.Add(Me.MaskEdBox1)
        Me.Controls.Add(Me.Frame6)
        Me.Controls.Add(Me.Label11)
        Me.KeyPreview = True
        Me.Name = "SK_FrmPrdComission"
        Me.Text = "Commission Entry"
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
