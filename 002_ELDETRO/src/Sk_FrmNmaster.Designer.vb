<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Sk_FrmNmaster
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
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Friend WithEvents Text2 As System.Windows.Forms.TextBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
	Friend WithEvents Check1 As System.Windows.Forms.CheckBox
	Friend WithEvents Label11 As System.Windows.Forms.Label
	Friend WithEvents Label12 As System.Windows.Forms.Label

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
		Me.Text2 = New System.Windows.Forms.TextBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.TextBox1 = New System.Windows.Forms.TextBox()
		Me.Check1 = New System.Windows.Forms.CheckBox()
		Me.Label11 = New System.Windows.Forms.Label()
		Me.Label12 = New System.Windows.Forms.Label()
		CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(6, 6)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(70, 18)
		Me.Label2.TabIndex = 0
		Me.Label2.Text = "Search"
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(78, 4)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(560, 20)
		Me.Label1.TabIndex = 1
		Me.Label1.BackColor = System.Drawing.Color.LightYellow
		Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		'
		'MSHFlexGrid1
		'
		Me.MSHFlexGrid1.Location = New System.Drawing.Point(6, 28)
		Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
		Me.MSHFlexGrid1.Size = New System.Drawing.Size(632, 300)
		Me.MSHFlexGrid1.TabIndex = 2
		'
		'Text2
		'
		Me.Text2.Location = New System.Drawing.Point(0, 0)
		Me.Text2.Name = "Text2"
		Me.Text2.Size = New System.Drawing.Size(100, 20)
		Me.Text2.TabIndex = 3
		Me.Text2.Visible = False
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(6, 334)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(632, 18)
		Me.Label3.TabIndex = 4
		Me.Label3.Text = "Enter: pick   F3: edit   Del: delete   Ctrl+Z: undo   Esc: close"
		'
		'TextBox1
		'
		Me.TextBox1.Location = New System.Drawing.Point(0, 0)
		Me.TextBox1.Name = "TextBox1"
		Me.TextBox1.Size = New System.Drawing.Size(20, 20)
		Me.TextBox1.TabIndex = 5
		Me.TextBox1.Visible = False
		'
		'Check1
		'
		Me.Check1.Location = New System.Drawing.Point(0, 0)
		Me.Check1.Name = "Check1"
		Me.Check1.Size = New System.Drawing.Size(20, 20)
		Me.Check1.TabIndex = 6
		Me.Check1.Visible = False
		'
		'Label11
		'
		Me.Label11.Location = New System.Drawing.Point(0, 0)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(20, 20)
		Me.Label11.TabIndex = 7
		Me.Label11.Visible = False
		'
		'Label12
		'
		Me.Label12.Location = New System.Drawing.Point(0, 0)
		Me.Label12.Name = "Label12"
		Me.Label12.Size = New System.Drawing.Size(20, 20)
		Me.Label12.TabIndex = 8
		Me.Label12.Visible = False
		'
		'Sk_FrmNmaster
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.MSHFlexGrid1)
		Me.MSHFlexGrid1.Controls.Add(Me.Text2)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.TextBox1)
		Me.Controls.Add(Me.Check1)
		Me.Controls.Add(Me.Label11)
		Me.Controls.Add(Me.Label12)
		Me.Name = "Sk_FrmNmaster"
		Me.ClientSize = New System.Drawing.Size(644, 356)
		Me.Text = "Narration"
		Me.KeyPreview = True
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.ShowInTaskbar = False
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
End Class
