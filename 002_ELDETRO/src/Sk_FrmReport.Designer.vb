<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Sk_FrmReport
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
	Friend WithEvents Sk_CViewer As CrystalDecisions.Windows.Forms.CrystalReportViewer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.Sk_CViewer = New CrystalDecisions.Windows.Forms.CrystalReportViewer()
		Me.SuspendLayout()
		'
		'Sk_CViewer
		'
		Me.Sk_CViewer.Location = New System.Drawing.Point(0, 0)
		Me.Sk_CViewer.Name = "Sk_CViewer"
		Me.Sk_CViewer.Size = New System.Drawing.Size(800, 560)
		Me.Sk_CViewer.TabIndex = 0
		Me.Sk_CViewer.Dock = System.Windows.Forms.DockStyle.Fill
		'
		'Sk_FrmReport
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.Sk_CViewer)
		Me.Name = "Sk_FrmReport"
		Me.ClientSize = New System.Drawing.Size(800, 560)
		Me.Text = "Report"
		Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
End Class
