<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Sk_FrmPartyCreditdetail
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Text2 As System.Windows.Forms.TextBox
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents txtStype As System.Windows.Forms.TextBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Text3 As System.Windows.Forms.TextBox
	Friend WithEvents Text4 As System.Windows.Forms.TextBox
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Text5 As System.Windows.Forms.TextBox
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents Text6 As System.Windows.Forms.TextBox
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents Text7 As System.Windows.Forms.TextBox
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents Text8 As System.Windows.Forms.TextBox
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents txtmonthgross As System.Windows.Forms.TextBox
	Friend WithEvents Label11 As System.Windows.Forms.Label
	Friend WithEvents Txtgwpcode As System.Windows.Forms.TextBox
	Friend WithEvents Text1 As System.Windows.Forms.TextBox
	Friend WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Friend WithEvents Label12 As System.Windows.Forms.Label
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents Command1 As System.Windows.Forms.Button
	Friend WithEvents Command2 As System.Windows.Forms.Button
	Friend WithEvents Command3 As System.Windows.Forms.Button

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Text2 = New System.Windows.Forms.TextBox()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.txtStype = New System.Windows.Forms.TextBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Text3 = New System.Windows.Forms.TextBox()
		Me.Text4 = New System.Windows.Forms.TextBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Text5 = New System.Windows.Forms.TextBox()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Text6 = New System.Windows.Forms.TextBox()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.Text7 = New System.Windows.Forms.TextBox()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.Text8 = New System.Windows.Forms.TextBox()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.txtmonthgross = New System.Windows.Forms.TextBox()
		Me.Label11 = New System.Windows.Forms.Label()
		Me.Txtgwpcode = New System.Windows.Forms.TextBox()
		Me.Text1 = New System.Windows.Forms.TextBox()
		Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
		Me.Label12 = New System.Windows.Forms.Label()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.Command3 = New System.Windows.Forms.Button()
		CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(8, 8)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(60, 18)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "Party"
		'
		'Text2
		'
		Me.Text2.Location = New System.Drawing.Point(70, 6)
		Me.Text2.Name = "Text2"
		Me.Text2.Size = New System.Drawing.Size(60, 20)
		Me.Text2.TabIndex = 1
		Me.Text2.Visible = False
		'
		'Label8
		'
		Me.Label8.Location = New System.Drawing.Point(70, 8)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(400, 18)
		Me.Label8.TabIndex = 2
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(8, 34)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(110, 18)
		Me.Label2.TabIndex = 3
		Me.Label2.Text = "Type"
		'
		'txtStype
		'
		Me.txtStype.Location = New System.Drawing.Point(120, 32)
		Me.txtStype.Name = "txtStype"
		Me.txtStype.Size = New System.Drawing.Size(120, 20)
		Me.txtStype.TabIndex = 4
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(248, 34)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(80, 18)
		Me.Label3.TabIndex = 5
		Me.Label3.Text = "Name"
		'
		'Text3
		'
		Me.Text3.Location = New System.Drawing.Point(330, 32)
		Me.Text3.Name = "Text3"
		Me.Text3.Size = New System.Drawing.Size(300, 20)
		Me.Text3.TabIndex = 6
		'
		'Text4
		'
		Me.Text4.Location = New System.Drawing.Point(634, 32)
		Me.Text4.Name = "Text4"
		Me.Text4.Size = New System.Drawing.Size(40, 20)
		Me.Text4.TabIndex = 7
		Me.Text4.Visible = False
		'
		'Label4
		'
		Me.Label4.Location = New System.Drawing.Point(8, 60)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(110, 18)
		Me.Label4.TabIndex = 8
		Me.Label4.Text = "Criteria/Qty/Limit"
		'
		'Text5
		'
		Me.Text5.Location = New System.Drawing.Point(120, 58)
		Me.Text5.Name = "Text5"
		Me.Text5.Size = New System.Drawing.Size(90, 20)
		Me.Text5.TabIndex = 9
		'
		'Label5
		'
		Me.Label5.Location = New System.Drawing.Point(216, 60)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(100, 18)
		Me.Label5.TabIndex = 10
		Me.Label5.Text = "Days/Cr Days"
		'
		'Text6
		'
		Me.Text6.Location = New System.Drawing.Point(318, 58)
		Me.Text6.Name = "Text6"
		Me.Text6.Size = New System.Drawing.Size(70, 20)
		Me.Text6.TabIndex = 11
		'
		'Label6
		'
		Me.Label6.Location = New System.Drawing.Point(394, 60)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(80, 18)
		Me.Label6.TabIndex = 12
		Me.Label6.Text = "Locking Days"
		'
		'Text7
		'
		Me.Text7.Location = New System.Drawing.Point(476, 58)
		Me.Text7.Name = "Text7"
		Me.Text7.Size = New System.Drawing.Size(60, 20)
		Me.Text7.TabIndex = 13
		'
		'Label9
		'
		Me.Label9.Location = New System.Drawing.Point(542, 60)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(80, 18)
		Me.Label9.TabIndex = 14
		Me.Label9.Text = "Bills To Lock"
		'
		'Text8
		'
		Me.Text8.Location = New System.Drawing.Point(624, 58)
		Me.Text8.Name = "Text8"
		Me.Text8.Size = New System.Drawing.Size(50, 20)
		Me.Text8.TabIndex = 15
		'
		'Label10
		'
		Me.Label10.Location = New System.Drawing.Point(8, 86)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(110, 18)
		Me.Label10.TabIndex = 16
		Me.Label10.Text = "Monthly Gross"
		'
		'txtmonthgross
		'
		Me.txtmonthgross.Location = New System.Drawing.Point(120, 84)
		Me.txtmonthgross.Name = "txtmonthgross"
		Me.txtmonthgross.Size = New System.Drawing.Size(90, 20)
		Me.txtmonthgross.TabIndex = 17
		'
		'Label11
		'
		Me.Label11.Location = New System.Drawing.Point(216, 86)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(100, 18)
		Me.Label11.TabIndex = 18
		Me.Label11.Text = "Other Parties"
		'
		'Txtgwpcode
		'
		Me.Txtgwpcode.Location = New System.Drawing.Point(318, 84)
		Me.Txtgwpcode.Name = "Txtgwpcode"
		Me.Txtgwpcode.Size = New System.Drawing.Size(218, 20)
		Me.Txtgwpcode.TabIndex = 19
		'
		'Text1
		'
		Me.Text1.Location = New System.Drawing.Point(680, 6)
		Me.Text1.Name = "Text1"
		Me.Text1.Size = New System.Drawing.Size(40, 20)
		Me.Text1.TabIndex = 20
		Me.Text1.Visible = False
		'
		'MSHFlexGrid1
		'
		Me.MSHFlexGrid1.Location = New System.Drawing.Point(8, 112)
		Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
		Me.MSHFlexGrid1.Size = New System.Drawing.Size(760, 300)
		Me.MSHFlexGrid1.TabIndex = 21
		'
		'Label12
		'
		Me.Label12.Location = New System.Drawing.Point(8, 418)
		Me.Label12.Name = "Label12"
		Me.Label12.Size = New System.Drawing.Size(60, 18)
		Me.Label12.TabIndex = 22
		Me.Label12.Text = "Records"
		'
		'Label7
		'
		Me.Label7.Location = New System.Drawing.Point(70, 418)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(60, 18)
		Me.Label7.TabIndex = 23
		Me.Label7.Text = "0"
		'
		'Command1
		'
		Me.Command1.Location = New System.Drawing.Point(464, 414)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(96, 28)
		Me.Command1.TabIndex = 24
		Me.Command1.Text = "&Add"
		'
		'Command2
		'
		Me.Command2.Location = New System.Drawing.Point(568, 414)
		Me.Command2.Name = "Command2"
		Me.Command2.Size = New System.Drawing.Size(96, 28)
		Me.Command2.TabIndex = 25
		Me.Command2.Text = "&Remove"
		'
		'Command3
		'
		Me.Command3.Location = New System.Drawing.Point(672, 414)
		Me.Command3.Name = "Command3"
		Me.Command3.Size = New System.Drawing.Size(96, 28)
		Me.Command3.TabIndex = 26
		Me.Command3.Text = "&Close"
		'
		'Sk_FrmPartyCreditdetail
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Text2)
		Me.Controls.Add(Me.Label8)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.txtStype)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Text3)
		Me.Controls.Add(Me.Text4)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.Text5)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.Text6)
		Me.Controls.Add(Me.Label6)
		Me.Controls.Add(Me.Text7)
		Me.Controls.Add(Me.Label9)
		Me.Controls.Add(Me.Text8)
		Me.Controls.Add(Me.Label10)
		Me.Controls.Add(Me.txtmonthgross)
		Me.Controls.Add(Me.Label11)
		Me.Controls.Add(Me.Txtgwpcode)
		Me.Controls.Add(Me.Text1)
		Me.Controls.Add(Me.MSHFlexGrid1)
		Me.Controls.Add(Me.Label12)
		Me.Controls.Add(Me.Label7)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command2)
		Me.Controls.Add(Me.Command3)
		Me.Name = "Sk_FrmPartyCreditdetail"
		Me.ClientSize = New System.Drawing.Size(776, 450)
		Me.Text = "Party Credit Detail"
		Me.KeyPreview = True
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.ShowInTaskbar = False
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
End Class
