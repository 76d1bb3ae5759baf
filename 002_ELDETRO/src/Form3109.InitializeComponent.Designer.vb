Partial Friend Class Form3109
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
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lblMSHSearch = New System.Windows.Forms.Label()
        Me.PmsUCMultiUnit1 = New pmsUCMultiUnit()
        Me.lblUnitNo = New System.Windows.Forms.Label()
        Me.lblRelease = New System.Windows.Forms.Label()
        Me.txtStripBoxLocation = New System.Windows.Forms.TextBox()
        Me.txtProdPos = New System.Windows.Forms.TextBox()
        Me.Frame7 = New System.Windows.Forms.GroupBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.List12 = New System.Windows.Forms.ListBox()
        Me.Check5 = New System.Windows.Forms.CheckBox()
        Me.Text23 = New System.Windows.Forms.TextBox()
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.Text19 = New System.Windows.Forms.TextBox()
        Me.Text43 = New System.Windows.Forms.TextBox()
        Me.Text8 = New System.Windows.Forms.TextBox()
        Me.Text9 = New System.Windows.Forms.TextBox()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Text12 = New System.Windows.Forms.TextBox()
        Me.Text14 = New System.Windows.Forms.TextBox()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Text51 = New System.Windows.Forms.TextBox()
        Me.MSHFlexGrid2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Text21 = New System.Windows.Forms.MaskedTextBox()
        Me.TextPrd = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Text11 = New System.Windows.Forms.TextBox()
        Me.ListGrid = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Check8 = New System.Windows.Forms.CheckBox()
        Me.Text70 = New System.Windows.Forms.TextBox()
        Me.Check9 = New System.Windows.Forms.CheckBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Check7 = New System.Windows.Forms.CheckBox()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me.Text7 = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.cmdAddlInfo = New System.Windows.Forms.Button()
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.Text37 = New System.Windows.Forms.RichTextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Frame6 = New System.Windows.Forms.Panel()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Text78 = New System.Windows.Forms.TextBox()
        Me.Text6 = New System.Windows.Forms.MaskedTextBox()
        Me.DTPicker1 = New AxMSComCtl2.AxDTPicker()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Frame9 = New System.Windows.Forms.GroupBox()
        Me.Check3 = New System.Windows.Forms.CheckBox()
        Me.Check4 = New System.Windows.Forms.CheckBox()
        Me.Check10 = New System.Windows.Forms.CheckBox()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.Check2 = New System.Windows.Forms.CheckBox()
        Me.Command6 = New System.Windows.Forms.Button()
        Me.Command7 = New System.Windows.Forms.Button()
        Me.Text20 = New System.Windows.Forms.TextBox()
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ListGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTPicker1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.Label22.Location = New System.Drawing.Point(10, 536)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(60, 20)
        Me.Label22.TabIndex = 0
        Me.lblMSHSearch.Location = New System.Drawing.Point(80, 536)
        Me.lblMSHSearch.Name = "lblMSHSearch"
        Me.lblMSHSearch.Size = New System.Drawing.Size(120, 20)
        Me.lblMSHSearch.TabIndex = 1
        Me.PmsUCMultiUnit1.Location = New System.Drawing.Point(220, 512)
        Me.PmsUCMultiUnit1.Name = "PmsUCMultiUnit1"
        Me.PmsUCMultiUnit1.Size = New System.Drawing.Size(200, 60)
        Me.PmsUCMultiUnit1.TabIndex = 2
        Me.lblUnitNo.Location = New System.Drawing.Point(184, 484)
        Me.lblUnitNo.Name = "lblUnitNo"
        Me.lblUnitNo.Text = "0"
        Me.lblUnitNo.Size = New System.Drawing.Size(60, 20)
        Me.lblUnitNo.TabIndex = 3
        Me.lblRelease.Location = New System.Drawing.Point(250, 484)
        Me.lblRelease.Name = "lblRelease"
        Me.lblRelease.Size = New System.Drawing.Size(60, 20)
        Me.lblRelease.TabIndex = 4
        Me.txtStripBoxLocation.Location = New System.Drawing.Point(540, 484)
        Me.txtStripBoxLocation.Name = "txtStripBoxLocation"
        Me.txtStripBoxLocation.Size = New System.Drawing.Size(50, 20)
        Me.txtStripBoxLocation.TabIndex = 5
        Me.txtProdPos.Location = New System.Drawing.Point(596, 484)
        Me.txtProdPos.Name = "txtProdPos"
        Me.txtProdPos.Size = New System.Drawing.Size(50, 20)
        Me.txtProdPos.TabIndex = 6
        Me.Frame7.Location = New System.Drawing.Point(445, 362)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Size = New System.Drawing.Size(110, 60)
        Me.Frame7.TabIndex = 7
        Me.Frame7.Text = ""
        Me.Label44.Location = New System.Drawing.Point(168, 370)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(76, 19)
        Me.Label44.TabIndex = 8
        Me.List12.Location = New System.Drawing.Point(430, 512)
        Me.List12.Name = "List12"
        Me.List12.Size = New System.Drawing.Size(94, 88)
        Me.List12.TabIndex = 9
        Me.Check5.Location = New System.Drawing.Point(58, 484)
        Me.Check5.Name = "Check5"
        Me.Check5.Size = New System.Drawing.Size(20, 20)
        Me.Check5.TabIndex = 10
        Me.Check5.Text = ""
        Me.Text23.Location = New System.Drawing.Point(518, 180)
        Me.Text23.Name = "Text23"
        Me.Text23.Size = New System.Drawing.Size(68, 20)
        Me.Text23.TabIndex = 11
        Me.Text13.Location = New System.Drawing.Point(293, 180)
        Me.Text13.Name = "Text13"
        Me.Text13.Size = New System.Drawing.Size(75, 20)
        Me.Text13.TabIndex = 12
        Me.Text19.Location = New System.Drawing.Point(587, 180)
        Me.Text19.Name = "Text19"
        Me.Text19.Size = New System.Drawing.Size(49, 20)
        Me.Text19.TabIndex = 13
        Me.Text43.Location = New System.Drawing.Point(450, 180)
        Me.Text43.Name = "Text43"
        Me.Text43.Size = New System.Drawing.Size(67, 20)
        Me.Text43.TabIndex = 14
        Me.Text8.Location = New System.Drawing.Point(638, 180)
        Me.Text8.Name = "Text8"
        Me.Text8.Size = New System.Drawing.Size(67, 20)
        Me.Text8.TabIndex = 15
        Me.Text9.Location = New System.Drawing.Point(707, 180)
        Me.Text9.Name = "Text9"
        Me.Text9.Size = New System.Drawing.Size(81, 20)
        Me.Text9.TabIndex = 16
        Me.Text12.Location = New System.Drawing.Point(686, 368)
        Me.Text12.Name = "Text12"
        Me.Text12.Size = New System.Drawing.Size(103, 20)
        Me.Text12.TabIndex = 17
        Me.Text14.Location = New System.Drawing.Point(686, 392)
        Me.Text14.Name = "Text14"
        Me.Text14.Size = New System.Drawing.Size(103, 20)
        Me.Text14.TabIndex = 18
        Me.Text1.Location = New System.Drawing.Point(345, 392)
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(94, 20)
        Me.Text1.TabIndex = 19
        Me.Text51.Location = New System.Drawing.Point(226, 180)
        Me.Text51.Name = "Text51"
        Me.Text51.Size = New System.Drawing.Size(65, 20)
        Me.Text51.TabIndex = 20
        Me.Text21.Location = New System.Drawing.Point(370, 180)
        Me.Text21.Name = "Text21"
        Me.Text21.Size = New System.Drawing.Size(78, 20)
        Me.Text21.TabIndex = 21
        Me.TextPrd.Location = New System.Drawing.Point(10, 180)
        Me.TextPrd.Name = "TextPrd"
        Me.TextPrd.Size = New System.Drawing.Size(190, 22)
        Me.TextPrd.TabIndex = 22
        Me.Text11.Location = New System.Drawing.Point(372, 484)
        Me.Text11.Name = "Text11"
        Me.Text11.Size = New System.Drawing.Size(50, 20)
        Me.Text11.TabIndex = 23
        Me.Check8.Location = New System.Drawing.Point(106, 484)
        Me.Check8.Name = "Check8"
        Me.Check8.Size = New System.Drawing.Size(20, 20)
        Me.Check8.TabIndex = 24
        Me.Check8.Text = ""
        Me.Text70.Location = New System.Drawing.Point(428, 484)
        Me.Text70.Name = "Text70"
        Me.Text70.Size = New System.Drawing.Size(50, 20)
        Me.Text70.TabIndex = 25
        Me.Check9.Location = New System.Drawing.Point(130, 484)
        Me.Check9.Name = "Check9"
        Me.Check9.Size = New System.Drawing.Size(20, 20)
        Me.Check9.TabIndex = 26
        Me.Check9.Text = ""
        Me.Label14.Location = New System.Drawing.Point(588, 159)
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "Free"
        Me.Label14.Size = New System.Drawing.Size(48, 19)
        Me.Label14.TabIndex = 27
        Me.Check7.Location = New System.Drawing.Point(82, 484)
        Me.Check7.Name = "Check7"
        Me.Check7.Size = New System.Drawing.Size(20, 20)
        Me.Check7.TabIndex = 28
        Me.Check7.Text = ""
        Me.Text10.Location = New System.Drawing.Point(316, 484)
        Me.Text10.Name = "Text10"
        Me.Text10.Size = New System.Drawing.Size(50, 20)
        Me.Text10.TabIndex = 29
        Me.Text7.Location = New System.Drawing.Point(789, 180)
        Me.Text7.Name = "Text7"
        Me.Text7.Size = New System.Drawing.Size(80, 20)
        Me.Text7.TabIndex = 30
        Me.Label46.Location = New System.Drawing.Point(252, 370)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(76, 19)
        Me.Label46.TabIndex = 31
        Me.Label2.Location = New System.Drawing.Point(789, 159)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Godown"
        Me.Label2.Size = New System.Drawing.Size(80, 19)
        Me.Label2.TabIndex = 32
        Me.Frame5.Location = New System.Drawing.Point(9, 141)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Size = New System.Drawing.Size(907, 218)
        Me.Frame5.TabIndex = 33
        Me.Frame5.Text = "Product Information"
        Me.Text3.Location = New System.Drawing.Point(432, 73)
        Me.Text3.Name = "Text3"
        Me.Text3.Size = New System.Drawing.Size(170, 22)
        Me.Text3.TabIndex = 34
        Me.Text4.Location = New System.Drawing.Point(606, 73)
        Me.Text4.Name = "Text4"
        Me.Text4.Size = New System.Drawing.Size(50, 22)
        Me.Text4.TabIndex = 35
        Me.Text37.Location = New System.Drawing.Point(431, 17)
        Me.Text37.Name = "Text37"
        Me.Text37.Size = New System.Drawing.Size(476, 52)
        Me.Text37.TabIndex = 36
        Me.Label11.Location = New System.Drawing.Point(328, 18)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "Remarks"
        Me.Label11.Size = New System.Drawing.Size(101, 26)
        Me.Label11.TabIndex = 37
        Me.Label1.Location = New System.Drawing.Point(328, 74)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Calculation On"
        Me.Label1.Size = New System.Drawing.Size(101, 23)
        Me.Label1.TabIndex = 38
        Me.Frame2.Location = New System.Drawing.Point(319, 0)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(595, 142)
        Me.Frame2.TabIndex = 39
        Me.Frame2.Text = ""
        Me.Frame6.Location = New System.Drawing.Point(495, 425)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Size = New System.Drawing.Size(421, 47)
        Me.Frame6.TabIndex = 40
        Me.Text5.Location = New System.Drawing.Point(68, 17)
        Me.Text5.Name = "Text5"
        Me.Text5.Size = New System.Drawing.Size(75, 20)
        Me.Text5.TabIndex = 41
        Me.Text78.Location = New System.Drawing.Point(484, 484)
        Me.Text78.Name = "Text78"
        Me.Text78.Size = New System.Drawing.Size(50, 20)
        Me.Text78.TabIndex = 42
        Me.Text6.Location = New System.Drawing.Point(209, 16)
        Me.Text6.Name = "Text6"
        Me.Text6.Size = New System.Drawing.Size(103, 22)
        Me.Text6.TabIndex = 43
        Me.DTPicker1.Location = New System.Drawing.Point(652, 484)
        Me.DTPicker1.Name = "DTPicker1"
        Me.DTPicker1.Size = New System.Drawing.Size(110, 20)
        Me.DTPicker1.TabIndex = 44
        Me.Label5.Location = New System.Drawing.Point(159, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Date"
        Me.Label5.Size = New System.Drawing.Size(48, 20)
        Me.Label5.TabIndex = 45
        Me.Label4.Location = New System.Drawing.Point(18, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "No."
        Me.Label4.Size = New System.Drawing.Size(48, 20)
        Me.Label4.TabIndex = 46
        Me.Frame9.Location = New System.Drawing.Point(9, 0)
        Me.Frame9.Name = "Frame9"
        Me.Frame9.Size = New System.Drawing.Size(308, 47)
        Me.Frame9.TabIndex = 47
        Me.Frame9.Text = ""
        Me.Check3.Location = New System.Drawing.Point(10, 484)
        Me.Check3.Name = "Check3"
        Me.Check3.Size = New System.Drawing.Size(20, 20)
        Me.Check3.TabIndex = 48
        Me.Check3.Text = ""
        Me.Check4.Location = New System.Drawing.Point(34, 484)
        Me.Check4.Name = "Check4"
        Me.Check4.Size = New System.Drawing.Size(20, 20)
        Me.Check4.TabIndex = 49
        Me.Check4.Text = ""
        Me.Check10.Location = New System.Drawing.Point(154, 484)
        Me.Check10.Name = "Check10"
        Me.Check10.Size = New System.Drawing.Size(20, 20)
        Me.Check10.TabIndex = 50
        Me.Check10.Text = ""
        Me.Check1.Location = New System.Drawing.Point(450, 370)
        Me.Check1.Name = "Check1"
        Me.Check1.Size = New System.Drawing.Size(100, 19)
        Me.Check1.TabIndex = 51
        Me.Check1.Text = "Posting In A/C"
        Me.Check2.Location = New System.Drawing.Point(450, 394)
        Me.Check2.Name = "Check2"
        Me.Check2.Size = New System.Drawing.Size(100, 19)
        Me.Check2.TabIndex = 52
        Me.Check2.Text = "In Report"
        Me.Text20.Location = New System.Drawing.Point(102, 368)
        Me.Text20.Name = "Text20"
        Me.Text20.Size = New System.Drawing.Size(56, 20)
        Me.Text20.TabIndex = 53
        Me.MSHFlexGrid2.Location = New System.Drawing.Point(12, 208)
        Me.MSHFlexGrid2.Name = "MSHFlexGrid2"
        Me.MSHFlexGrid2.Visible = False
        Me.MSHFlexGrid2.Size = New System.Drawing.Size(713, 97)
        Me.MSHFlexGrid2.TabIndex = 54
        Me.ListGrid.Location = New System.Drawing.Point(12, 208)
        Me.ListGrid.Name = "ListGrid"
        Me.ListGrid.Size = New System.Drawing.Size(892, 146)
        Me.ListGrid.TabIndex = 55
        Me.ListGrid.Cols = 13
        Me.Command1.Location = New System.Drawing.Point(874, 178)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(33, 25)
        Me.Command1.TabIndex = 56
        Me.Command1.Text = "&Ok"
        Me.Command1.UseVisualStyleBackColor = True
        Me.cmdAddlInfo.Location = New System.Drawing.Point(662, 72)
        Me.cmdAddlInfo.Name = "cmdAddlInfo"
        Me.cmdAddlInfo.Size = New System.Drawing.Size(94, 26)
        Me.cmdAddlInfo.TabIndex = 57
        Me.cmdAddlInfo.Text = "Addl Info"
        Me.cmdAddlInfo.UseVisualStyleBackColor = True
        Me.Command2.Location = New System.Drawing.Point(502, 434)
        Me.Command2.Name = "Command2"
        Me.Command2.Size = New System.Drawing.Size(85, 29)
        Me.Command2.TabIndex = 58
        Me.Command2.Text = "&Accept"
        Me.Command2.UseVisualStyleBackColor = True
        Me.Command4.Location = New System.Drawing.Point(596, 434)
        Me.Command4.Name = "Command4"
        Me.Command4.Size = New System.Drawing.Size(132, 29)
        Me.Command4.TabIndex = 59
        Me.Command4.Text = "Accept &Print"
        Me.Command4.UseVisualStyleBackColor = True
        Me.Command3.Location = New System.Drawing.Point(831, 434)
        Me.Command3.Name = "Command3"
        Me.Command3.Size = New System.Drawing.Size(76, 29)
        Me.Command3.TabIndex = 60
        Me.Command3.Text = "&Close"
        Me.Command3.UseVisualStyleBackColor = True
        Me.Command5.Location = New System.Drawing.Point(737, 434)
        Me.Command5.Name = "Command5"
        Me.Command5.Size = New System.Drawing.Size(85, 29)
        Me.Command5.TabIndex = 61
        Me.Command5.Text = "&Delete"
        Me.Command5.UseVisualStyleBackColor = True
        Me.Command6.Location = New System.Drawing.Point(9, 434)
        Me.Command6.Name = "Command6"
        Me.Command6.Size = New System.Drawing.Size(110, 29)
        Me.Command6.TabIndex = 62
        Me.Command6.Text = "Product Master"
        Me.Command6.UseVisualStyleBackColor = True
        Me.Command7.Location = New System.Drawing.Point(125, 434)
        Me.Command7.Name = "Command7"
        Me.Command7.Size = New System.Drawing.Size(110, 29)
        Me.Command7.TabIndex = 63
        Me.Command7.Text = "Godown Master"
        Me.Command7.UseVisualStyleBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(925, 480)
        Me.Controls.Add(Me.Command7)
        Me.Controls.Add(Me.Command6)
        Me.Controls.Add(Me.Command5)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.Command4)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.cmdAddlInfo)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.ListGrid)
        Me.Controls.Add(Me.MSHFlexGrid2)
        Me.Controls.Add(Me.Text20)
        Me.Controls.Add(Me.Check2)
        Me.Controls.Add(Me.Check1)
        Me.Controls.Add(Me.Check10)
        Me.Controls.Add(Me.Check4)
        Me.Controls.Add(Me.Check3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.DTPicker1)
        Me.Controls.Add(Me.Text6)
        Me.Controls.Add(Me.Text78)
        Me.Controls.Add(Me.Text5)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Text37)
        Me.Controls.Add(Me.Text4)
        Me.Controls.Add(Me.Text3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label46)
        Me.Controls.Add(Me.Text7)
        Me.Controls.Add(Me.Text10)
        Me.Controls.Add(Me.Check7)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Check9)
        Me.Controls.Add(Me.Text70)
        Me.Controls.Add(Me.Check8)
        Me.Controls.Add(Me.Text11)
        Me.Controls.Add(Me.TextPrd)
        Me.Controls.Add(Me.Text21)
        Me.Controls.Add(Me.Text51)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.Text14)
        Me.Controls.Add(Me.Text12)
        Me.Controls.Add(Me.Text9)
        Me.Controls.Add(Me.Text8)
        Me.Controls.Add(Me.Text43)
        Me.Controls.Add(Me.Text19)
        Me.Controls.Add(Me.Text13)
        Me.Controls.Add(Me.Text23)
        Me.Controls.Add(Me.Check5)
        Me.Controls.Add(Me.List12)
        Me.Controls.Add(Me.Label44)
        Me.Controls.Add(Me.txtProdPos)
        Me.Controls.Add(Me.txtStripBoxLocation)
        Me.Controls.Add(Me.lblRelease)
        Me.Controls.Add(Me.lblUnitNo)
        Me.Controls.Add(Me.PmsUCMultiUnit1)
        Me.Controls.Add(Me.lblMSHSearch)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Frame9)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.Frame7)
        Me.Controls.Add(Me.Frame6)
        Me.KeyPreview = True
        Me.Name = "Form3109"
        Me.Text = "Stock Release"
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ListGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTPicker1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
