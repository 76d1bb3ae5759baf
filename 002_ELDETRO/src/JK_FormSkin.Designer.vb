<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JK_FormSkin
	Inherits System.Windows.Forms.UserControl

	'UserControl overrides dispose to clean up the component list.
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
	Friend WithEvents pnlTitle As System.Windows.Forms.Panel
	Friend WithEvents lblTitle As System.Windows.Forms.Label
	Friend WithEvents cmdClose As System.Windows.Forms.Button

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.pnlTitle = New System.Windows.Forms.Panel()
		Me.lblTitle = New System.Windows.Forms.Label()
		Me.cmdClose = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'pnlTitle
		'
		Me.pnlTitle.Location = New System.Drawing.Point(0, 0)
		Me.pnlTitle.Name = "pnlTitle"
		Me.pnlTitle.Size = New System.Drawing.Size(533, 28)
		Me.pnlTitle.TabIndex = 0
		Me.pnlTitle.Dock = System.Windows.Forms.DockStyle.Top
		Me.pnlTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
		'
		'lblTitle
		'
		Me.lblTitle.Location = New System.Drawing.Point(6, 5)
		Me.lblTitle.Name = "lblTitle"
		Me.lblTitle.Size = New System.Drawing.Size(440, 18)
		Me.lblTitle.TabIndex = 1
		Me.lblTitle.ForeColor = System.Drawing.Color.White
		Me.lblTitle.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold)
		'
		'cmdClose
		'
		Me.cmdClose.Location = New System.Drawing.Point(503, 2)
		Me.cmdClose.Name = "cmdClose"
		Me.cmdClose.Size = New System.Drawing.Size(26, 24)
		Me.cmdClose.TabIndex = 2
		Me.cmdClose.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
		Me.cmdClose.TabStop = False
		Me.cmdClose.Text = "X"
		'
		'JK_FormSkin
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.pnlTitle)
		Me.pnlTitle.Controls.Add(Me.lblTitle)
		Me.pnlTitle.Controls.Add(Me.cmdClose)
		Me.Name = "JK_FormSkin"
		Me.Size = New System.Drawing.Size(533, 505)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
End Class
