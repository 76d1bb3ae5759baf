Partial Friend Class Form7JK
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
        Me.txtReverseBasisGross = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Text78 = New System.Windows.Forms.TextBox()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.ChkCreditinput = New System.Windows.Forms.CheckBox()
        Me.cbAdvancePayment = New System.Windows.Forms.CheckBox()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Text8 = New System.Windows.Forms.TextBox()
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.LblGstinNo = New System.Windows.Forms.Label()
        Me.Combo1 = New System.Windows.Forms.ComboBox()
        Me.LabelAdj = New System.Windows.Forms.Label()
        Me.Raddexpense = New System.Windows.Forms.RadioButton()
        Me.Radpapur = New System.Windows.Forms.RadioButton()
        Me.cbReverserChargeBasis = New System.Windows.Forms.CheckBox()
        Me.Sk_AdjustGrid = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.Txttaxamt = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtonamt = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Text2 = New System.Windows.Forms.MaskedTextBox()
        Me.Command10 = New System.Windows.Forms.Button()
        Me.Text19 = New System.Windows.Forms.TextBox()
        Me.Text18 = New System.Windows.Forms.TextBox()
        Me.List2 = New System.Windows.Forms.ListBox()
        Me.List1 = New System.Windows.Forms.ListBox()
        Me.Text17 = New System.Windows.Forms.TextBox()
        Me.Combo6 = New System.Windows.Forms.ComboBox()
        Me.Frame8 = New System.Windows.Forms.GroupBox()
        Me.Command9 = New System.Windows.Forms.Button()
        Me.Command8 = New System.Windows.Forms.Button()
        Me.Command7 = New System.Windows.Forms.Button()
        Me.Text7 = New System.Windows.Forms.TextBox()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me.Combo3 = New System.Windows.Forms.ComboBox()
        Me.Text15 = New System.Windows.Forms.TextBox()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me.Text12 = New System.Windows.Forms.MaskedTextBox()
        Me.Text14 = New System.Windows.Forms.TextBox()
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.Text11 = New System.Windows.Forms.TextBox()
        Me.MSHFlexGrid2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.MSHFlexGrid3 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Text20 = New System.Windows.Forms.MaskedTextBox()
        Me.Text6 = New System.Windows.Forms.TextBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Sk_AdjustGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexGrid3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.txtReverseBasisGross.Location = New System.Drawing.Point(378, 80)
        Me.txtReverseBasisGross.Name = "txtReverseBasisGross"
        Me.txtReverseBasisGross.Size = New System.Drawing.Size(90, 22)
        Me.txtReverseBasisGross.TabIndex = 0
        Me.Label8.Location = New System.Drawing.Point(302, 83)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(75, 20)
        Me.Label8.Text = "Rev Charge"
        Me.Label8.TabIndex = 1
        Me.Text78.Location = New System.Drawing.Point(840, 14)
        Me.Text78.Name = "Text78"
        Me.Text78.Size = New System.Drawing.Size(60, 22)
        Me.Text78.TabIndex = 2
        Me.Text1.Location = New System.Drawing.Point(18, 14)
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(90, 22)
        Me.Text1.TabIndex = 3
        Me.ChkCreditinput.Location = New System.Drawing.Point(554, 14)
        Me.ChkCreditinput.Name = "ChkCreditinput"
        Me.ChkCreditinput.Size = New System.Drawing.Size(110, 22)
        Me.ChkCreditinput.Text = "Credit Input"
        Me.ChkCreditinput.TabIndex = 4
        Me.cbAdvancePayment.Location = New System.Drawing.Point(400, 14)
        Me.cbAdvancePayment.Name = "cbAdvancePayment"
        Me.cbAdvancePayment.Size = New System.Drawing.Size(150, 22)
        Me.cbAdvancePayment.Text = "Ad&vance Payment"
        Me.cbAdvancePayment.TabIndex = 5
        Me.Text8.Location = New System.Drawing.Point(490, 360)
        Me.Text8.Name = "Text8"
        Me.Text8.Size = New System.Drawing.Size(110, 22)
        Me.Text8.TabIndex = 6
        Me.LblGstinNo.Location = New System.Drawing.Point(670, 17)
        Me.LblGstinNo.Name = "LblGstinNo"
        Me.LblGstinNo.Size = New System.Drawing.Size(150, 20)
        Me.LblGstinNo.TabIndex = 7
        Me.Combo1.Location = New System.Drawing.Point(280, 14)
        Me.Combo1.Items.AddRange(New Object() {"Cash", "Cheque", "D.Draft", "ECS", "CARD"})
        Me.Combo1.Name = "Combo1"
        Me.Combo1.Size = New System.Drawing.Size(110, 22)
        Me.Combo1.TabIndex = 8
        Me.LabelAdj.Location = New System.Drawing.Point(122, 43)
        Me.LabelAdj.Name = "LabelAdj"
        Me.LabelAdj.Size = New System.Drawing.Size(150, 20)
        Me.LabelAdj.TabIndex = 9
        Me.Raddexpense.Location = New System.Drawing.Point(18, 80)
        Me.Raddexpense.Name = "Raddexpense"
        Me.Raddexpense.Size = New System.Drawing.Size(80, 22)
        Me.Raddexpense.Text = "Expense"
        Me.Raddexpense.TabIndex = 10
        Me.Radpapur.Location = New System.Drawing.Point(100, 80)
        Me.Radpapur.Name = "Radpapur"
        Me.Radpapur.Size = New System.Drawing.Size(24, 22)
        Me.Radpapur.Text = ""
        Me.Radpapur.TabIndex = 11
        Me.cbReverserChargeBasis.Location = New System.Drawing.Point(130, 80)
        Me.cbReverserChargeBasis.Name = "cbReverserChargeBasis"
        Me.cbReverserChargeBasis.Size = New System.Drawing.Size(100, 22)
        Me.cbReverserChargeBasis.Text = "R&evCharge"
        Me.cbReverserChargeBasis.TabIndex = 12
        Me.Frame3.Location = New System.Drawing.Point(10, 108)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Size = New System.Drawing.Size(650, 40)
        Me.Frame3.Text = ""
        Me.Frame3.TabIndex = 13
        Me.Frame5.Location = New System.Drawing.Point(10, 70)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Size = New System.Drawing.Size(940, 36)
        Me.Frame5.Text = ""
        Me.Frame5.TabIndex = 14
        Me.Txttaxamt.Location = New System.Drawing.Point(726, 80)
        Me.Txttaxamt.Name = "Txttaxamt"
        Me.Txttaxamt.Size = New System.Drawing.Size(90, 22)
        Me.Txttaxamt.TabIndex = 15
        Me.Label21.Location = New System.Drawing.Point(650, 83)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(75, 20)
        Me.Label21.Text = "Tax Amount"
        Me.Label21.TabIndex = 16
        Me.txtonamt.Location = New System.Drawing.Point(552, 80)
        Me.txtonamt.Name = "txtonamt"
        Me.txtonamt.Size = New System.Drawing.Size(90, 22)
        Me.txtonamt.TabIndex = 17
        Me.Label20.Location = New System.Drawing.Point(476, 83)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(75, 20)
        Me.Label20.Text = "On Amount"
        Me.Label20.TabIndex = 18
        Me.Text2.Location = New System.Drawing.Point(186, 14)
        Me.Text2.Name = "Text2"
        Me.Text2.Size = New System.Drawing.Size(90, 22)
        Me.Text2.TabIndex = 19
        Me.Text19.Location = New System.Drawing.Point(10, 152)
        Me.Text19.Name = "Text19"
        Me.Text19.Size = New System.Drawing.Size(60, 22)
        Me.Text19.TabIndex = 20
        Me.Text18.Location = New System.Drawing.Point(190, 152)
        Me.Text18.Name = "Text18"
        Me.Text18.Size = New System.Drawing.Size(95, 22)
        Me.Text18.TabIndex = 21
        Me.List2.Location = New System.Drawing.Point(190, 40)
        Me.List2.Name = "List2"
        Me.List2.Size = New System.Drawing.Size(95, 108)
        Me.List2.TabIndex = 22
        Me.List1.Location = New System.Drawing.Point(10, 40)
        Me.List1.Name = "List1"
        Me.List1.Size = New System.Drawing.Size(176, 108)
        Me.List1.TabIndex = 23
        Me.Text17.Location = New System.Drawing.Point(190, 14)
        Me.Text17.Name = "Text17"
        Me.Text17.Size = New System.Drawing.Size(95, 22)
        Me.Text17.TabIndex = 24
        Me.Combo6.Location = New System.Drawing.Point(10, 14)
        Me.Combo6.Name = "Combo6"
        Me.Combo6.Size = New System.Drawing.Size(176, 22)
        Me.Combo6.TabIndex = 25
        Me.Frame8.Location = New System.Drawing.Point(666, 108)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.Size = New System.Drawing.Size(284, 180)
        Me.Frame8.Text = ""
        Me.Frame8.TabIndex = 26
        Me.Text7.Location = New System.Drawing.Point(18, 360)
        Me.Text7.Name = "Text7"
        Me.Text7.Size = New System.Drawing.Size(50, 22)
        Me.Text7.TabIndex = 27
        Me.Text5.Location = New System.Drawing.Point(490, 120)
        Me.Text5.Name = "Text5"
        Me.Text5.Size = New System.Drawing.Size(110, 22)
        Me.Text5.TabIndex = 28
        Me.Text4.Location = New System.Drawing.Point(376, 120)
        Me.Text4.Name = "Text4"
        Me.Text4.Size = New System.Drawing.Size(110, 22)
        Me.Text4.TabIndex = 29
        Me.Text3.Location = New System.Drawing.Point(72, 120)
        Me.Text3.Name = "Text3"
        Me.Text3.Size = New System.Drawing.Size(300, 22)
        Me.Text3.TabIndex = 30
        Me.Combo3.Location = New System.Drawing.Point(18, 120)
        Me.Combo3.Items.AddRange(New Object() {"Dr", "Cr"})
        Me.Combo3.Name = "Combo3"
        Me.Combo3.Size = New System.Drawing.Size(50, 22)
        Me.Combo3.TabIndex = 31
        Me.Text15.Location = New System.Drawing.Point(18, 416)
        Me.Text15.Name = "Text15"
        Me.Text15.Size = New System.Drawing.Size(766, 22)
        Me.Text15.TabIndex = 32
        Me.Text10.Location = New System.Drawing.Point(112, 14)
        Me.Text10.Name = "Text10"
        Me.Text10.Size = New System.Drawing.Size(70, 22)
        Me.Text10.TabIndex = 33
        Me.Text12.Location = New System.Drawing.Point(142, 388)
        Me.Text12.Name = "Text12"
        Me.Text12.Size = New System.Drawing.Size(90, 22)
        Me.Text12.TabIndex = 34
        Me.Text14.Location = New System.Drawing.Point(490, 388)
        Me.Text14.Name = "Text14"
        Me.Text14.Size = New System.Drawing.Size(200, 22)
        Me.Text14.TabIndex = 35
        Me.Text13.Location = New System.Drawing.Point(236, 388)
        Me.Text13.Name = "Text13"
        Me.Text13.Size = New System.Drawing.Size(250, 22)
        Me.Text13.TabIndex = 36
        Me.Text11.Location = New System.Drawing.Point(18, 388)
        Me.Text11.Name = "Text11"
        Me.Text11.Size = New System.Drawing.Size(120, 22)
        Me.Text11.TabIndex = 37
        Me.Label23.Location = New System.Drawing.Point(280, 43)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(150, 20)
        Me.Label23.TabIndex = 38
        Me.Text20.Location = New System.Drawing.Point(694, 388)
        Me.Text20.Name = "Text20"
        Me.Text20.Size = New System.Drawing.Size(90, 22)
        Me.Text20.TabIndex = 39
        Me.Text6.Location = New System.Drawing.Point(376, 360)
        Me.Text6.Name = "Text6"
        Me.Text6.Size = New System.Drawing.Size(110, 22)
        Me.Text6.TabIndex = 40
        Me.Frame1.Location = New System.Drawing.Point(10, 4)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(940, 64)
        Me.Frame1.Text = ""
        Me.Frame1.TabIndex = 41
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(10, 154)
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(650, 200)
        Me.MSHFlexGrid1.TabIndex = 42
        Me.MSHFlexGrid1.Cols = 4
        Me.MSHFlexGrid1.FixedCols = 0
        Me.MSHFlexGrid1.FixedRows = 0
        Me.MSHFlexGrid1.Rows = 0
        Me.Sk_AdjustGrid.Location = New System.Drawing.Point(10, 154)
        Me.Sk_AdjustGrid.Name = "Sk_AdjustGrid"
        Me.Sk_AdjustGrid.Size = New System.Drawing.Size(650, 200)
        Me.Sk_AdjustGrid.TabIndex = 43
        Me.MSHFlexGrid2.Location = New System.Drawing.Point(10, 154)
        Me.MSHFlexGrid2.Name = "MSHFlexGrid2"
        Me.MSHFlexGrid2.Size = New System.Drawing.Size(650, 200)
        Me.MSHFlexGrid2.TabIndex = 44
        Me.MSHFlexGrid3.Location = New System.Drawing.Point(10, 154)
        Me.MSHFlexGrid3.Name = "MSHFlexGrid3"
        Me.MSHFlexGrid3.Size = New System.Drawing.Size(650, 200)
        Me.MSHFlexGrid3.TabIndex = 45
        Me.Command1.Location = New System.Drawing.Point(18, 448)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(110, 30)
        Me.Command1.TabIndex = 46
        Me.Command1.Text = "&Modify"
        Me.Command1.UseVisualStyleBackColor = True
        Me.Command2.Location = New System.Drawing.Point(514, 448)
        Me.Command2.Name = "Command2"
        Me.Command2.Size = New System.Drawing.Size(110, 30)
        Me.Command2.Text = "&Close"
        Me.Command2.TabIndex = 47
        Me.Command2.UseVisualStyleBackColor = True
        Me.Command3.Location = New System.Drawing.Point(132, 448)
        Me.Command3.Name = "Command3"
        Me.Command3.Size = New System.Drawing.Size(110, 30)
        Me.Command3.TabIndex = 48
        Me.Command3.Text = "Modify &Print"
        Me.Command3.UseVisualStyleBackColor = True
        Me.Command10.Location = New System.Drawing.Point(234, 78)
        Me.Command10.Name = "Command10"
        Me.Command10.Size = New System.Drawing.Size(60, 25)
        Me.Command10.Text = "RCM"
        Me.Command10.TabIndex = 49
        Me.Command10.UseVisualStyleBackColor = True
        Me.Command9.Location = New System.Drawing.Point(360, 448)
        Me.Command9.Name = "Command9"
        Me.Command9.Size = New System.Drawing.Size(150, 30)
        Me.Command9.Text = "Vie&w Adv Tax Detail"
        Me.Command9.TabIndex = 50
        Me.Command9.UseVisualStyleBackColor = True
        Me.Command8.Location = New System.Drawing.Point(246, 448)
        Me.Command8.Name = "Command8"
        Me.Command8.Size = New System.Drawing.Size(110, 30)
        Me.Command8.Text = "&Delete"
        Me.Command8.TabIndex = 51
        Me.Command8.UseVisualStyleBackColor = True
        Me.Command7.Location = New System.Drawing.Point(18, 40)
        Me.Command7.Name = "Command7"
        Me.Command7.Size = New System.Drawing.Size(100, 24)
        Me.Command7.Text = "DR ADJUST"
        Me.Command7.TabIndex = 52
        Me.Command7.UseVisualStyleBackColor = True
        Me.Command4.Location = New System.Drawing.Point(604, 119)
        Me.Command4.Name = "Command4"
        Me.Command4.Size = New System.Drawing.Size(50, 24)
        Me.Command4.Text = "&OK"
        Me.Command4.TabIndex = 53
        Me.Command4.UseVisualStyleBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(960, 488)
        Me.Controls.Add(Me.Command4)
        Me.Controls.Add(Me.Command7)
        Me.Controls.Add(Me.Command8)
        Me.Controls.Add(Me.Command9)
        Me.Controls.Add(Me.Command10)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.MSHFlexGrid3)
        Me.Controls.Add(Me.MSHFlexGrid2)
        Me.Controls.Add(Me.Sk_AdjustGrid)
        Me.Controls.Add(Me.MSHFlexGrid1)
        Me.Controls.Add(Me.Text6)
        Me.Controls.Add(Me.Text20)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Text11)
        Me.Controls.Add(Me.Text13)
        Me.Controls.Add(Me.Text14)
        Me.Controls.Add(Me.Text12)
        Me.Controls.Add(Me.Text10)
        Me.Controls.Add(Me.Text15)
        Me.Controls.Add(Me.Combo3)
        Me.Controls.Add(Me.Text3)
        Me.Controls.Add(Me.Text4)
        Me.Controls.Add(Me.Text5)
        Me.Controls.Add(Me.Text7)
        Me.Frame8.Controls.Add(Me.Combo6)
        Me.Frame8.Controls.Add(Me.Text17)
        Me.Frame8.Controls.Add(Me.List1)
        Me.Frame8.Controls.Add(Me.List2)
        Me.Frame8.Controls.Add(Me.Text18)
        Me.Frame8.Controls.Add(Me.Text19)
        Me.Controls.Add(Me.Text2)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.txtonamt)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Txttaxamt)
        Me.Controls.Add(Me.cbReverserChargeBasis)
        Me.Controls.Add(Me.Radpapur)
        Me.Controls.Add(Me.Raddexpense)
        Me.Controls.Add(Me.LabelAdj)
        Me.Controls.Add(Me.Combo1)
        Me.Controls.Add(Me.LblGstinNo)
        Me.Controls.Add(Me.Text8)
        Me.Controls.Add(Me.cbAdvancePayment)
        Me.Controls.Add(Me.ChkCreditinput)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.Text78)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtReverseBasisGross)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frame8)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.Frame3)
        Me.KeyPreview = True
        Me.Name = "Form7JK"
        Me.Text = "Payment Voucher"
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Sk_AdjustGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
