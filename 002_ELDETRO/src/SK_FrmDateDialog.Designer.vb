<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SK_FrmDateDialog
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
	Friend WithEvents MaskedTextBox1 As System.Windows.Forms.MaskedTextBox
	Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents MaskedTextBox2 As System.Windows.Forms.MaskedTextBox
	Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
	Friend WithEvents Command1 As System.Windows.Forms.Button
	Friend WithEvents Command2 As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.Label1 = New System.Windows.Forms.Label()
		Me.MaskedTextBox1 = New System.Windows.Forms.MaskedTextBox()
		Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.MaskedTextBox2 = New System.Windows.Forms.MaskedTextBox()
		Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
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
		'MaskedTextBox1
		'
		Me.MaskedTextBox1.Location = New System.Drawing.Point(96, 12)
		Me.MaskedTextBox1.Name = "MaskedTextBox1"
		Me.MaskedTextBox1.Size = New System.Drawing.Size(90, 20)
		Me.MaskedTextBox1.TabIndex = 1
		Me.MaskedTextBox1.Mask = "00/00/0000"
		'
		'DateTimePicker1
		'
		Me.DateTimePicker1.Location = New System.Drawing.Point(192, 12)
		Me.DateTimePicker1.Name = "DateTimePicker1"
		Me.DateTimePicker1.Size = New System.Drawing.Size(130, 20)
		Me.DateTimePicker1.TabIndex = 2
		Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Short
		Me.DateTimePicker1.TabStop = False
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(12, 44)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(80, 20)
		Me.Label2.TabIndex = 3
		Me.Label2.Text = "To Date"
		'
		'MaskedTextBox2
		'
		Me.MaskedTextBox2.Location = New System.Drawing.Point(96, 42)
		Me.MaskedTextBox2.Name = "MaskedTextBox2"
		Me.MaskedTextBox2.Size = New System.Drawing.Size(90, 20)
		Me.MaskedTextBox2.TabIndex = 4
		Me.MaskedTextBox2.Mask = "00/00/0000"
		'
		'DateTimePicker2
		'
		Me.DateTimePicker2.Location = New System.Drawing.Point(192, 42)
		Me.DateTimePicker2.Name = "DateTimePicker2"
		Me.DateTimePicker2.Size = New System.Drawing.Size(130, 20)
		Me.DateTimePicker2.TabIndex = 5
		Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Short
		Me.DateTimePicker2.TabStop = False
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
		'SK_FrmDateDialog
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(334, 114)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.MaskedTextBox1)
		Me.Controls.Add(Me.DateTimePicker1)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.MaskedTextBox2)
		Me.Controls.Add(Me.DateTimePicker2)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command2)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.KeyPreview = True
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "SK_FrmDateDialog"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Select The Period"
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region
End Class
