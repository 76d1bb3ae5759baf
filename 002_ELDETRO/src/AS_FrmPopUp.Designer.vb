<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AS_FrmPopUp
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
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Option1 As System.Windows.Forms.RadioButton
	Friend WithEvents Option2 As System.Windows.Forms.RadioButton
	Friend WithEvents Command1 As System.Windows.Forms.Button
	Friend WithEvents Command2 As System.Windows.Forms.Button

	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Option1 = New System.Windows.Forms.RadioButton()
		Me.Option2 = New System.Windows.Forms.RadioButton()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(172, Byte), Integer), CType(CType(172, Byte), Integer))
		Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
		Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
		Me.Label1.ForeColor = System.Drawing.Color.White
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(260, 18)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "Select The Range"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(3, 112)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(12, 15)
		Me.Label2.Text = "0"
		Me.Label2.Visible = False
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(245, 112)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(12, 15)
		Me.Label3.Text = "0"
		Me.Label3.Visible = False
		'
		'Option1
		'
		Me.Option1.AutoSize = True
		Me.Option1.Location = New System.Drawing.Point(35, 20)
		Me.Option1.Name = "Option1"
		Me.Option1.TabIndex = 1
		Me.Option1.Text = "&Old"
		'
		'Option2
		'
		Me.Option2.AutoSize = True
		Me.Option2.Location = New System.Drawing.Point(151, 20)
		Me.Option2.Name = "Option2"
		Me.Option2.TabIndex = 2
		Me.Option2.Text = "&New"
		'
		'Command1
		'
		Me.Command1.Location = New System.Drawing.Point(50, 62)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(75, 25)
		Me.Command1.TabIndex = 3
		Me.Command1.Text = "&Ok"
		'
		'Command2
		'
		Me.Command2.Location = New System.Drawing.Point(135, 62)
		Me.Command2.Name = "Command2"
		Me.Command2.Size = New System.Drawing.Size(75, 25)
		Me.Command2.TabIndex = 4
		Me.Command2.Text = "&Reject"
		'
		'AS_FrmPopUp
		'
		Me.AcceptButton = Me.Command1
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.CancelButton = Me.Command2
		Me.ClientSize = New System.Drawing.Size(260, 100)
		Me.ControlBox = False
		Me.Controls.Add(Me.Option1)
		Me.Controls.Add(Me.Option2)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command2)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Name = "AS_FrmPopUp"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Range Selection Window"
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
End Class
