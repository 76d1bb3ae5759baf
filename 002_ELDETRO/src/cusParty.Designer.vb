<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class cusParty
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
	Friend WithEvents List1 As System.Windows.Forms.ListBox
	Friend WithEvents List2 As System.Windows.Forms.ListBox
	Friend WithEvents List3 As System.Windows.Forms.ListBox
	Friend WithEvents List4 As System.Windows.Forms.ListBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Text1 As System.Windows.Forms.TextBox
	Friend WithEvents Check1 As System.Windows.Forms.CheckBox
	Friend WithEvents lblStat As System.Windows.Forms.Label
	Friend WithEvents Command1 As System.Windows.Forms.Button
	Friend WithEvents Command2 As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.Label1 = New System.Windows.Forms.Label()
		Me.List1 = New System.Windows.Forms.ListBox()
		Me.List2 = New System.Windows.Forms.ListBox()
		Me.List3 = New System.Windows.Forms.ListBox()
		Me.List4 = New System.Windows.Forms.ListBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Text1 = New System.Windows.Forms.TextBox()
		Me.Check1 = New System.Windows.Forms.CheckBox()
		Me.lblStat = New System.Windows.Forms.Label()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.Label1.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.Color.White
		Me.Label1.Location = New System.Drawing.Point(0, 0)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(632, 26)
		Me.Label1.Text = "Select"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'List1
		'
		Me.List1.IntegralHeight = False
		Me.List1.Location = New System.Drawing.Point(8, 32)
		Me.List1.Name = "List1"
		Me.List1.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
		Me.List1.Size = New System.Drawing.Size(304, 250)
		Me.List1.TabIndex = 0
		'
		'List2
		'
		Me.List2.IntegralHeight = False
		Me.List2.Location = New System.Drawing.Point(320, 32)
		Me.List2.Name = "List2"
		Me.List2.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
		Me.List2.Size = New System.Drawing.Size(304, 250)
		Me.List2.TabIndex = 1
		'
		'List3
		'
		Me.List3.IntegralHeight = False
		Me.List3.Location = New System.Drawing.Point(8, 290)
		Me.List3.Name = "List3"
		Me.List3.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
		Me.List3.Size = New System.Drawing.Size(304, 200)
		Me.List3.TabIndex = 2
		'
		'List4
		'
		Me.List4.IntegralHeight = False
		Me.List4.Location = New System.Drawing.Point(320, 290)
		Me.List4.Name = "List4"
		Me.List4.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
		Me.List4.Size = New System.Drawing.Size(304, 200)
		Me.List4.TabIndex = 3
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(8, 500)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(240, 20)
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.Label2.Visible = False
		'
		'Text1
		'
		Me.Text1.Location = New System.Drawing.Point(252, 500)
		Me.Text1.Name = "Text1"
		Me.Text1.Size = New System.Drawing.Size(160, 20)
		Me.Text1.TabIndex = 4
		Me.Text1.Visible = False
		'
		'Check1
		'
		Me.Check1.Location = New System.Drawing.Point(8, 526)
		Me.Check1.Name = "Check1"
		Me.Check1.Size = New System.Drawing.Size(404, 20)
		Me.Check1.TabIndex = 5
		Me.Check1.Visible = False
		'
		'lblStat
		'
		Me.lblStat.Location = New System.Drawing.Point(420, 500)
		Me.lblStat.Name = "lblStat"
		Me.lblStat.Size = New System.Drawing.Size(20, 20)
		Me.lblStat.Text = "0"
		Me.lblStat.Visible = False
		'
		'Command1
		'
		Me.Command1.Location = New System.Drawing.Point(424, 520)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(96, 30)
		Me.Command1.TabIndex = 6
		Me.Command1.Text = "&Ok"
		'
		'Command2
		'
		Me.Command2.Location = New System.Drawing.Point(528, 520)
		Me.Command2.Name = "Command2"
		Me.Command2.Size = New System.Drawing.Size(96, 30)
		Me.Command2.TabIndex = 7
		Me.Command2.Text = "&Cancel"
		'
		'cusParty
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(632, 558)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.List1)
		Me.Controls.Add(Me.List2)
		Me.Controls.Add(Me.List3)
		Me.Controls.Add(Me.List4)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Text1)
		Me.Controls.Add(Me.Check1)
		Me.Controls.Add(Me.lblStat)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command2)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.KeyPreview = True
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "cusParty"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Select"
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region
End Class
