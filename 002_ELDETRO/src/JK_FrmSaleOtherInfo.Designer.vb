<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JK_FrmSaleOtherInfo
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
	Friend WithEvents lblOtherInfoType As System.Windows.Forms.Label
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Friend WithEvents Command1 As System.Windows.Forms.Button
	Friend WithEvents Command2 As System.Windows.Forms.Button

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.lblOtherInfoType = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Text1 = New System.Windows.Forms.TextBox()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'lblOtherInfoType
		'
		Me.lblOtherInfoType.Location = New System.Drawing.Point(8, 8)
		Me.lblOtherInfoType.Name = "lblOtherInfoType"
		Me.lblOtherInfoType.Size = New System.Drawing.Size(200, 18)
		Me.lblOtherInfoType.TabIndex = 0
		Me.lblOtherInfoType.Visible = False
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(8, 8)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(120, 18)
		Me.Label1.TabIndex = 1
		Me.Label1.Text = "Other Information"
		'
		'Text1
		'
		Me.Text1.Location = New System.Drawing.Point(8, 30)
		Me.Text1.Name = "Text1"
		Me.Text1.Size = New System.Drawing.Size(400, 120)
		Me.Text1.TabIndex = 2
		Me.Text1.Multiline = True
		'
		'Command1
		'
		Me.Command1.Location = New System.Drawing.Point(208, 158)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(96, 28)
		Me.Command1.TabIndex = 3
		Me.Command1.Text = "&Ok"
		'
		'Command2
		'
		Me.Command2.Location = New System.Drawing.Point(312, 158)
		Me.Command2.Name = "Command2"
		Me.Command2.Size = New System.Drawing.Size(96, 28)
		Me.Command2.TabIndex = 4
		Me.Command2.Text = "&Cancel"
		'
		'JK_FrmSaleOtherInfo
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.lblOtherInfoType)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Text1)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command2)
		Me.Name = "JK_FrmSaleOtherInfo"
		Me.ClientSize = New System.Drawing.Size(416, 194)
		Me.Text = "Other Information"
		Me.KeyPreview = True
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.ShowInTaskbar = False
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
End Class
