<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pmsFrmFormInformations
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
	Friend WithEvents DG As System.Windows.Forms.DataGridView
	Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
	Friend WithEvents tssMsg As System.Windows.Forms.ToolStripStatusLabel

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.DG = New System.Windows.Forms.DataGridView()
		Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
		Me.tssMsg = New System.Windows.Forms.ToolStripStatusLabel()
		CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.StatusStrip1.SuspendLayout()
		Me.SuspendLayout()
		'
		'DG
		'
		Me.DG.AllowUserToAddRows = False
		Me.DG.AllowUserToDeleteRows = False
		Me.DG.ReadOnly = True
		Me.DG.RowHeadersVisible = False
		Me.DG.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.DG.Dock = System.Windows.Forms.DockStyle.Fill
		Me.DG.Name = "DG"
		Me.DG.TabIndex = 0
		'
		'StatusStrip1
		'
		Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssMsg})
		Me.StatusStrip1.Name = "StatusStrip1"
		'
		'tssMsg
		'
		Me.tssMsg.Name = "tssMsg"
		'
		'pmsFrmFormInformations
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(760, 360)
		Me.Controls.Add(Me.DG)
		Me.Controls.Add(Me.StatusStrip1)
		Me.KeyPreview = True
		Me.MinimizeBox = False
		Me.Name = "pmsFrmFormInformations"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
		Me.StatusStrip1.ResumeLayout(False)
		Me.StatusStrip1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
End Class
