Partial Class Form331

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Text102 = New System.Windows.Forms.MaskedTextBox()
        Me.Text103 = New System.Windows.Forms.MaskedTextBox()
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Text2 = New System.Windows.Forms.RichTextBox()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me.Text9 = New System.Windows.Forms.TextBox()
        Me.Text41 = New System.Windows.Forms.TextBox()
        Me.Text40 = New System.Windows.Forms.TextBox()
        Me.Text101 = New System.Windows.Forms.MaskedTextBox()
        Me.Command6 = New System.Windows.Forms.Button()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Text12 = New System.Windows.Forms.TextBox()
        Me.Text8 = New System.Windows.Forms.TextBox()
        Me.Text7 = New System.Windows.Forms.TextBox()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Text6 = New System.Windows.Forms.TextBox()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.Text11 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Check3 = New System.Windows.Forms.CheckBox()
        Me.Text14 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.BtnAcceptPrint = New System.Windows.Forms.Button()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Text102
        '
        Me.Text102.Location = New System.Drawing.Point(190, 134)
        Me.Text102.Size = New System.Drawing.Size(85, 20)
        Me.Text102.Name = "Text102"
        Me.Text102.TabIndex = 0
        '
        'Text103
        '
        Me.Text103.Location = New System.Drawing.Point(615, 134)
        Me.Text103.Size = New System.Drawing.Size(85, 20)
        Me.Text103.Name = "Text103"
        Me.Text103.TabIndex = 1
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.TabIndex = 2
        '
        'Text2
        '
        Me.Text2.Location = New System.Drawing.Point(466, 42)
        Me.Text2.Size = New System.Drawing.Size(310, 48)
        Me.Text2.Name = "Text2"
        Me.Text2.TabIndex = 3
        '
        'Text10
        '
        Me.Text10.Location = New System.Drawing.Point(316, 44)
        Me.Text10.Size = New System.Drawing.Size(40, 20)
        Me.Text10.Name = "Text10"
        Me.Text10.TabIndex = 4
        '
        'Text9
        '
        Me.Text9.Location = New System.Drawing.Point(85, 44)
        Me.Text9.Size = New System.Drawing.Size(227, 20)
        Me.Text9.Name = "Text9"
        Me.Text9.TabIndex = 5
        '
        'Text41
        '
        Me.Text41.Location = New System.Drawing.Point(626, 18)
        Me.Text41.Size = New System.Drawing.Size(40, 20)
        Me.Text41.Name = "Text41"
        Me.Text41.TabIndex = 6
        '
        'Text40
        '
        Me.Text40.Location = New System.Drawing.Point(402, 18)
        Me.Text40.Size = New System.Drawing.Size(220, 20)
        Me.Text40.Name = "Text40"
        Me.Text40.TabIndex = 7
        '
        'Text101
        '
        Me.Text101.Location = New System.Drawing.Point(222, 18)
        Me.Text101.Size = New System.Drawing.Size(90, 20)
        Me.Text101.Name = "Text101"
        Me.Text101.TabIndex = 8
        '
        'Command6
        '
        Me.Command6.Location = New System.Drawing.Point(670, 17)
        Me.Command6.Size = New System.Drawing.Size(30, 22)
        Me.Command6.Name = "Command6"
        Me.Command6.TabIndex = 9
        Me.Command6.Text = "..."
        '
        'Text1
        '
        Me.Text1.Location = New System.Drawing.Point(85, 18)
        Me.Text1.Size = New System.Drawing.Size(80, 20)
        Me.Text1.Name = "Text1"
        Me.Text1.TabIndex = 10
        '
        'Command4
        '
        Me.Command4.Location = New System.Drawing.Point(360, 43)
        Me.Command4.Size = New System.Drawing.Size(30, 22)
        Me.Command4.Name = "Command4"
        Me.Command4.TabIndex = 11
        Me.Command4.Text = "..."
        '
        'Command5
        '
        Me.Command5.Location = New System.Drawing.Point(236, 414)
        Me.Command5.Size = New System.Drawing.Size(110, 28)
        Me.Command5.Name = "Command5"
        Me.Command5.TabIndex = 12
        Me.Command5.Text = ""
        '
        'Command2
        '
        Me.Command2.Location = New System.Drawing.Point(674, 414)
        Me.Command2.Size = New System.Drawing.Size(110, 28)
        Me.Command2.Name = "Command2"
        Me.Command2.TabIndex = 13
        Me.Command2.Text = "E&xit"
        '
        'Command1
        '
        Me.Command1.Location = New System.Drawing.Point(4, 414)
        Me.Command1.Size = New System.Drawing.Size(110, 28)
        Me.Command1.Name = "Command1"
        Me.Command1.TabIndex = 14
        Me.Command1.Text = "&Accept"
        '
        'Frame3
        '
        Me.Frame3.Location = New System.Drawing.Point(4, 372)
        Me.Frame3.Size = New System.Drawing.Size(780, 36)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Text = ""
        '
        'Text12
        '
        Me.Text12.Location = New System.Drawing.Point(106, 134)
        Me.Text12.Size = New System.Drawing.Size(80, 20)
        Me.Text12.Name = "Text12"
        Me.Text12.TabIndex = 15
        '
        'Text8
        '
        Me.Text8.Location = New System.Drawing.Point(232, 382)
        Me.Text8.Size = New System.Drawing.Size(90, 20)
        Me.Text8.Name = "Text8"
        Me.Text8.TabIndex = 16
        '
        'Text7
        '
        Me.Text7.Location = New System.Drawing.Point(95, 382)
        Me.Text7.Size = New System.Drawing.Size(60, 20)
        Me.Text7.Name = "Text7"
        Me.Text7.TabIndex = 17
        '
        'Command3
        '
        Me.Command3.Location = New System.Drawing.Point(704, 133)
        Me.Command3.Size = New System.Drawing.Size(72, 22)
        Me.Command3.Name = "Command3"
        Me.Command3.TabIndex = 18
        Me.Command3.Text = "&Add"
        '
        'Text6
        '
        Me.Text6.Location = New System.Drawing.Point(531, 134)
        Me.Text6.Size = New System.Drawing.Size(80, 20)
        Me.Text6.Name = "Text6"
        Me.Text6.TabIndex = 19
        '
        'Text5
        '
        Me.Text5.Location = New System.Drawing.Point(447, 134)
        Me.Text5.Size = New System.Drawing.Size(80, 20)
        Me.Text5.Name = "Text5"
        Me.Text5.TabIndex = 20
        '
        'Text4
        '
        Me.Text4.Location = New System.Drawing.Point(363, 134)
        Me.Text4.Size = New System.Drawing.Size(80, 20)
        Me.Text4.Name = "Text4"
        Me.Text4.TabIndex = 21
        '
        'Text3
        '
        Me.Text3.Location = New System.Drawing.Point(279, 134)
        Me.Text3.Size = New System.Drawing.Size(80, 20)
        Me.Text3.Name = "Text3"
        Me.Text3.TabIndex = 22
        '
        'Text13
        '
        Me.Text13.Location = New System.Drawing.Point(404, 382)
        Me.Text13.Size = New System.Drawing.Size(80, 20)
        Me.Text13.Name = "Text13"
        Me.Text13.TabIndex = 23
        '
        'Text11
        '
        Me.Text11.Location = New System.Drawing.Point(12, 134)
        Me.Text11.Size = New System.Drawing.Size(90, 20)
        Me.Text11.Name = "Text11"
        Me.Text11.TabIndex = 24
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(340, 384)
        Me.Label16.Size = New System.Drawing.Size(60, 18)
        Me.Label16.Name = "Label16"
        Me.Label16.Text = ""
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(170, 384)
        Me.Label15.Size = New System.Drawing.Size(60, 18)
        Me.Label15.Name = "Label15"
        Me.Label15.Text = "Amount"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(12, 384)
        Me.Label14.Size = New System.Drawing.Size(80, 18)
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "No. of Items"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(615, 116)
        Me.Label11.Size = New System.Drawing.Size(85, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "Commit Date"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(531, 116)
        Me.Label12.Size = New System.Drawing.Size(80, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "Commit Amt."
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(447, 116)
        Me.Label10.Size = New System.Drawing.Size(80, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "Outstanding"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(363, 116)
        Me.Label9.Size = New System.Drawing.Size(80, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Paid"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(279, 116)
        Me.Label8.Size = New System.Drawing.Size(80, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Inv. Amt."
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(106, 116)
        Me.Label7.Size = New System.Drawing.Size(80, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Inv. No."
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 116)
        Me.Label6.Size = New System.Drawing.Size(90, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Type"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(190, 116)
        Me.Label13.Size = New System.Drawing.Size(85, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Text = "Inv. Date"
        '
        'Frame2
        '
        Me.Frame2.Location = New System.Drawing.Point(4, 98)
        Me.Frame2.Size = New System.Drawing.Size(780, 64)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Text = "Invoice"
        '
        'Check3
        '
        Me.Check3.Location = New System.Drawing.Point(12, 70)
        Me.Check3.Size = New System.Drawing.Size(200, 20)
        Me.Check3.Name = "Check3"
        Me.Check3.TabIndex = 25
        Me.Check3.Text = ""
        '
        'Text14
        '
        Me.Text14.Location = New System.Drawing.Point(490, 382)
        Me.Text14.Size = New System.Drawing.Size(80, 20)
        Me.Text14.Name = "Text14"
        Me.Text14.TabIndex = 26
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(402, 46)
        Me.Label5.Size = New System.Drawing.Size(60, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Remarks"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(330, 20)
        Me.Label3.Size = New System.Drawing.Size(70, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Head Qtr."
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 46)
        Me.Label4.Size = New System.Drawing.Size(70, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "District"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(180, 20)
        Me.Label2.Size = New System.Drawing.Size(40, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Date"
        '
        'Frame1
        '
        Me.Frame1.Location = New System.Drawing.Point(4, 0)
        Me.Frame1.Size = New System.Drawing.Size(780, 96)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Text = "Commitment"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 20)
        Me.Label1.Size = New System.Drawing.Size(70, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "No."
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(560, 414)
        Me.Button1.Size = New System.Drawing.Size(110, 28)
        Me.Button1.Name = "Button1"
        Me.Button1.TabIndex = 27
        Me.Button1.Text = "&Close"
        '
        'BtnAcceptPrint
        '
        Me.BtnAcceptPrint.Location = New System.Drawing.Point(120, 414)
        Me.BtnAcceptPrint.Size = New System.Drawing.Size(110, 28)
        Me.BtnAcceptPrint.Name = "BtnAcceptPrint"
        Me.BtnAcceptPrint.TabIndex = 28
        Me.BtnAcceptPrint.Text = "Accept &Print"
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(4, 168)
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(780, 200)
        '
        'Form331
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(790, 448)
        Me.Controls.Add(Me.MSHFlexGrid1)
        Me.Controls.Add(Me.BtnAcceptPrint)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Text14)
        Me.Controls.Add(Me.Check3)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Text11)
        Me.Controls.Add(Me.Text13)
        Me.Controls.Add(Me.Text3)
        Me.Controls.Add(Me.Text4)
        Me.Controls.Add(Me.Text5)
        Me.Controls.Add(Me.Text6)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.Text7)
        Me.Controls.Add(Me.Text8)
        Me.Controls.Add(Me.Text12)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command5)
        Me.Controls.Add(Me.Command4)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.Command6)
        Me.Controls.Add(Me.Text101)
        Me.Controls.Add(Me.Text40)
        Me.Controls.Add(Me.Text41)
        Me.Controls.Add(Me.Text9)
        Me.Controls.Add(Me.Text10)
        Me.Controls.Add(Me.Text2)
        Me.Controls.Add(Me.Text103)
        Me.Controls.Add(Me.Text102)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame3)
        Me.AutoScroll = True
        Me.Name = "Form331"
        Me.Text = "Commitment"
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
