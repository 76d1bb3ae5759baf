Partial Public Class Form3101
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
        Me.Command2 = New System.Windows.Forms.Button()
        Me.cmdAddlInfo = New System.Windows.Forms.Button()
        Me.Combo3 = New System.Windows.Forms.ComboBox()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Combo2 = New System.Windows.Forms.ComboBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.chkResize = New System.Windows.Forms.CheckBox()
        Me.MSHFlexGrid2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lblMSHSearch = New System.Windows.Forms.Label()
        Me.grdItemList = New System.Windows.Forms.DataGridView()
        Me.PmsUCMultiUnit1 = New pmsUCMultiUnit()
        Me.txtStripBoxLocation = New System.Windows.Forms.TextBox()
        Me.lblUnitNo = New System.Windows.Forms.Label()
        Me.lblbreakage = New System.Windows.Forms.Label()
        Me.txtProdPos = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Text6 = New System.Windows.Forms.MaskedTextBox()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.TextPrd = New System.Windows.Forms.TextBox()
        Me.Text21 = New System.Windows.Forms.MaskedTextBox()
        Me.Text51 = New System.Windows.Forms.TextBox()
        Me.Text14 = New System.Windows.Forms.TextBox()
        Me.Text12 = New System.Windows.Forms.TextBox()
        Me.Text20 = New System.Windows.Forms.TextBox()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Text9 = New System.Windows.Forms.TextBox()
        Me.Text8 = New System.Windows.Forms.TextBox()
        Me.Text43 = New System.Windows.Forms.TextBox()
        Me.Text19 = New System.Windows.Forms.TextBox()
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.Text23 = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Check4 = New System.Windows.Forms.CheckBox()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Check3 = New System.Windows.Forms.CheckBox()
        Me.MaskEdBox1 = New System.Windows.Forms.MaskedTextBox()
        Me.MaskEdBox2 = New System.Windows.Forms.MaskedTextBox()
        Me.Command6 = New System.Windows.Forms.Button()
        Me.Command7 = New System.Windows.Forms.Button()
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Text37 = New System.Windows.Forms.RichTextBox()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.Text70 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdItemList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.Combo3.Location = New System.Drawing.Point(432, 73)
        Me.Combo3.Name = "Combo3"
        Me.Combo3.Size = New System.Drawing.Size(170, 24)
        Me.Combo3.TabIndex = 0
        Me.Frame2.Location = New System.Drawing.Point(319, 0)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(595, 142)
        Me.Frame2.TabIndex = 1
        Me.Frame2.Text = ""
        Me.Text1.Location = New System.Drawing.Point(345, 392)
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(94, 20)
        Me.Text1.TabIndex = 2
        Me.Combo2.Location = New System.Drawing.Point(789, 180)
        Me.Combo2.Name = "Combo2"
        Me.Combo2.Size = New System.Drawing.Size(80, 22)
        Me.Combo2.TabIndex = 3
        Me.chkResize.Location = New System.Drawing.Point(82, 484)
        Me.chkResize.Name = "chkResize"
        Me.chkResize.Size = New System.Drawing.Size(20, 20)
        Me.chkResize.TabIndex = 4
        Me.chkResize.Text = ""
        Me.Label22.Location = New System.Drawing.Point(446, 484)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(60, 20)
        Me.Label22.TabIndex = 5
        Me.lblMSHSearch.Location = New System.Drawing.Point(512, 484)
        Me.lblMSHSearch.Name = "lblMSHSearch"
        Me.lblMSHSearch.Size = New System.Drawing.Size(120, 20)
        Me.lblMSHSearch.TabIndex = 6
        Me.PmsUCMultiUnit1.Location = New System.Drawing.Point(10, 512)
        Me.PmsUCMultiUnit1.Name = "PmsUCMultiUnit1"
        Me.PmsUCMultiUnit1.Size = New System.Drawing.Size(200, 60)
        Me.PmsUCMultiUnit1.TabIndex = 7
        Me.txtStripBoxLocation.Location = New System.Drawing.Point(288, 484)
        Me.txtStripBoxLocation.Name = "txtStripBoxLocation"
        Me.txtStripBoxLocation.Size = New System.Drawing.Size(50, 20)
        Me.txtStripBoxLocation.TabIndex = 8
        Me.lblUnitNo.Location = New System.Drawing.Point(110, 484)
        Me.lblUnitNo.Name = "lblUnitNo"
        Me.lblUnitNo.Size = New System.Drawing.Size(60, 20)
        Me.lblUnitNo.TabIndex = 9
        Me.lblUnitNo.Text = "0"
        Me.lblbreakage.Location = New System.Drawing.Point(170, 394)
        Me.lblbreakage.Name = "lblbreakage"
        Me.lblbreakage.Size = New System.Drawing.Size(70, 19)
        Me.lblbreakage.TabIndex = 10
        Me.txtProdPos.Location = New System.Drawing.Point(344, 484)
        Me.txtProdPos.Name = "txtProdPos"
        Me.txtProdPos.Size = New System.Drawing.Size(50, 20)
        Me.txtProdPos.TabIndex = 11
        Me.Text6.Location = New System.Drawing.Point(209, 16)
        Me.Text6.Name = "Text6"
        Me.Text6.Size = New System.Drawing.Size(103, 22)
        Me.Text6.TabIndex = 12
        Me.Text5.Location = New System.Drawing.Point(68, 17)
        Me.Text5.Name = "Text5"
        Me.Text5.Size = New System.Drawing.Size(75, 20)
        Me.Text5.TabIndex = 13
        Me.TextPrd.Location = New System.Drawing.Point(10, 180)
        Me.TextPrd.Name = "TextPrd"
        Me.TextPrd.Size = New System.Drawing.Size(190, 22)
        Me.TextPrd.TabIndex = 14
        Me.Text21.Location = New System.Drawing.Point(370, 180)
        Me.Text21.Name = "Text21"
        Me.Text21.Size = New System.Drawing.Size(78, 20)
        Me.Text21.TabIndex = 15
        Me.Text51.Location = New System.Drawing.Point(226, 180)
        Me.Text51.Name = "Text51"
        Me.Text51.Size = New System.Drawing.Size(65, 20)
        Me.Text51.TabIndex = 16
        Me.Text14.Location = New System.Drawing.Point(686, 392)
        Me.Text14.Name = "Text14"
        Me.Text14.Size = New System.Drawing.Size(103, 20)
        Me.Text14.TabIndex = 17
        Me.Text12.Location = New System.Drawing.Point(686, 368)
        Me.Text12.Name = "Text12"
        Me.Text12.Size = New System.Drawing.Size(103, 20)
        Me.Text12.TabIndex = 18
        Me.Text20.Location = New System.Drawing.Point(102, 368)
        Me.Text20.Name = "Text20"
        Me.Text20.Size = New System.Drawing.Size(56, 20)
        Me.Text20.TabIndex = 19
        Me.Text9.Location = New System.Drawing.Point(707, 180)
        Me.Text9.Name = "Text9"
        Me.Text9.Size = New System.Drawing.Size(81, 20)
        Me.Text9.TabIndex = 20
        Me.Text8.Location = New System.Drawing.Point(638, 180)
        Me.Text8.Name = "Text8"
        Me.Text8.Size = New System.Drawing.Size(67, 20)
        Me.Text8.TabIndex = 21
        Me.Text43.Location = New System.Drawing.Point(450, 180)
        Me.Text43.Name = "Text43"
        Me.Text43.Size = New System.Drawing.Size(67, 20)
        Me.Text43.TabIndex = 22
        Me.Text19.Location = New System.Drawing.Point(587, 180)
        Me.Text19.Name = "Text19"
        Me.Text19.Size = New System.Drawing.Size(49, 20)
        Me.Text19.TabIndex = 23
        Me.Text13.Location = New System.Drawing.Point(293, 180)
        Me.Text13.Name = "Text13"
        Me.Text13.Size = New System.Drawing.Size(75, 20)
        Me.Text13.TabIndex = 24
        Me.Text23.Location = New System.Drawing.Point(518, 180)
        Me.Text23.Name = "Text23"
        Me.Text23.Size = New System.Drawing.Size(68, 20)
        Me.Text23.TabIndex = 25
        Me.Label46.Location = New System.Drawing.Point(252, 370)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(76, 19)
        Me.Label46.TabIndex = 26
        Me.Label44.Location = New System.Drawing.Point(168, 370)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(76, 19)
        Me.Label44.TabIndex = 27
        Me.Check4.Location = New System.Drawing.Point(58, 484)
        Me.Check4.Name = "Check4"
        Me.Check4.Size = New System.Drawing.Size(20, 20)
        Me.Check4.TabIndex = 28
        Me.Check4.Text = ""
        Me.Text2.Location = New System.Drawing.Point(176, 484)
        Me.Text2.Name = "Text2"
        Me.Text2.Size = New System.Drawing.Size(50, 20)
        Me.Text2.TabIndex = 29
        Me.Check3.Location = New System.Drawing.Point(34, 484)
        Me.Check3.Name = "Check3"
        Me.Check3.Size = New System.Drawing.Size(20, 20)
        Me.Check3.TabIndex = 30
        Me.Check3.Text = ""
        Me.MaskEdBox1.Location = New System.Drawing.Point(432, 106)
        Me.MaskEdBox1.Name = "MaskEdBox1"
        Me.MaskEdBox1.Size = New System.Drawing.Size(103, 22)
        Me.MaskEdBox1.TabIndex = 31
        Me.MaskEdBox2.Location = New System.Drawing.Point(599, 106)
        Me.MaskEdBox2.Name = "MaskEdBox2"
        Me.MaskEdBox2.Size = New System.Drawing.Size(103, 22)
        Me.MaskEdBox2.TabIndex = 32
        Me.Text37.Location = New System.Drawing.Point(431, 17)
        Me.Text37.Name = "Text37"
        Me.Text37.Size = New System.Drawing.Size(476, 52)
        Me.Text37.TabIndex = 33
        Me.Check1.Location = New System.Drawing.Point(10, 484)
        Me.Check1.Name = "Check1"
        Me.Check1.Size = New System.Drawing.Size(20, 20)
        Me.Check1.TabIndex = 34
        Me.Check1.Text = ""
        Me.Text70.Location = New System.Drawing.Point(232, 484)
        Me.Text70.Name = "Text70"
        Me.Text70.Size = New System.Drawing.Size(50, 20)
        Me.Text70.TabIndex = 35
        Me.Label14.Location = New System.Drawing.Point(588, 159)
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "Free"
        Me.Label14.Size = New System.Drawing.Size(48, 19)
        Me.Label14.TabIndex = 36
        Me.Label6.Location = New System.Drawing.Point(14, 394)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(150, 19)
        Me.Label6.TabIndex = 37
        Me.Label6.Text = " "
        Me.MSHFlexGrid2.Location = New System.Drawing.Point(12, 208)
        Me.MSHFlexGrid2.Name = "MSHFlexGrid2"
        Me.MSHFlexGrid2.Size = New System.Drawing.Size(713, 97)
        Me.MSHFlexGrid2.TabIndex = 38
        Me.grdItemList.Location = New System.Drawing.Point(12, 208)
        Me.grdItemList.Name = "grdItemList"
        Me.grdItemList.Size = New System.Drawing.Size(892, 146)
        Me.grdItemList.TabIndex = 39
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(12, 208)
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(713, 97)
        Me.MSHFlexGrid1.TabIndex = 40
        Me.Command2.Location = New System.Drawing.Point(502, 434)
        Me.Command2.Name = "Command2"
        Me.Command2.Size = New System.Drawing.Size(85, 29)
        Me.Command2.TabIndex = 41
        Me.Command2.Text = "&Accept"
        Me.Command2.UseVisualStyleBackColor = True
        Me.cmdAddlInfo.Location = New System.Drawing.Point(608, 72)
        Me.cmdAddlInfo.Name = "cmdAddlInfo"
        Me.cmdAddlInfo.Size = New System.Drawing.Size(94, 26)
        Me.cmdAddlInfo.TabIndex = 42
        Me.cmdAddlInfo.Text = "Addl Info"
        Me.cmdAddlInfo.UseVisualStyleBackColor = True
        Me.Button1.Location = New System.Drawing.Point(400, 484)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(40, 20)
        Me.Button1.TabIndex = 43
        Me.Button1.Text = ""
        Me.Button1.UseVisualStyleBackColor = True
        Me.Command3.Location = New System.Drawing.Point(831, 434)
        Me.Command3.Name = "Command3"
        Me.Command3.Size = New System.Drawing.Size(76, 29)
        Me.Command3.TabIndex = 44
        Me.Command3.Text = "&Close"
        Me.Command3.UseVisualStyleBackColor = True
        Me.Command1.Location = New System.Drawing.Point(874, 178)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(33, 25)
        Me.Command1.TabIndex = 45
        Me.Command1.Text = "&Ok"
        Me.Command1.UseVisualStyleBackColor = True
        Me.Command5.Location = New System.Drawing.Point(737, 434)
        Me.Command5.Name = "Command5"
        Me.Command5.Size = New System.Drawing.Size(85, 29)
        Me.Command5.TabIndex = 46
        Me.Command5.Text = "&Delete"
        Me.Command5.UseVisualStyleBackColor = True
        Me.Command4.Location = New System.Drawing.Point(596, 434)
        Me.Command4.Name = "Command4"
        Me.Command4.Size = New System.Drawing.Size(132, 29)
        Me.Command4.TabIndex = 47
        Me.Command4.Text = "Accept &Print"
        Me.Command4.UseVisualStyleBackColor = True
        Me.Command6.Location = New System.Drawing.Point(125, 434)
        Me.Command6.Name = "Command6"
        Me.Command6.Size = New System.Drawing.Size(110, 29)
        Me.Command6.TabIndex = 48
        Me.Command6.Text = "Godown Master"
        Me.Command6.UseVisualStyleBackColor = True
        Me.Command7.Location = New System.Drawing.Point(9, 434)
        Me.Command7.Name = "Command7"
        Me.Command7.Size = New System.Drawing.Size(110, 29)
        Me.Command7.TabIndex = 49
        Me.Command7.Text = "Product Master"
        Me.Command7.UseVisualStyleBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(925, 480)
        Me.Controls.Add(Me.Command7)
        Me.Controls.Add(Me.Command6)
        Me.Controls.Add(Me.Command4)
        Me.Controls.Add(Me.Command5)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.cmdAddlInfo)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.MSHFlexGrid1)
        Me.Controls.Add(Me.grdItemList)
        Me.Controls.Add(Me.MSHFlexGrid2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Text70)
        Me.Controls.Add(Me.Check1)
        Me.Controls.Add(Me.Text37)
        Me.Controls.Add(Me.MaskEdBox2)
        Me.Controls.Add(Me.MaskEdBox1)
        Me.Controls.Add(Me.Check3)
        Me.Controls.Add(Me.Text2)
        Me.Controls.Add(Me.Check4)
        Me.Controls.Add(Me.Label44)
        Me.Controls.Add(Me.Label46)
        Me.Controls.Add(Me.Text23)
        Me.Controls.Add(Me.Text13)
        Me.Controls.Add(Me.Text19)
        Me.Controls.Add(Me.Text43)
        Me.Controls.Add(Me.Text8)
        Me.Controls.Add(Me.Text9)
        Me.Controls.Add(Me.Text20)
        Me.Controls.Add(Me.Text12)
        Me.Controls.Add(Me.Text14)
        Me.Controls.Add(Me.Text51)
        Me.Controls.Add(Me.Text21)
        Me.Controls.Add(Me.TextPrd)
        Me.Controls.Add(Me.Text5)
        Me.Controls.Add(Me.Text6)
        Me.Controls.Add(Me.txtProdPos)
        Me.Controls.Add(Me.lblbreakage)
        Me.Controls.Add(Me.lblUnitNo)
        Me.Controls.Add(Me.txtStripBoxLocation)
        Me.Controls.Add(Me.PmsUCMultiUnit1)
        Me.Controls.Add(Me.lblMSHSearch)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.chkResize)
        Me.Controls.Add(Me.Combo2)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.Combo3)
        Me.Controls.Add(Me.Frame2)
        Me.KeyPreview = True
        Me.Name = "Form3101"
        Me.Text = "Stock Breakage/Expiry"
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdItemList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
