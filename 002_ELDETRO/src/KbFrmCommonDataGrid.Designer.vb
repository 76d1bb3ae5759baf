<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KbFrmCommonDataGrid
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
	Friend WithEvents dg As System.Windows.Forms.DataGridView

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.dg = New System.Windows.Forms.DataGridView()
		Me.SuspendLayout()
		'
		'dg
		'
		Me.dg.Location = New System.Drawing.Point(0, 0)
		Me.dg.Name = "dg"
		Me.dg.Size = New System.Drawing.Size(600, 360)
		Me.dg.TabIndex = 0
		Me.dg.Dock = System.Windows.Forms.DockStyle.Fill
		Me.dg.ReadOnly = True
		Me.dg.AllowUserToAddRows = False
		Me.dg.RowHeadersVisible = False
		Me.dg.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		'
		'KbFrmCommonDataGrid
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.dg)
		Me.Name = "KbFrmCommonDataGrid"
		Me.ClientSize = New System.Drawing.Size(600, 360)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.KeyPreview = True
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.ShowInTaskbar = False
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
End Class
