<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class kfrmdialog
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
	Friend WithEvents Command1 As System.Windows.Forms.Button
	Friend WithEvents Command2 As System.Windows.Forms.Button
	Friend WithEvents Command3 As System.Windows.Forms.Button
	Friend WithEvents Command4 As System.Windows.Forms.Button

	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.Command3 = New System.Windows.Forms.Button()
		Me.Command4 = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
		Me.Label1.Location = New System.Drawing.Point(12, 12)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(376, 48)
		Me.Label1.TabIndex = 0
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Command1
		'
		Me.Command1.Location = New System.Drawing.Point(12, 72)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(88, 25)
		Me.Command1.TabIndex = 1
		Me.Command1.Text = "&Yes"
		'
		'Command2
		'
		Me.Command2.Location = New System.Drawing.Point(106, 72)
		Me.Command2.Name = "Command2"
		Me.Command2.Size = New System.Drawing.Size(88, 25)
		Me.Command2.TabIndex = 2
		Me.Command2.Text = "Yes to &All"
		'
		'Command3
		'
		Me.Command3.Location = New System.Drawing.Point(200, 72)
		Me.Command3.Name = "Command3"
		Me.Command3.Size = New System.Drawing.Size(88, 25)
		Me.Command3.TabIndex = 3
		Me.Command3.Text = "&No"
		'
		'Command4
		'
		Me.Command4.Location = New System.Drawing.Point(294, 72)
		Me.Command4.Name = "Command4"
		Me.Command4.Size = New System.Drawing.Size(88, 25)
		Me.Command4.TabIndex = 4
		Me.Command4.Text = "&Cancel"
		Me.Command4.Visible = False
		'
		'kfrmdialog
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.CancelButton = Me.Command3
		Me.ClientSize = New System.Drawing.Size(400, 110)
		Me.ControlBox = False
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command2)
		Me.Controls.Add(Me.Command3)
		Me.Controls.Add(Me.Command4)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Name = "kfrmdialog"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Backup"
		Me.ResumeLayout(False)
	End Sub
End Class
