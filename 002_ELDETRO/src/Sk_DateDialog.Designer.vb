<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Sk_DateDialog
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
	Friend WithEvents MaskEdBox1 As System.Windows.Forms.MaskedTextBox
	Friend WithEvents DTPicker1 As System.Windows.Forms.DateTimePicker
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents MaskEdBox2 As System.Windows.Forms.MaskedTextBox
	Friend WithEvents DTPicker2 As System.Windows.Forms.DateTimePicker
	Friend WithEvents Command1 As System.Windows.Forms.Button
	Friend WithEvents Command2 As System.Windows.Forms.Button
	Friend WithEvents Text1 As System.Windows.Forms.TextBox

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.MaskEdBox1 = New System.Windows.Forms.MaskedTextBox()
		Me.DTPicker1 = New System.Windows.Forms.DateTimePicker()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.MaskEdBox2 = New System.Windows.Forms.MaskedTextBox()
		Me.DTPicker2 = New System.Windows.Forms.DateTimePicker()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.Text1 = New System.Windows.Forms.TextBox()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(12, 14)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(80, 20)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "From Date"
		'
		'MaskEdBox1
		'
		Me.MaskEdBox1.Location = New System.Drawing.Point(96, 12)
		Me.MaskEdBox1.Name = "MaskEdBox1"
		Me.MaskEdBox1.Size = New System.Drawing.Size(90, 20)
		Me.MaskEdBox1.Mask = "00/00/0000"
		Me.MaskEdBox1.TabIndex = 1
		'
		'DTPicker1
		'
		Me.DTPicker1.Location = New System.Drawing.Point(192, 12)
		Me.DTPicker1.Name = "DTPicker1"
		Me.DTPicker1.Size = New System.Drawing.Size(130, 20)
		Me.DTPicker1.Format = System.Windows.Forms.DateTimePickerFormat.Short
		Me.DTPicker1.TabStop = False
		Me.DTPicker1.TabIndex = 2
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(12, 44)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(80, 20)
		Me.Label2.TabIndex = 3
		Me.Label2.Text = "To Date"
		'
		'MaskEdBox2
		'
		Me.MaskEdBox2.Location = New System.Drawing.Point(96, 42)
		Me.MaskEdBox2.Name = "MaskEdBox2"
		Me.MaskEdBox2.Size = New System.Drawing.Size(90, 20)
		Me.MaskEdBox2.Mask = "00/00/0000"
		Me.MaskEdBox2.TabIndex = 4
		'
		'DTPicker2
		'
		Me.DTPicker2.Location = New System.Drawing.Point(192, 42)
		Me.DTPicker2.Name = "DTPicker2"
		Me.DTPicker2.Size = New System.Drawing.Size(130, 20)
		Me.DTPicker2.Format = System.Windows.Forms.DateTimePickerFormat.Short
		Me.DTPicker2.TabStop = False
		Me.DTPicker2.TabIndex = 5
		'
		'Command1
		'
		Me.Command1.Location = New System.Drawing.Point(122, 76)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(96, 28)
		Me.Command1.TabIndex = 6
		Me.Command1.Text = "&Ok"
		'
		'Command2
		'
		Me.Command2.Location = New System.Drawing.Point(226, 76)
		Me.Command2.Name = "Command2"
		Me.Command2.Size = New System.Drawing.Size(96, 28)
		Me.Command2.TabIndex = 7
		Me.Command2.Text = "&Cancel"
		'
		'Text1
		'
		Me.Text1.Location = New System.Drawing.Point(0, 0)
		Me.Text1.Name = "Text1"
		Me.Text1.Size = New System.Drawing.Size(20, 20)
		Me.Text1.TabIndex = 8
		Me.Text1.Visible = False
		'
		'Sk_DateDialog
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.MaskEdBox1)
		Me.Controls.Add(Me.DTPicker1)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.MaskEdBox2)
		Me.Controls.Add(Me.DTPicker2)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command2)
		Me.Controls.Add(Me.Text1)
		Me.Name = "Sk_DateDialog"
		Me.ClientSize = New System.Drawing.Size(334, 114)
		Me.Text = "Select The Period"
		Me.KeyPreview = True
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.ShowInTaskbar = False
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
End Class
