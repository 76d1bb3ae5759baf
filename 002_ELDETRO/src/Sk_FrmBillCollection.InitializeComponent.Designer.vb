Partial Class Sk_FrmBillCollection

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.MaskEdBox1 = New System.Windows.Forms.MaskedTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Text6 = New System.Windows.Forms.TextBox()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Text17 = New System.Windows.Forms.TextBox()
        Me.Text16 = New System.Windows.Forms.TextBox()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Option1 = New System.Windows.Forms.RadioButton()
        Me.Option2 = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.MaskEdBox2 = New System.Windows.Forms.MaskedTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.MaskEdBox4 = New System.Windows.Forms.MaskedTextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.Text11 = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Text14 = New System.Windows.Forms.TextBox()
        Me.Text12 = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Text15 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Text8 = New System.Windows.Forms.TextBox()
        Me.Text9 = New System.Windows.Forms.TextBox()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Text20 = New System.Windows.Forms.TextBox()
        Me.MaskEdBox3 = New System.Windows.Forms.MaskedTextBox()
        Me.Picture3 = New System.Windows.Forms.Panel()
        Me.Frame6 = New System.Windows.Forms.GroupBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Frame7 = New System.Windows.Forms.GroupBox()
        Me.Text7 = New System.Windows.Forms.TextBox()
        Me.Text18 = New System.Windows.Forms.TextBox()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.Check2 = New System.Windows.Forms.CheckBox()
        Me.Check3 = New System.Windows.Forms.CheckBox()
        Me.Check4 = New System.Windows.Forms.CheckBox()
        Me.Check5 = New System.Windows.Forms.CheckBox()
        Me.Check7 = New System.Windows.Forms.CheckBox()
        Me.chkFlag = New System.Windows.Forms.CheckBox()
        Me.Frame1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame7.SuspendLayout()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.Frame1.Location = New System.Drawing.Point(8, 4)
        Me.Frame1.Size = New System.Drawing.Size(975, 72)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Text = " Collection "
        Me.Label1.Location = New System.Drawing.Point(10, 20)
        Me.Label1.Size = New System.Drawing.Size(40, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "No."
        Me.Text1.Location = New System.Drawing.Point(55, 18)
        Me.Text1.Size = New System.Drawing.Size(90, 20)
        Me.Text1.Name = "Text1"
        Me.Text1.TabIndex = 0
        Me.Label2.Location = New System.Drawing.Point(155, 20)
        Me.Label2.Size = New System.Drawing.Size(35, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Date"
        Me.MaskEdBox1.Location = New System.Drawing.Point(192, 18)
        Me.MaskEdBox1.Size = New System.Drawing.Size(80, 20)
        Me.MaskEdBox1.Name = "MaskEdBox1"
        Me.MaskEdBox1.TabIndex = 1
        Me.MaskEdBox1.Mask = "##/##/####"
        Me.Label3.Location = New System.Drawing.Point(285, 20)
        Me.Label3.Size = New System.Drawing.Size(60, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Cash A/c"
        Me.Text10.Location = New System.Drawing.Point(345, 18)
        Me.Text10.Size = New System.Drawing.Size(40, 20)
        Me.Text10.Name = "Text10"
        Me.Text10.TabIndex = 2
        Me.Text10.Visible = False
        Me.Text2.Location = New System.Drawing.Point(345, 18)
        Me.Text2.Size = New System.Drawing.Size(200, 20)
        Me.Text2.Name = "Text2"
        Me.Text2.TabIndex = 3
        Me.Label4.Location = New System.Drawing.Point(555, 20)
        Me.Label4.Size = New System.Drawing.Size(70, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Cheque A/c"
        Me.Text5.Location = New System.Drawing.Point(625, 18)
        Me.Text5.Size = New System.Drawing.Size(40, 20)
        Me.Text5.Name = "Text5"
        Me.Text5.TabIndex = 4
        Me.Text5.Visible = False
        Me.Text3.Location = New System.Drawing.Point(625, 18)
        Me.Text3.Size = New System.Drawing.Size(200, 20)
        Me.Text3.Name = "Text3"
        Me.Text3.TabIndex = 5
        Me.Label5.Location = New System.Drawing.Point(285, 46)
        Me.Label5.Size = New System.Drawing.Size(60, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Disc. A/c"
        Me.Text6.Location = New System.Drawing.Point(345, 44)
        Me.Text6.Size = New System.Drawing.Size(40, 20)
        Me.Text6.Name = "Text6"
        Me.Text6.TabIndex = 6
        Me.Text6.Visible = False
        Me.Text4.Location = New System.Drawing.Point(345, 44)
        Me.Text4.Size = New System.Drawing.Size(200, 20)
        Me.Text4.Name = "Text4"
        Me.Text4.TabIndex = 7
        Me.Label18.Location = New System.Drawing.Point(555, 46)
        Me.Label18.Size = New System.Drawing.Size(70, 16)
        Me.Label18.Name = "Label18"
        Me.Label18.Text = "Collected By"
        Me.Text17.Location = New System.Drawing.Point(625, 44)
        Me.Text17.Size = New System.Drawing.Size(40, 20)
        Me.Text17.Name = "Text17"
        Me.Text17.TabIndex = 8
        Me.Text17.Visible = False
        Me.Text16.Location = New System.Drawing.Point(625, 44)
        Me.Text16.Size = New System.Drawing.Size(200, 20)
        Me.Text16.Name = "Text16"
        Me.Text16.TabIndex = 9
        Me.Frame2.Location = New System.Drawing.Point(8, 80)
        Me.Frame2.Size = New System.Drawing.Size(975, 72)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Text = " Bills "
        Me.Option1.Location = New System.Drawing.Point(10, 18)
        Me.Option1.Size = New System.Drawing.Size(90, 20)
        Me.Option1.Name = "Option1"
        Me.Option1.TabIndex = 10
        Me.Option1.Text = "&Date Wise"
        Me.Option2.Location = New System.Drawing.Point(10, 44)
        Me.Option2.Size = New System.Drawing.Size(90, 20)
        Me.Option2.Name = "Option2"
        Me.Option2.TabIndex = 11
        Me.Option2.Text = "&Party Wise"
        Me.Label6.Location = New System.Drawing.Point(110, 20)
        Me.Label6.Size = New System.Drawing.Size(80, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Bill Date From"
        Me.MaskEdBox2.Location = New System.Drawing.Point(192, 18)
        Me.MaskEdBox2.Size = New System.Drawing.Size(80, 20)
        Me.MaskEdBox2.Name = "MaskEdBox2"
        Me.MaskEdBox2.TabIndex = 12
        Me.MaskEdBox2.Mask = "##/##/####"
        Me.Label7.Location = New System.Drawing.Point(110, 46)
        Me.Label7.Size = New System.Drawing.Size(80, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Bill Date To"
        Me.MaskEdBox4.Location = New System.Drawing.Point(192, 44)
        Me.MaskEdBox4.Size = New System.Drawing.Size(80, 20)
        Me.MaskEdBox4.Name = "MaskEdBox4"
        Me.MaskEdBox4.TabIndex = 13
        Me.MaskEdBox4.Mask = "##/##/####"
        Me.Label8.Location = New System.Drawing.Point(285, 20)
        Me.Label8.Size = New System.Drawing.Size(60, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Salesman"
        Me.Text13.Location = New System.Drawing.Point(345, 18)
        Me.Text13.Size = New System.Drawing.Size(40, 20)
        Me.Text13.Name = "Text13"
        Me.Text13.TabIndex = 14
        Me.Text13.Visible = False
        Me.Text11.Location = New System.Drawing.Point(345, 18)
        Me.Text11.Size = New System.Drawing.Size(200, 20)
        Me.Text11.Name = "Text11"
        Me.Text11.TabIndex = 15
        Me.Label19.Location = New System.Drawing.Point(285, 46)
        Me.Label19.Size = New System.Drawing.Size(60, 16)
        Me.Label19.Name = "Label19"
        Me.Label19.Text = "H.Q."
        Me.Text14.Location = New System.Drawing.Point(345, 44)
        Me.Text14.Size = New System.Drawing.Size(40, 20)
        Me.Text14.Name = "Text14"
        Me.Text14.TabIndex = 16
        Me.Text14.Visible = False
        Me.Text12.Location = New System.Drawing.Point(345, 44)
        Me.Text12.Size = New System.Drawing.Size(200, 20)
        Me.Text12.Name = "Text12"
        Me.Text12.TabIndex = 17
        Me.Label20.Location = New System.Drawing.Point(555, 20)
        Me.Label20.Size = New System.Drawing.Size(70, 16)
        Me.Label20.Name = "Label20"
        Me.Label20.Text = "Bill No."
        Me.Text15.Location = New System.Drawing.Point(625, 18)
        Me.Text15.Size = New System.Drawing.Size(120, 20)
        Me.Text15.Name = "Text15"
        Me.Text15.TabIndex = 18
        Me.Label17.Location = New System.Drawing.Point(555, 46)
        Me.Label17.Size = New System.Drawing.Size(70, 16)
        Me.Label17.Name = "Label17"
        Me.Label17.Text = "Party"
        Me.Text8.Location = New System.Drawing.Point(625, 44)
        Me.Text8.Size = New System.Drawing.Size(120, 20)
        Me.Text8.Name = "Text8"
        Me.Text8.TabIndex = 19
        Me.Text8.Text = "1"
        Me.Text9.Location = New System.Drawing.Point(755, 44)
        Me.Text9.Size = New System.Drawing.Size(60, 20)
        Me.Text9.Name = "Text9"
        Me.Text9.TabIndex = 20
        Me.Text9.Visible = False
        Me.Frame3.Location = New System.Drawing.Point(8, 156)
        Me.Frame3.Size = New System.Drawing.Size(975, 330)
        Me.Frame3.Name = "Frame3"
        Me.Text20.Location = New System.Drawing.Point(5, 16)
        Me.Text20.Size = New System.Drawing.Size(100, 20)
        Me.Text20.Name = "Text20"
        Me.Text20.TabIndex = 21
        Me.Text20.Visible = False
        Me.MaskEdBox3.Location = New System.Drawing.Point(5, 16)
        Me.MaskEdBox3.Size = New System.Drawing.Size(100, 20)
        Me.MaskEdBox3.Name = "MaskEdBox3"
        Me.MaskEdBox3.TabIndex = 22
        Me.MaskEdBox3.Mask = "##/##/####"
        Me.MaskEdBox3.Visible = False
        Me.Picture3.Location = New System.Drawing.Point(5, 16)
        Me.Picture3.Size = New System.Drawing.Size(10, 10)
        Me.Picture3.Name = "Picture3"
        Me.Picture3.Visible = False
        Me.Frame6.Location = New System.Drawing.Point(620, 230)
        Me.Frame6.Size = New System.Drawing.Size(340, 84)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Text = " Search "
        Me.Frame6.Visible = False
        Me.Label55.Location = New System.Drawing.Point(10, 20)
        Me.Label55.Size = New System.Drawing.Size(320, 16)
        Me.Label55.Name = "Label55"
        Me.Label21.Location = New System.Drawing.Point(10, 44)
        Me.Label21.Size = New System.Drawing.Size(320, 20)
        Me.Label21.Name = "Label21"
        Me.Label21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(5, 16)
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(962, 306)
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.TabIndex = 23
        Me.Frame4.Location = New System.Drawing.Point(8, 490)
        Me.Frame4.Size = New System.Drawing.Size(600, 60)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Text = " Total "
        Me.Label9.Location = New System.Drawing.Point(10, 16)
        Me.Label9.Size = New System.Drawing.Size(70, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Collection"
        Me.Label12.Location = New System.Drawing.Point(10, 34)
        Me.Label12.Size = New System.Drawing.Size(90, 18)
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "0.00"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label10.Location = New System.Drawing.Point(150, 16)
        Me.Label10.Size = New System.Drawing.Size(70, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "Cash"
        Me.Label13.Location = New System.Drawing.Point(150, 34)
        Me.Label13.Size = New System.Drawing.Size(90, 18)
        Me.Label13.Name = "Label13"
        Me.Label13.Text = "0.00"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label11.Location = New System.Drawing.Point(290, 16)
        Me.Label11.Size = New System.Drawing.Size(70, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "Cheque"
        Me.Label14.Location = New System.Drawing.Point(290, 34)
        Me.Label14.Size = New System.Drawing.Size(90, 18)
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "0.00"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label15.Location = New System.Drawing.Point(430, 16)
        Me.Label15.Size = New System.Drawing.Size(70, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Text = "Discount"
        Me.Label16.Location = New System.Drawing.Point(430, 34)
        Me.Label16.Size = New System.Drawing.Size(90, 18)
        Me.Label16.Name = "Label16"
        Me.Label16.Text = "0.00"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Frame5.Location = New System.Drawing.Point(615, 490)
        Me.Frame5.Size = New System.Drawing.Size(368, 60)
        Me.Frame5.Name = "Frame5"
        Me.Command3.Location = New System.Drawing.Point(8, 16)
        Me.Command3.Size = New System.Drawing.Size(80, 32)
        Me.Command3.Name = "Command3"
        Me.Command3.TabIndex = 24
        Me.Command3.Text = "&Accept"
        Me.Command3.BackColor = System.Drawing.Color.Lime
        Me.Command1.Location = New System.Drawing.Point(96, 16)
        Me.Command1.Size = New System.Drawing.Size(90, 32)
        Me.Command1.Name = "Command1"
        Me.Command1.TabIndex = 25
        Me.Command1.Text = "Accept &Print"
        Me.Command1.BackColor = System.Drawing.Color.Lime
        Me.Command4.Location = New System.Drawing.Point(194, 16)
        Me.Command4.Size = New System.Drawing.Size(80, 32)
        Me.Command4.Name = "Command4"
        Me.Command4.TabIndex = 26
        Me.Command4.Text = "&Delete"
        Me.Command4.BackColor = System.Drawing.Color.Lime
        Me.Command5.Location = New System.Drawing.Point(282, 16)
        Me.Command5.Size = New System.Drawing.Size(80, 32)
        Me.Command5.Name = "Command5"
        Me.Command5.TabIndex = 27
        Me.Command5.Text = "&Close"
        Me.Command5.BackColor = System.Drawing.Color.Lime
        Me.Frame7.Location = New System.Drawing.Point(8, 554)
        Me.Frame7.Size = New System.Drawing.Size(300, 30)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Visible = False
        Me.Text7.Location = New System.Drawing.Point(4, 4)
        Me.Text7.Size = New System.Drawing.Size(40, 20)
        Me.Text7.Name = "Text7"
        Me.Text7.TabIndex = 28
        Me.Text18.Location = New System.Drawing.Point(48, 4)
        Me.Text18.Size = New System.Drawing.Size(40, 20)
        Me.Text18.Name = "Text18"
        Me.Text18.TabIndex = 29
        Me.Check1.Location = New System.Drawing.Point(92, 4)
        Me.Check1.Size = New System.Drawing.Size(20, 20)
        Me.Check1.Name = "Check1"
        Me.Check1.TabIndex = 30
        Me.Check2.Location = New System.Drawing.Point(114, 4)
        Me.Check2.Size = New System.Drawing.Size(20, 20)
        Me.Check2.Name = "Check2"
        Me.Check2.TabIndex = 31
        Me.Check3.Location = New System.Drawing.Point(136, 4)
        Me.Check3.Size = New System.Drawing.Size(20, 20)
        Me.Check3.Name = "Check3"
        Me.Check3.TabIndex = 32
        Me.Check4.Location = New System.Drawing.Point(158, 4)
        Me.Check4.Size = New System.Drawing.Size(20, 20)
        Me.Check4.Name = "Check4"
        Me.Check4.TabIndex = 33
        Me.Check5.Location = New System.Drawing.Point(180, 4)
        Me.Check5.Size = New System.Drawing.Size(20, 20)
        Me.Check5.Name = "Check5"
        Me.Check5.TabIndex = 34
        Me.Check7.Location = New System.Drawing.Point(202, 4)
        Me.Check7.Size = New System.Drawing.Size(20, 20)
        Me.Check7.Name = "Check7"
        Me.Check7.TabIndex = 35
        Me.chkFlag.Location = New System.Drawing.Point(224, 4)
        Me.chkFlag.Size = New System.Drawing.Size(20, 20)
        Me.chkFlag.Name = "chkFlag"
        Me.chkFlag.TabIndex = 36
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.Text1)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.MaskEdBox1)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.Text10)
        Me.Frame1.Controls.Add(Me.Text2)
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.Controls.Add(Me.Text5)
        Me.Frame1.Controls.Add(Me.Text3)
        Me.Frame1.Controls.Add(Me.Label5)
        Me.Frame1.Controls.Add(Me.Text6)
        Me.Frame1.Controls.Add(Me.Text4)
        Me.Frame1.Controls.Add(Me.Label18)
        Me.Frame1.Controls.Add(Me.Text17)
        Me.Frame1.Controls.Add(Me.Text16)
        Me.Frame2.Controls.Add(Me.Option1)
        Me.Frame2.Controls.Add(Me.Option2)
        Me.Frame2.Controls.Add(Me.Label6)
        Me.Frame2.Controls.Add(Me.MaskEdBox2)
        Me.Frame2.Controls.Add(Me.Label7)
        Me.Frame2.Controls.Add(Me.MaskEdBox4)
        Me.Frame2.Controls.Add(Me.Label8)
        Me.Frame2.Controls.Add(Me.Text13)
        Me.Frame2.Controls.Add(Me.Text11)
        Me.Frame2.Controls.Add(Me.Label19)
        Me.Frame2.Controls.Add(Me.Text14)
        Me.Frame2.Controls.Add(Me.Text12)
        Me.Frame2.Controls.Add(Me.Label20)
        Me.Frame2.Controls.Add(Me.Text15)
        Me.Frame2.Controls.Add(Me.Label17)
        Me.Frame2.Controls.Add(Me.Text8)
        Me.Frame2.Controls.Add(Me.Text9)
        Me.Frame3.Controls.Add(Me.Text20)
        Me.Frame3.Controls.Add(Me.MaskEdBox3)
        Me.Frame3.Controls.Add(Me.Picture3)
        Me.Frame3.Controls.Add(Me.Frame6)
        Me.Frame6.Controls.Add(Me.Label55)
        Me.Frame6.Controls.Add(Me.Label21)
        Me.Frame3.Controls.Add(Me.MSHFlexGrid1)
        Me.Frame4.Controls.Add(Me.Label9)
        Me.Frame4.Controls.Add(Me.Label12)
        Me.Frame4.Controls.Add(Me.Label10)
        Me.Frame4.Controls.Add(Me.Label13)
        Me.Frame4.Controls.Add(Me.Label11)
        Me.Frame4.Controls.Add(Me.Label14)
        Me.Frame4.Controls.Add(Me.Label15)
        Me.Frame4.Controls.Add(Me.Label16)
        Me.Frame5.Controls.Add(Me.Command3)
        Me.Frame5.Controls.Add(Me.Command1)
        Me.Frame5.Controls.Add(Me.Command4)
        Me.Frame5.Controls.Add(Me.Command5)
        Me.Frame7.Controls.Add(Me.Text7)
        Me.Frame7.Controls.Add(Me.Text18)
        Me.Frame7.Controls.Add(Me.Check1)
        Me.Frame7.Controls.Add(Me.Check2)
        Me.Frame7.Controls.Add(Me.Check3)
        Me.Frame7.Controls.Add(Me.Check4)
        Me.Frame7.Controls.Add(Me.Check5)
        Me.Frame7.Controls.Add(Me.Check7)
        Me.Frame7.Controls.Add(Me.chkFlag)
        '
        'Sk_FrmBillCollection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(255, 224, 192)
        Me.ClientSize = New System.Drawing.Size(991, 590)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.Frame7)
        Me.KeyPreview = True
        Me.Name = "Sk_FrmBillCollection"
        Me.Text = "Money Receipt (Bill Wise)"
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame6.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Frame7.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

End Class
