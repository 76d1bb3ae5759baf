<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form6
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
	Friend WithEvents Text1 As System.Windows.Forms.TextBox
	Friend WithEvents Command1 As System.Windows.Forms.Button
	Friend WithEvents Command2 As System.Windows.Forms.Button

	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Text1 = New System.Windows.Forms.TextBox()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(12, 18)
		Me.Label1.Name = "Label1"
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "Password"
		'
		'Text1
		'
		Me.Text1.Location = New System.Drawing.Point(90, 15)
		Me.Text1.Name = "Text1"
		Me.Text1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.Text1.Size = New System.Drawing.Size(160, 20)
		Me.Text1.TabIndex = 1
		'
		'Command1
		'
		Me.Command1.Location = New System.Drawing.Point(90, 48)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(75, 25)
		Me.Command1.TabIndex = 2
		Me.Command1.Text = "&Ok"
		'
		'Command2
		'
		Me.Command2.Location = New System.Drawing.Point(175, 48)
		Me.Command2.Name = "Command2"
		Me.Command2.Size = New System.Drawing.Size(75, 25)
		Me.Command2.TabIndex = 3
		Me.Command2.Text = "&Cancel"
		'
		'Form6
		'
		Me.AcceptButton = Me.Command1
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.CancelButton = Me.Command2
		Me.ClientSize = New System.Drawing.Size(270, 86)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Text1)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command2)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "Form6"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Password"
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
End Class
