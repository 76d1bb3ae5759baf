<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class custom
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
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Text1 As System.Windows.Forms.TextBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents MaskEdBox1 As System.Windows.Forms.MaskedTextBox
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents Combo1 As System.Windows.Forms.ComboBox
	Friend WithEvents Command1 As System.Windows.Forms.Button
	Friend WithEvents Command2 As System.Windows.Forms.Button

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Text1 = New System.Windows.Forms.TextBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.MaskEdBox1 = New System.Windows.Forms.MaskedTextBox()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.Combo1 = New System.Windows.Forms.ComboBox()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'Label5
		'
		Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.Location = New System.Drawing.Point(8, 8)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(264, 20)
		Me.Label5.TabIndex = 0
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(8, 40)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(100, 20)
		Me.Label1.TabIndex = 1
		Me.Label1.Text = "New Inv. No."
		'
		'Text1
		'
		Me.Text1.Location = New System.Drawing.Point(112, 38)
		Me.Text1.MaxLength = 20
		Me.Text1.Name = "Text1"
		Me.Text1.Size = New System.Drawing.Size(160, 20)
		Me.Text1.TabIndex = 2
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(8, 68)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(100, 20)
		Me.Label2.TabIndex = 3
		Me.Label2.Text = "Date"
		'
		'MaskEdBox1
		'
		Me.MaskEdBox1.Location = New System.Drawing.Point(112, 66)
		Me.MaskEdBox1.Mask = "##/##/####"
		Me.MaskEdBox1.Name = "MaskEdBox1"
		Me.MaskEdBox1.Size = New System.Drawing.Size(90, 20)
		Me.MaskEdBox1.TabIndex = 4
		'
		'Label6
		'
		Me.Label6.Location = New System.Drawing.Point(8, 96)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(100, 20)
		Me.Label6.TabIndex = 5
		Me.Label6.Text = "Bill Series"
		'
		'Combo1
		'
		Me.Combo1.Location = New System.Drawing.Point(112, 94)
		Me.Combo1.Name = "Combo1"
		Me.Combo1.Size = New System.Drawing.Size(160, 21)
		Me.Combo1.TabIndex = 6
		'
		'Command1
		'
		Me.Command1.Location = New System.Drawing.Point(112, 126)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(75, 25)
		Me.Command1.TabIndex = 7
		Me.Command1.Text = "&Ok"
		'
		'Command2
		'
		Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Command2.Location = New System.Drawing.Point(197, 126)
		Me.Command2.Name = "Command2"
		Me.Command2.Size = New System.Drawing.Size(75, 25)
		Me.Command2.TabIndex = 8
		Me.Command2.Text = "&Cancel"
		'
		'custom
		'
		Me.AcceptButton = Me.Command1
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.CancelButton = Me.Command2
		Me.ClientSize = New System.Drawing.Size(282, 160)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Text1)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.MaskEdBox1)
		Me.Controls.Add(Me.Label6)
		Me.Controls.Add(Me.Combo1)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command2)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "custom"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Convert"
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
End Class
