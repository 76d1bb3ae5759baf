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
        Me.Frame1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.SuspendLayout()
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Serial No."
        Me.Text1.Location = New System.Drawing.Point(85, 12)
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(80, 22)
        Me.Text1.TabIndex = 1
        Me.Label6.Location = New System.Drawing.Point(180, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 20)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Date"
        Me.MaskEdBox1.Location = New System.Drawing.Point(223, 12)
        Me.MaskEdBox1.Name = "MaskEdBox1"
        Me.MaskEdBox1.Size = New System.Drawing.Size(85, 22)
        Me.MaskEdBox1.TabIndex = 3
        Me.Label9.Location = New System.Drawing.Point(320, 15)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(65, 20)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "From Date"
        Me.MaskEdBox2.Location = New System.Drawing.Point(388, 12)
        Me.MaskEdBox2.Name = "MaskEdBox2"
        Me.MaskEdBox2.Size = New System.Drawing.Size(85, 22)
        Me.MaskEdBox2.TabIndex = 5
        Me.Label10.Location = New System.Drawing.Point(485, 15)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(55, 20)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "To Date"
        Me.MaskEdBox3.Location = New System.Drawing.Point(543, 12)
        Me.MaskEdBox3.Name = "MaskEdBox3"
        Me.MaskEdBox3.Size = New System.Drawing.Size(85, 22)
        Me.MaskEdBox3.TabIndex = 7
        Me.Label13.Location = New System.Drawing.Point(12, 45)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(70, 20)
        Me.Label13.TabIndex = 8
        Me.Label13.Text = "Doctor"
        Me.Text10.Location = New System.Drawing.Point(85, 42)
        Me.Text10.Name = "Text10"
        Me.Text10.Size = New System.Drawing.Size(250, 22)
        Me.Text10.TabIndex = 9
        Me.Label12.Location = New System.Drawing.Point(350, 45)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(100, 20)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "Party"
        Me.Text11.Location = New System.Drawing.Point(455, 42)
        Me.Text11.Name = "Text11"
        Me.Text11.Size = New System.Drawing.Size(250, 22)
        Me.Text11.TabIndex = 11
        Me.Label14.Location = New System.Drawing.Point(12, 75)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(70, 20)
        Me.Label14.TabIndex = 12
        Me.Label14.Text = "Salesman"
        Me.Text12.Location = New System.Drawing.Point(85, 72)
        Me.Text12.Name = "Text12"
        Me.Text12.Size = New System.Drawing.Size(250, 22)
        Me.Text12.TabIndex = 13
        Me.Label15.Location = New System.Drawing.Point(350, 75)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(100, 20)
        Me.Label15.TabIndex = 14
        Me.Label15.Text = "Salesman Group"
        Me.Text24.Location = New System.Drawing.Point(455, 72)
        Me.Text24.Name = "Text24"
        Me.Text24.Size = New System.Drawing.Size(250, 22)
        Me.Text24.TabIndex = 15
        Me.Label16.Location = New System.Drawing.Point(12, 105)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(70, 20)
        Me.Label16.TabIndex = 16
        Me.Label16.Text = "Employees"
        Me.Text23.Location = New System.Drawing.Point(85, 102)
        Me.Text23.Name = "Text23"
        Me.Text23.Size = New System.Drawing.Size(80, 22)
        Me.Text23.TabIndex = 17
        Me.Label17.Location = New System.Drawing.Point(180, 105)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(40, 20)
        Me.Label17.TabIndex = 18
        Me.MaskEdBox6.Location = New System.Drawing.Point(223, 102)
        Me.MaskEdBox6.Name = "MaskEdBox6"
        Me.MaskEdBox6.Size = New System.Drawing.Size(85, 22)
        Me.MaskEdBox6.TabIndex = 19
        Me.MaskEdBox7.Location = New System.Drawing.Point(313, 102)
        Me.MaskEdBox7.Name = "MaskEdBox7"
        Me.MaskEdBox7.Size = New System.Drawing.Size(85, 22)
        Me.MaskEdBox7.TabIndex = 20
        Me.Command5.Location = New System.Drawing.Point(405, 100)
        Me.Command5.Name = "Command5"
        Me.Command5.Size = New System.Drawing.Size(80, 26)
        Me.Command5.TabIndex = 21
        Me.Command5.Text = ""
        Me.Command5.UseVisualStyleBackColor = True
        Me.Label18.Location = New System.Drawing.Point(12, 139)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(70, 20)
        Me.Label18.TabIndex = 22
        Me.Label18.Text = "Prod Level"
        Me.Text20.Location = New System.Drawing.Point(85, 136)
        Me.Text20.Name = "Text20"
        Me.Text20.Size = New System.Drawing.Size(250, 22)
        Me.Text20.TabIndex = 23
        Me.Frame2.Location = New System.Drawing.Point(12, 166)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(1049, 24)
        Me.Frame2.TabIndex = 24
        Me.Text19.Location = New System.Drawing.Point(0, 1)
        Me.Text19.Name = "Text19"
        Me.Text19.Size = New System.Drawing.Size(200, 22)
        Me.Text19.TabIndex = 25
        Me.Text13.Location = New System.Drawing.Point(200, 1)
        Me.Text13.Name = "Text13"
        Me.Text13.Size = New System.Drawing.Size(133, 22)
        Me.Text13.TabIndex = 26
        Me.Text14.Location = New System.Drawing.Point(333, 1)
        Me.Text14.Name = "Text14"
        Me.Text14.Size = New System.Drawing.Size(137, 22)
        Me.Text14.TabIndex = 27
        Me.Text15.Location = New System.Drawing.Point(470, 1)
        Me.Text15.Name = "Text15"
        Me.Text15.Size = New System.Drawing.Size(173, 22)
        Me.Text15.TabIndex = 28
        Me.Text2.Location = New System.Drawing.Point(643, 1)
        Me.Text2.Name = "Text2"
        Me.Text2.Size = New System.Drawing.Size(57, 22)
        Me.Text2.TabIndex = 29
        Me.txtfromamt.Location = New System.Drawing.Point(700, 1)
        Me.txtfromamt.Name = "txtfromamt"
        Me.txtfromamt.Size = New System.Drawing.Size(63, 22)
        Me.txtfromamt.TabIndex = 30
        Me.txttoAmt.Location = New System.Drawing.Point(763, 1)
        Me.txttoAmt.Name = "txttoAmt"
        Me.txttoAmt.Size = New System.Drawing.Size(63, 22)
        Me.txttoAmt.TabIndex = 31
        Me.txtCommperQty.Location = New System.Drawing.Point(826, 1)
        Me.txtCommperQty.Name = "txtCommperQty"
        Me.txtCommperQty.Size = New System.Drawing.Size(93, 22)
        Me.txtCommperQty.TabIndex = 32
        Me.txtfrmqty.Location = New System.Drawing.Point(919, 1)
        Me.txtfrmqty.Name = "txtfrmqty"
        Me.txtfrmqty.Size = New System.Drawing.Size(63, 22)
        Me.txtfrmqty.TabIndex = 33
        Me.txtToqty.Location = New System.Drawing.Point(982, 1)
        Me.txtToqty.Name = "txtToqty"
        Me.txtToqty.Size = New System.Drawing.Size(63, 22)
        Me.txtToqty.TabIndex = 34
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(12, 192)
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(1066, 130)
        Me.MSHFlexGrid1.TabIndex = 35
        Me.Frame1.Location = New System.Drawing.Point(12, 326)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(560, 52)
        Me.Frame1.TabIndex = 36
        Me.Frame1.Text = ""
        Me.Command4.Location = New System.Drawing.Point(10, 16)
        Me.Command4.Name = "Command4"
        Me.Command4.Size = New System.Drawing.Size(100, 28)
        Me.Command4.TabIndex = 37
        Me.Command4.Text = "A&dd"
        Me.Command4.UseVisualStyleBackColor = True
        Me.Command2.Location = New System.Drawing.Point(118, 16)
        Me.Command2.Name = "Command2"
        Me.Command2.Size = New System.Drawing.Size(100, 28)
        Me.Command2.TabIndex = 38
        Me.Command2.Text = "&Accept"
        Me.Command2.UseVisualStyleBackColor = True
        Me.Command6.Location = New System.Drawing.Point(226, 16)
        Me.Command6.Name = "Command6"
        Me.Command6.Size = New System.Drawing.Size(100, 28)
        Me.Command6.TabIndex = 39
        Me.Command6.Text = "Accept &Print"
        Me.Command6.UseVisualStyleBackColor = True
        Me.Command1.Location = New System.Drawing.Point(334, 16)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(100, 28)
        Me.Command1.TabIndex = 40
        Me.Command1.Text = "D&elete"
        Me.Command1.UseVisualStyleBackColor = True
        Me.Command3.Location = New System.Drawing.Point(442, 16)
        Me.Command3.Name = "Command3"
        Me.Command3.Size = New System.Drawing.Size(100, 28)
        Me.Command3.TabIndex = 41
        Me.Command3.Text = "&Close"
        Me.Command3.UseVisualStyleBackColor = True
        Me.Frame6.Location = New System.Drawing.Point(80, 40)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Size = New System.Drawing.Size(482, 330)
        Me.Frame6.TabIndex = 42
        Me.Frame6.Text = ""
        Me.Frame6.Visible = False
        Me.Label11.Location = New System.Drawing.Point(8, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(466, 20)
        Me.Label11.TabIndex = 43
        Me.MSHFlexGrid2.Location = New System.Drawing.Point(8, 40)
        Me.MSHFlexGrid2.Name = "MSHFlexGrid2"
        Me.MSHFlexGrid2.Size = New System.Drawing.Size(466, 282)
        Me.MSHFlexGrid2.TabIndex = 44
        Me.Text3.Location = New System.Drawing.Point(600, 340)
        Me.Text3.Name = "Text3"
        Me.Text3.Size = New System.Drawing.Size(60, 22)
        Me.Text3.TabIndex = 45
        Me.Text3.Visible = False
        Me.Text4.Location = New System.Drawing.Point(600, 340)
        Me.Text4.Name = "Text4"
        Me.Text4.Size = New System.Drawing.Size(60, 22)
        Me.Text4.TabIndex = 46
        Me.Text4.Visible = False
        Me.Text5.Location = New System.Drawing.Point(600, 340)
        Me.Text5.Name = "Text5"
        Me.Text5.Size = New System.Drawing.Size(60, 22)
        Me.Text5.TabIndex = 47
        Me.Text5.Visible = False
        Me.Text6.Location = New System.Drawing.Point(600, 340)
        Me.Text6.Name = "Text6"
        Me.Text6.Size = New System.Drawing.Size(60, 22)
        Me.Text6.TabIndex = 48
        Me.Text6.Visible = False
        Me.Text7.Location = New System.Drawing.Point(600, 340)
        Me.Text7.Name = "Text7"
        Me.Text7.Size = New System.Drawing.Size(60, 22)
        Me.Text7.TabIndex = 49
        Me.Text7.Visible = False
        Me.Text8.Location = New System.Drawing.Point(600, 340)
        Me.Text8.Name = "Text8"
        Me.Text8.Size = New System.Drawing.Size(60, 22)
        Me.Text8.TabIndex = 50
        Me.Text8.Visible = False
        Me.Text9.Location = New System.Drawing.Point(600, 340)
        Me.Text9.Name = "Text9"
        Me.Text9.Size = New System.Drawing.Size(60, 22)
        Me.Text9.TabIndex = 51
        Me.Text9.Visible = False
        Me.Text16.Location = New System.Drawing.Point(600, 340)
        Me.Text16.Name = "Text16"
        Me.Text16.Size = New System.Drawing.Size(60, 22)
        Me.Text16.TabIndex = 52
        Me.Text16.Visible = False
        Me.Text17.Location = New System.Drawing.Point(600, 340)
        Me.Text17.Name = "Text17"
        Me.Text17.Size = New System.Drawing.Size(60, 22)
        Me.Text17.TabIndex = 53
        Me.Text17.Visible = False
        Me.Text18.Location = New System.Drawing.Point(600, 340)
        Me.Text18.Name = "Text18"
        Me.Text18.Size = New System.Drawing.Size(60, 22)
        Me.Text18.TabIndex = 54
        Me.Text18.Visible = False
        Me.Text21.Location = New System.Drawing.Point(600, 340)
        Me.Text21.Name = "Text21"
        Me.Text21.Size = New System.Drawing.Size(60, 22)
        Me.Text21.TabIndex = 55
        Me.Text21.Visible = False
        Me.Text22.Location = New System.Drawing.Point(600, 340)
        Me.Text22.Name = "Text22"
        Me.Text22.Size = New System.Drawing.Size(60, 22)
        Me.Text22.TabIndex = 56
        Me.Text22.Visible = False
        Me.Text25.Location = New System.Drawing.Point(600, 340)
        Me.Text25.Name = "Text25"
        Me.Text25.Size = New System.Drawing.Size(60, 22)
        Me.Text25.TabIndex = 57
        Me.Text25.Visible = False
        Me.Text26.Location = New System.Drawing.Point(600, 340)
        Me.Text26.Name = "Text26"
        Me.Text26.Size = New System.Drawing.Size(60, 22)
        Me.Text26.TabIndex = 58
        Me.Text26.Visible = False
        Me.Text27.Location = New System.Drawing.Point(600, 340)
        Me.Text27.Name = "Text27"
        Me.Text27.Size = New System.Drawing.Size(60, 22)
        Me.Text27.TabIndex = 59
        Me.Text27.Visible = False
        Me.MaskEdBox4.Location = New System.Drawing.Point(600, 340)
        Me.MaskEdBox4.Name = "MaskEdBox4"
        Me.MaskEdBox4.Size = New System.Drawing.Size(60, 22)
        Me.MaskEdBox4.TabIndex = 60
        Me.MaskEdBox4.Visible = False
        Me.MaskEdBox5.Location = New System.Drawing.Point(600, 340)
        Me.MaskEdBox5.Name = "MaskEdBox5"
        Me.MaskEdBox5.Size = New System.Drawing.Size(60, 22)
        Me.MaskEdBox5.TabIndex = 61
        Me.MaskEdBox5.Visible = False
        Me.Check1.Location = New System.Drawing.Point(600, 340)
        Me.Check1.Name = "Check1"
        Me.Check1.Size = New System.Drawing.Size(60, 22)
        Me.Check1.TabIndex = 62
        Me.Check1.Text = ""
        Me.Check1.Visible = False
        Me.Check2.Location = New System.Drawing.Point(600, 340)
        Me.Check2.Name = "Check2"
        Me.Check2.Size = New System.Drawing.Size(60, 22)
        Me.Check2.TabIndex = 63
        Me.Check2.Text = ""
        Me.Check2.Visible = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.MaskEdBox1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.MaskEdBox2)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.MaskEdBox3)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Text10)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Text11)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Text12)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Text24)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Text23)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.MaskEdBox6)
        Me.Controls.Add(Me.MaskEdBox7)
        Me.Controls.Add(Me.Command5)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Text20)
        Me.Controls.Add(Me.Frame2)
        Me.Frame2.Controls.Add(Me.Text19)
        Me.Frame2.Controls.Add(Me.Text13)
        Me.Frame2.Controls.Add(Me.Text14)
        Me.Frame2.Controls.Add(Me.Text15)
        Me.Frame2.Controls.Add(Me.Text2)
        Me.Frame2.Controls.Add(Me.txtfromamt)
        Me.Frame2.Controls.Add(Me.txttoAmt)
        Me.Frame2.Controls.Add(Me.txtCommperQty)
        Me.Frame2.Controls.Add(Me.txtfrmqty)
        Me.Frame2.Controls.Add(Me.txtToqty)
        Me.Controls.Add(Me.MSHFlexGrid1)
        Me.Controls.Add(Me.Frame1)
        Me.Frame1.Controls.Add(Me.Command4)
        Me.Frame1.Controls.Add(Me.Command2)
        Me.Frame1.Controls.Add(Me.Command6)
        Me.Frame1.Controls.Add(Me.Command1)
        Me.Frame1.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.Frame6)
        Me.Frame6.Controls.Add(Me.Label11)
        Me.Frame6.Controls.Add(Me.MSHFlexGrid2)
        Me.Controls.Add(Me.Text3)
        Me.Controls.Add(Me.Text4)
        Me.Controls.Add(Me.Text5)
        Me.Controls.Add(Me.Text6)
        Me.Controls.Add(Me.Text7)
        Me.Controls.Add(Me.Text8)
        Me.Controls.Add(Me.Text9)
        Me.Controls.Add(Me.Text16)
        Me.Controls.Add(Me.Text17)
        Me.Controls.Add(Me.Text18)
        Me.Controls.Add(Me.Text21)
        Me.Controls.Add(Me.Text22)
        Me.Controls.Add(Me.Text25)
        Me.Controls.Add(Me.Text26)
        Me.Controls.Add(Me.Text27)
        Me.Controls.Add(Me.MaskEdBox4)
        Me.Controls.Add(Me.MaskEdBox5)
        Me.Controls.Add(Me.Check1)
        Me.Controls.Add(Me.Check2)
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1090, 385)
        Me.KeyPreview = True
        Me.Name = "SK_FrmPrdComission"
        Me.Text = "Commission Entry"
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame6.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
