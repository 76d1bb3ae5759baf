Partial Friend Class Form8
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
        Me.cbAdvancePayment = New System.Windows.Forms.CheckBox()
        Me.Text78 = New System.Windows.Forms.TextBox()
        Me.Text2 = New System.Windows.Forms.MaskedTextBox()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Combo1 = New System.Windows.Forms.ComboBox()
        Me.Command13 = New System.Windows.Forms.Button()
        Me.Combo18 = New System.Windows.Forms.ComboBox()
        Me.LabelAdj = New System.Windows.Forms.Label()
        Me.Command7 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.lblstat = New System.Windows.Forms.Label()
        Me.txtTime = New System.Windows.Forms.MaskedTextBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Sk_AdjustGrid = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lblMoneySno = New System.Windows.Forms.TextBox()
        Me.Command9 = New System.Windows.Forms.Button()
        Me.Command8 = New System.Windows.Forms.Button()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Text7 = New System.Windows.Forms.TextBox()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.Text6 = New System.Windows.Forms.TextBox()
        Me.Text8 = New System.Windows.Forms.TextBox()
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me.Combo3 = New System.Windows.Forms.ComboBox()
        Me.Frame8 = New System.Windows.Forms.GroupBox()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me.MSHFlexGrid2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.Text15 = New System.Windows.Forms.TextBox()
        Me.Text14 = New System.Windows.Forms.TextBox()
        Me.Text12 = New System.Windows.Forms.MaskedTextBox()
        Me.Text11 = New System.Windows.Forms.TextBox()
        Me.Text20 = New System.Windows.Forms.MaskedTextBox()
        Me.txtPcode = New System.Windows.Forms.TextBox()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.lblAdd = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtPartyAdjustBalc = New System.Windows.Forms.TextBox()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Sk_AdjustGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.cbAdvancePayment.Location = New System.Drawing.Point(683, 14)
        Me.cbAdvancePayment.Name = "cbAdvancePayment"
        Me.cbAdvancePayment.Size = New System.Drawing.Size(150, 22)
        Me.cbAdvancePayment.Text = "Ad&vance Payment"
        Me.cbAdvancePayment.TabIndex = 0
        Me.Text78.Location = New System.Drawing.Point(640, 436)
        Me.Text78.Name = "Text78"
        Me.Text78.Size = New System.Drawing.Size(60, 22)
        Me.Text78.TabIndex = 1
        Me.Text2.Location = New System.Drawing.Point(333, 14)
        Me.Text2.Name = "Text2"
        Me.Text2.Size = New System.Drawing.Size(90, 22)
        Me.Text2.TabIndex = 2
        Me.Text1.Location = New System.Drawing.Point(80, 14)
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(90, 22)
        Me.Text1.TabIndex = 3
        Me.Combo1.Location = New System.Drawing.Point(561, 14)
        Me.Combo1.Name = "Combo1"
        Me.Combo1.Size = New System.Drawing.Size(110, 22)
        Me.Combo1.TabIndex = 4
        Me.Combo18.Location = New System.Drawing.Point(10, 18)
        Me.Combo18.Name = "Combo18"
        Me.Combo18.Size = New System.Drawing.Size(238, 22)
        Me.Combo18.TabIndex = 5
        Me.LabelAdj.Location = New System.Drawing.Point(122, 43)
        Me.LabelAdj.Name = "LabelAdj"
        Me.LabelAdj.Size = New System.Drawing.Size(150, 20)
        Me.LabelAdj.TabIndex = 6
        Me.Label1.Location = New System.Drawing.Point(18, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 20)
        Me.Label1.Text = "Rec. No."
        Me.Label1.TabIndex = 7
        Me.Label9.Location = New System.Drawing.Point(178, 17)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(75, 20)
        Me.Label9.Text = "Receipt No."
        Me.Label9.TabIndex = 8
        Me.Label10.Location = New System.Drawing.Point(431, 17)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 20)
        Me.Label10.Text = "Time"
        Me.Label10.TabIndex = 9
        Me.Label16.Location = New System.Drawing.Point(856, 439)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(50, 20)
        Me.Label16.TabIndex = 10
        Me.Label20.Location = New System.Drawing.Point(384, 43)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(100, 20)
        Me.Label20.TabIndex = 11
        Me.Label24.Location = New System.Drawing.Point(492, 43)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(80, 20)
        Me.Label24.Text = "Current Bal."
        Me.Label24.TabIndex = 12
        Me.lblstat.Location = New System.Drawing.Point(822, 439)
        Me.lblstat.Name = "lblstat"
        Me.lblstat.Size = New System.Drawing.Size(30, 20)
        Me.lblstat.TabIndex = 13
        Me.txtTime.Location = New System.Drawing.Point(473, 14)
        Me.txtTime.Name = "txtTime"
        Me.txtTime.Size = New System.Drawing.Size(80, 22)
        Me.txtTime.TabIndex = 14
        Me.Frame1.Location = New System.Drawing.Point(10, 4)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(940, 64)
        Me.Frame1.Text = ""
        Me.Frame1.TabIndex = 15
        Me.Frame3.Location = New System.Drawing.Point(10, 70)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Size = New System.Drawing.Size(650, 62)
        Me.Frame3.Text = ""
        Me.Frame3.TabIndex = 16
        Me.lblMoneySno.Location = New System.Drawing.Point(704, 436)
        Me.lblMoneySno.Name = "lblMoneySno"
        Me.lblMoneySno.Size = New System.Drawing.Size(60, 22)
        Me.lblMoneySno.TabIndex = 17
        Me.Text7.Location = New System.Drawing.Point(18, 344)
        Me.Text7.Name = "Text7"
        Me.Text7.Size = New System.Drawing.Size(50, 22)
        Me.Text7.TabIndex = 18
        Me.Text5.Location = New System.Drawing.Point(490, 84)
        Me.Text5.Name = "Text5"
        Me.Text5.Size = New System.Drawing.Size(110, 22)
        Me.Text5.TabIndex = 19
        Me.Text4.Location = New System.Drawing.Point(376, 84)
        Me.Text4.Name = "Text4"
        Me.Text4.Size = New System.Drawing.Size(110, 22)
        Me.Text4.TabIndex = 20
        Me.Text6.Location = New System.Drawing.Point(376, 344)
        Me.Text6.Name = "Text6"
        Me.Text6.Size = New System.Drawing.Size(110, 22)
        Me.Text6.TabIndex = 21
        Me.Text8.Location = New System.Drawing.Point(490, 344)
        Me.Text8.Name = "Text8"
        Me.Text8.Size = New System.Drawing.Size(110, 22)
        Me.Text8.TabIndex = 22
        Me.Text3.Location = New System.Drawing.Point(72, 84)
        Me.Text3.Name = "Text3"
        Me.Text3.Size = New System.Drawing.Size(300, 22)
        Me.Text3.TabIndex = 23
        Me.Combo3.Location = New System.Drawing.Point(18, 84)
        Me.Combo3.Name = "Combo3"
        Me.Combo3.Size = New System.Drawing.Size(50, 22)
        Me.Combo3.TabIndex = 24
        Me.Frame8.Location = New System.Drawing.Point(666, 70)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.Size = New System.Drawing.Size(284, 62)
        Me.Frame8.Text = "Sales Person"
        Me.Frame8.TabIndex = 25
        Me.Text10.Location = New System.Drawing.Point(255, 14)
        Me.Text10.Name = "Text10"
        Me.Text10.Size = New System.Drawing.Size(70, 22)
        Me.Text10.TabIndex = 26
        Me.Text13.Location = New System.Drawing.Point(236, 372)
        Me.Text13.Name = "Text13"
        Me.Text13.Size = New System.Drawing.Size(250, 22)
        Me.Text13.TabIndex = 27
        Me.Text15.Location = New System.Drawing.Point(18, 400)
        Me.Text15.Name = "Text15"
        Me.Text15.Size = New System.Drawing.Size(766, 22)
        Me.Text15.TabIndex = 28
        Me.Text14.Location = New System.Drawing.Point(490, 372)
        Me.Text14.Name = "Text14"
        Me.Text14.Size = New System.Drawing.Size(200, 22)
        Me.Text14.TabIndex = 29
        Me.Text12.Location = New System.Drawing.Point(142, 372)
        Me.Text12.Name = "Text12"
        Me.Text12.Size = New System.Drawing.Size(90, 22)
        Me.Text12.TabIndex = 30
        Me.Text11.Location = New System.Drawing.Point(18, 372)
        Me.Text11.Name = "Text11"
        Me.Text11.Size = New System.Drawing.Size(120, 22)
        Me.Text11.TabIndex = 31
        Me.Text20.Location = New System.Drawing.Point(694, 372)
        Me.Text20.Name = "Text20"
        Me.Text20.Size = New System.Drawing.Size(90, 22)
        Me.Text20.TabIndex = 32
        Me.txtPcode.Location = New System.Drawing.Point(768, 436)
        Me.txtPcode.Name = "txtPcode"
        Me.txtPcode.Size = New System.Drawing.Size(50, 22)
        Me.txtPcode.TabIndex = 33
        Me.lblAdd.Location = New System.Drawing.Point(72, 109)
        Me.lblAdd.Name = "lblAdd"
        Me.lblAdd.Size = New System.Drawing.Size(528, 20)
        Me.lblAdd.TabIndex = 34
        Me.Label23.Location = New System.Drawing.Point(574, 43)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(130, 20)
        Me.Label23.TabIndex = 35
        Me.txtPartyAdjustBalc.Location = New System.Drawing.Point(710, 41)
        Me.txtPartyAdjustBalc.Name = "txtPartyAdjustBalc"
        Me.txtPartyAdjustBalc.Size = New System.Drawing.Size(100, 22)
        Me.txtPartyAdjustBalc.TabIndex = 36
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(10, 138)
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(940, 200)
        Me.MSHFlexGrid1.TabIndex = 37
        Me.MSHFlexGrid1.Cols = 9
        Me.MSHFlexGrid1.FixedCols = 0
        Me.MSHFlexGrid1.FixedRows = 0
        Me.Sk_AdjustGrid.Location = New System.Drawing.Point(10, 138)
        Me.Sk_AdjustGrid.Name = "Sk_AdjustGrid"
        Me.Sk_AdjustGrid.Size = New System.Drawing.Size(940, 200)
        Me.Sk_AdjustGrid.TabIndex = 38
        Me.Sk_AdjustGrid.FixedRows = 0
        Me.Sk_AdjustGrid.Rows = 0
        Me.MSHFlexGrid2.Location = New System.Drawing.Point(10, 138)
        Me.MSHFlexGrid2.Name = "MSHFlexGrid2"
        Me.MSHFlexGrid2.Size = New System.Drawing.Size(940, 200)
        Me.MSHFlexGrid2.TabIndex = 39
        Me.MSHFlexGrid2.FixedRows = 0
        Me.MSHFlexGrid2.Rows = 0
        Me.Command1.Location = New System.Drawing.Point(18, 432)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(110, 30)
        Me.Command1.TabIndex = 40
        Me.Command1.Text = "&Accept"
        Me.Command1.UseVisualStyleBackColor = True
        Me.Command2.Location = New System.Drawing.Point(514, 432)
        Me.Command2.Name = "Command2"
        Me.Command2.Size = New System.Drawing.Size(110, 30)
        Me.Command2.Text = "&Close"
        Me.Command2.TabIndex = 41
        Me.Command2.UseVisualStyleBackColor = True
        Me.Command3.Location = New System.Drawing.Point(132, 432)
        Me.Command3.Name = "Command3"
        Me.Command3.Size = New System.Drawing.Size(110, 30)
        Me.Command3.TabIndex = 42
        Me.Command3.Text = "Accept &Print"
        Me.Command3.UseVisualStyleBackColor = True
        Me.Command13.Location = New System.Drawing.Point(252, 17)
        Me.Command13.Name = "Command13"
        Me.Command13.Size = New System.Drawing.Size(23, 25)
        Me.Command13.Text = "2"
        Me.Command13.Font = New System.Drawing.Font("Webdings", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command13.TabIndex = 43
        Me.Command13.UseVisualStyleBackColor = True
        Me.Command7.Location = New System.Drawing.Point(280, 40)
        Me.Command7.Name = "Command7"
        Me.Command7.Size = New System.Drawing.Size(100, 24)
        Me.Command7.Text = "M.Receipt No"
        Me.Command7.TabIndex = 44
        Me.Command7.UseVisualStyleBackColor = True
        Me.Command9.Location = New System.Drawing.Point(360, 432)
        Me.Command9.Name = "Command9"
        Me.Command9.Size = New System.Drawing.Size(150, 30)
        Me.Command9.Text = "Vie&w Adv Tax Detail"
        Me.Command9.TabIndex = 45
        Me.Command9.UseVisualStyleBackColor = True
        Me.Command8.Location = New System.Drawing.Point(246, 432)
        Me.Command8.Name = "Command8"
        Me.Command8.Size = New System.Drawing.Size(110, 30)
        Me.Command8.Text = "&Delete"
        Me.Command8.TabIndex = 46
        Me.Command8.UseVisualStyleBackColor = True
        Me.Command5.Location = New System.Drawing.Point(18, 40)
        Me.Command5.Name = "Command5"
        Me.Command5.Size = New System.Drawing.Size(100, 24)
        Me.Command5.Text = "CR ADJUST"
        Me.Command5.TabIndex = 47
        Me.Command5.UseVisualStyleBackColor = True
        Me.Command4.Location = New System.Drawing.Point(604, 83)
        Me.Command4.Name = "Command4"
        Me.Command4.Size = New System.Drawing.Size(50, 24)
        Me.Command4.Text = "&OK"
        Me.Command4.TabIndex = 48
        Me.Command4.UseVisualStyleBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(960, 472)
        Me.Controls.Add(Me.Command4)
        Me.Controls.Add(Me.Command5)
        Me.Controls.Add(Me.Command8)
        Me.Controls.Add(Me.Command9)
        Me.Controls.Add(Me.Command7)
        Me.Frame8.Controls.Add(Me.Command13)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.MSHFlexGrid2)
        Me.Controls.Add(Me.Sk_AdjustGrid)
        Me.Controls.Add(Me.MSHFlexGrid1)
        Me.Controls.Add(Me.txtPartyAdjustBalc)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.lblAdd)
        Me.Controls.Add(Me.txtPcode)
        Me.Controls.Add(Me.Text20)
        Me.Controls.Add(Me.Text11)
        Me.Controls.Add(Me.Text12)
        Me.Controls.Add(Me.Text14)
        Me.Controls.Add(Me.Text15)
        Me.Controls.Add(Me.Text13)
        Me.Controls.Add(Me.Text10)
        Me.Controls.Add(Me.Combo3)
        Me.Controls.Add(Me.Text3)
        Me.Controls.Add(Me.Text8)
        Me.Controls.Add(Me.Text6)
        Me.Controls.Add(Me.Text4)
        Me.Controls.Add(Me.Text5)
        Me.Controls.Add(Me.Text7)
        Me.Controls.Add(Me.lblMoneySno)
        Me.Controls.Add(Me.txtTime)
        Me.Controls.Add(Me.lblstat)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LabelAdj)
        Me.Frame8.Controls.Add(Me.Combo18)
        Me.Controls.Add(Me.Combo1)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.Text2)
        Me.Controls.Add(Me.Text78)
        Me.Controls.Add(Me.cbAdvancePayment)
        Me.Controls.Add(Me.Frame8)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame1)
        Me.KeyPreview = True
        Me.Name = "Form8"
        Me.Text = "Money Receipt"
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Sk_AdjustGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
