<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Sk_FrmInventory
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Text1 As System.Windows.Forms.TextBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents MaskEdBox1 As System.Windows.Forms.MaskedTextBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Text2 As System.Windows.Forms.TextBox
	Friend WithEvents Text3 As System.Windows.Forms.TextBox
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Text4 As System.Windows.Forms.TextBox
	Friend WithEvents Text5 As System.Windows.Forms.TextBox
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents Text6 As System.Windows.Forms.TextBox
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents Text7 As System.Windows.Forms.TextBox
	Friend WithEvents Check5 As System.Windows.Forms.CheckBox
	Friend WithEvents Check1 As System.Windows.Forms.CheckBox
	Friend WithEvents Check4 As System.Windows.Forms.CheckBox
	Friend WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents MSHFlexGrid2 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents MSHFlexGrid3 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Friend WithEvents Label11 As System.Windows.Forms.Label
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents Label13 As System.Windows.Forms.Label
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents Label14 As System.Windows.Forms.Label
	Friend WithEvents Label12 As System.Windows.Forms.Label
	Friend WithEvents Command3 As System.Windows.Forms.Button
	Friend WithEvents Command6 As System.Windows.Forms.Button
	Friend WithEvents Command1 As System.Windows.Forms.Button
	Friend WithEvents Command2 As System.Windows.Forms.Button
	Friend WithEvents Command8 As System.Windows.Forms.Button
	Friend WithEvents Command5 As System.Windows.Forms.Button
	Friend WithEvents Picture3 As System.Windows.Forms.Panel
	Friend WithEvents Text20 As System.Windows.Forms.TextBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Text1 = New System.Windows.Forms.TextBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.MaskEdBox1 = New System.Windows.Forms.MaskedTextBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Text2 = New System.Windows.Forms.TextBox()
		Me.Text3 = New System.Windows.Forms.TextBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Text4 = New System.Windows.Forms.TextBox()
		Me.Text5 = New System.Windows.Forms.TextBox()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Text6 = New System.Windows.Forms.TextBox()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.Text7 = New System.Windows.Forms.TextBox()
		Me.Check5 = New System.Windows.Forms.CheckBox()
		Me.Check1 = New System.Windows.Forms.CheckBox()
		Me.Check4 = New System.Windows.Forms.CheckBox()
		Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.MSHFlexGrid2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.MSHFlexGrid3 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
		Me.Label11 = New System.Windows.Forms.Label()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.Label13 = New System.Windows.Forms.Label()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.Label14 = New System.Windows.Forms.Label()
		Me.Label12 = New System.Windows.Forms.Label()
		Me.Command3 = New System.Windows.Forms.Button()
		Me.Command6 = New System.Windows.Forms.Button()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.Command8 = New System.Windows.Forms.Button()
		Me.Command5 = New System.Windows.Forms.Button()
		Me.Picture3 = New System.Windows.Forms.Panel()
		Me.Text20 = New System.Windows.Forms.TextBox()
		CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.MSHFlexGrid3, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Picture3.SuspendLayout()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(8, 8)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(80, 20)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "Inv. No."
		'
		'Text1
		'
		Me.Text1.Location = New System.Drawing.Point(92, 8)
		Me.Text1.Name = "Text1"
		Me.Text1.Size = New System.Drawing.Size(90, 20)
		Me.Text1.TabIndex = 1
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(196, 8)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(50, 20)
		Me.Label2.TabIndex = 2
		Me.Label2.Text = "Date"
		'
		'MaskEdBox1
		'
		Me.MaskEdBox1.Location = New System.Drawing.Point(250, 8)
		Me.MaskEdBox1.Name = "MaskEdBox1"
		Me.MaskEdBox1.Size = New System.Drawing.Size(90, 20)
		Me.MaskEdBox1.TabIndex = 3
		Me.MaskEdBox1.Mask = "##/##/####"
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(8, 34)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(80, 20)
		Me.Label3.TabIndex = 4
		Me.Label3.Text = "Party"
		'
		'Text2
		'
		Me.Text2.Location = New System.Drawing.Point(92, 34)
		Me.Text2.Name = "Text2"
		Me.Text2.Size = New System.Drawing.Size(248, 20)
		Me.Text2.TabIndex = 5
		'
		'Text3
		'
		Me.Text3.Location = New System.Drawing.Point(344, 34)
		Me.Text3.Name = "Text3"
		Me.Text3.Size = New System.Drawing.Size(60, 20)
		Me.Text3.TabIndex = 6
		Me.Text3.ReadOnly = True
		Me.Text3.TabStop = False
		'
		'Label4
		'
		Me.Label4.Location = New System.Drawing.Point(412, 34)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(60, 20)
		Me.Label4.TabIndex = 7
		Me.Label4.Text = "H.Qtr"
		'
		'Text4
		'
		Me.Text4.Location = New System.Drawing.Point(476, 34)
		Me.Text4.Name = "Text4"
		Me.Text4.Size = New System.Drawing.Size(160, 20)
		Me.Text4.TabIndex = 8
		Me.Text4.ReadOnly = True
		Me.Text4.TabStop = False
		'
		'Text5
		'
		Me.Text5.Location = New System.Drawing.Point(640, 34)
		Me.Text5.Name = "Text5"
		Me.Text5.Size = New System.Drawing.Size(40, 20)
		Me.Text5.TabIndex = 9
		Me.Text5.Visible = False
		'
		'Label5
		'
		Me.Label5.Location = New System.Drawing.Point(412, 8)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(60, 20)
		Me.Label5.TabIndex = 10
		Me.Label5.Text = "City"
		'
		'Text6
		'
		Me.Text6.Location = New System.Drawing.Point(476, 8)
		Me.Text6.Name = "Text6"
		Me.Text6.Size = New System.Drawing.Size(160, 20)
		Me.Text6.TabIndex = 11
		Me.Text6.ReadOnly = True
		Me.Text6.TabStop = False
		'
		'Label6
		'
		Me.Label6.Location = New System.Drawing.Point(8, 60)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(80, 20)
		Me.Label6.TabIndex = 12
		Me.Label6.Text = "Cal. On"
		'
		'Text7
		'
		Me.Text7.Location = New System.Drawing.Point(92, 60)
		Me.Text7.Name = "Text7"
		Me.Text7.Size = New System.Drawing.Size(160, 20)
		Me.Text7.TabIndex = 13
		'
		'Check5
		'
		Me.Check5.Location = New System.Drawing.Point(260, 60)
		Me.Check5.Name = "Check5"
		Me.Check5.Size = New System.Drawing.Size(260, 20)
		Me.Check5.TabIndex = 14
		Me.Check5.Text = "Net-Sec On Given Rate"
		'
		'Check1
		'
		Me.Check1.Location = New System.Drawing.Point(524, 60)
		Me.Check1.Name = "Check1"
		Me.Check1.Size = New System.Drawing.Size(20, 20)
		Me.Check1.TabIndex = 15
		Me.Check1.Visible = False
		'
		'Check4
		'
		Me.Check4.Location = New System.Drawing.Point(548, 60)
		Me.Check4.Name = "Check4"
		Me.Check4.Size = New System.Drawing.Size(20, 20)
		Me.Check4.TabIndex = 16
		Me.Check4.Visible = False
		'
		'MSHFlexGrid1
		'
		Me.MSHFlexGrid1.Location = New System.Drawing.Point(8, 88)
		Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
		Me.MSHFlexGrid1.Size = New System.Drawing.Size(760, 300)
		Me.MSHFlexGrid1.TabIndex = 17
		'
		'Label7
		'
		Me.Label7.Location = New System.Drawing.Point(8, 394)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(110, 20)
		Me.Label7.TabIndex = 18
		Me.Label7.Text = "Sale Bills (F2)"
		'
		'MSHFlexGrid2
		'
		Me.MSHFlexGrid2.Location = New System.Drawing.Point(8, 414)
		Me.MSHFlexGrid2.Name = "MSHFlexGrid2"
		Me.MSHFlexGrid2.Size = New System.Drawing.Size(376, 120)
		Me.MSHFlexGrid2.TabIndex = 19
		'
		'Label9
		'
		Me.Label9.Location = New System.Drawing.Point(392, 394)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(150, 20)
		Me.Label9.TabIndex = 20
		Me.Label9.Text = "Transfer Out Bills (F2)"
		'
		'MSHFlexGrid3
		'
		Me.MSHFlexGrid3.Location = New System.Drawing.Point(392, 414)
		Me.MSHFlexGrid3.Name = "MSHFlexGrid3"
		Me.MSHFlexGrid3.Size = New System.Drawing.Size(376, 120)
		Me.MSHFlexGrid3.TabIndex = 21
		'
		'Label11
		'
		Me.Label11.Location = New System.Drawing.Point(8, 542)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(60, 20)
		Me.Label11.TabIndex = 22
		Me.Label11.Text = "Items"
		'
		'Label8
		'
		Me.Label8.Location = New System.Drawing.Point(70, 542)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(80, 20)
		Me.Label8.TabIndex = 23
		Me.Label8.Text = "0"
		'
		'Label13
		'
		Me.Label13.Location = New System.Drawing.Point(160, 542)
		Me.Label13.Name = "Label13"
		Me.Label13.Size = New System.Drawing.Size(60, 20)
		Me.Label13.TabIndex = 24
		Me.Label13.Text = "Quantity"
		'
		'Label10
		'
		Me.Label10.Location = New System.Drawing.Point(222, 542)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(100, 20)
		Me.Label10.TabIndex = 25
		Me.Label10.Text = "0.0"
		'
		'Label14
		'
		Me.Label14.Location = New System.Drawing.Point(330, 542)
		Me.Label14.Name = "Label14"
		Me.Label14.Size = New System.Drawing.Size(60, 20)
		Me.Label14.TabIndex = 26
		Me.Label14.Text = "Amount"
		'
		'Label12
		'
		Me.Label12.Location = New System.Drawing.Point(392, 542)
		Me.Label12.Name = "Label12"
		Me.Label12.Size = New System.Drawing.Size(120, 20)
		Me.Label12.TabIndex = 27
		Me.Label12.Text = "0.00"
		'
		'Command3
		'
		Me.Command3.Location = New System.Drawing.Point(8, 570)
		Me.Command3.Name = "Command3"
		Me.Command3.Size = New System.Drawing.Size(100, 30)
		Me.Command3.TabIndex = 28
		Me.Command3.Text = "Add &Product"
		'
		'Command6
		'
		Me.Command6.Location = New System.Drawing.Point(112, 570)
		Me.Command6.Name = "Command6"
		Me.Command6.Size = New System.Drawing.Size(100, 30)
		Me.Command6.TabIndex = 29
		Me.Command6.Text = "C&losing"
		'
		'Command1
		'
		Me.Command1.Location = New System.Drawing.Point(216, 570)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(100, 30)
		Me.Command1.TabIndex = 30
		Me.Command1.Text = "&Refresh"
		'
		'Command2
		'
		Me.Command2.Location = New System.Drawing.Point(456, 570)
		Me.Command2.Name = "Command2"
		Me.Command2.Size = New System.Drawing.Size(100, 30)
		Me.Command2.TabIndex = 31
		Me.Command2.Text = "&Accept"
		'
		'Command8
		'
		Me.Command8.Location = New System.Drawing.Point(560, 570)
		Me.Command8.Name = "Command8"
		Me.Command8.Size = New System.Drawing.Size(100, 30)
		Me.Command8.TabIndex = 32
		Me.Command8.Text = "&Delete"
		Me.Command8.Enabled = False
		'
		'Command5
		'
		Me.Command5.Location = New System.Drawing.Point(664, 570)
		Me.Command5.Name = "Command5"
		Me.Command5.Size = New System.Drawing.Size(100, 30)
		Me.Command5.TabIndex = 33
		Me.Command5.Text = "E&xit"
		'
		'Picture3
		'
		Me.Picture3.Location = New System.Drawing.Point(0, 0)
		Me.Picture3.Name = "Picture3"
		Me.Picture3.Size = New System.Drawing.Size(80, 20)
		Me.Picture3.TabIndex = 34
		Me.Picture3.Visible = False
		Me.Picture3.BackColor = System.Drawing.SystemColors.Window
		'
		'Text20
		'
		Me.Text20.Location = New System.Drawing.Point(0, 0)
		Me.Text20.Name = "Text20"
		Me.Text20.Size = New System.Drawing.Size(76, 18)
		Me.Text20.TabIndex = 35
		Me.Text20.Visible = False
		Me.Text20.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Picture3.Controls.Add(Me.Text20)
		Me.MSHFlexGrid1.Controls.Add(Me.Picture3)
		'
		'Sk_FrmInventory
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(776, 608)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Text1)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.MaskEdBox1)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Text2)
		Me.Controls.Add(Me.Text3)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.Text4)
		Me.Controls.Add(Me.Text5)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.Text6)
		Me.Controls.Add(Me.Label6)
		Me.Controls.Add(Me.Text7)
		Me.Controls.Add(Me.Check5)
		Me.Controls.Add(Me.Check1)
		Me.Controls.Add(Me.Check4)
		Me.Controls.Add(Me.MSHFlexGrid1)
		Me.Controls.Add(Me.Label7)
		Me.Controls.Add(Me.MSHFlexGrid2)
		Me.Controls.Add(Me.Label9)
		Me.Controls.Add(Me.MSHFlexGrid3)
		Me.Controls.Add(Me.Label11)
		Me.Controls.Add(Me.Label8)
		Me.Controls.Add(Me.Label13)
		Me.Controls.Add(Me.Label10)
		Me.Controls.Add(Me.Label14)
		Me.Controls.Add(Me.Label12)
		Me.Controls.Add(Me.Command3)
		Me.Controls.Add(Me.Command6)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command2)
		Me.Controls.Add(Me.Command8)
		Me.Controls.Add(Me.Command5)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.KeyPreview = True
		Me.MaximizeBox = False
		Me.Name = "Sk_FrmInventory"
		Me.Text = "Party Inventory"
		CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.MSHFlexGrid3, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Picture3.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region
End Class
