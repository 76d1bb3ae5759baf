<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pmsFrmTaxDetails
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
	Friend WithEvents lblCaption As System.Windows.Forms.Label
	Friend WithEvents lblPartyName As System.Windows.Forms.Label
	Friend WithEvents dgTax As System.Windows.Forms.DataGridView
	Friend WithEvents Command1 As System.Windows.Forms.Button

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.lblCaption = New System.Windows.Forms.Label()
		Me.lblPartyName = New System.Windows.Forms.Label()
		Me.dgTax = New System.Windows.Forms.DataGridView()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'lblCaption
		'
		Me.lblCaption.Location = New System.Drawing.Point(8, 8)
		Me.lblCaption.Name = "lblCaption"
		Me.lblCaption.Size = New System.Drawing.Size(80, 18)
		Me.lblCaption.TabIndex = 0
		Me.lblCaption.Text = "Party"
		'
		'lblPartyName
		'
		Me.lblPartyName.Location = New System.Drawing.Point(90, 8)
		Me.lblPartyName.Name = "lblPartyName"
		Me.lblPartyName.Size = New System.Drawing.Size(460, 18)
		Me.lblPartyName.TabIndex = 1
		'
		'dgTax
		'
		Me.dgTax.Location = New System.Drawing.Point(8, 30)
		Me.dgTax.Name = "dgTax"
		Me.dgTax.Size = New System.Drawing.Size(760, 330)
		Me.dgTax.TabIndex = 2
		'
		'Command1
		'
		Me.Command1.Location = New System.Drawing.Point(672, 368)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(96, 28)
		Me.Command1.TabIndex = 3
		Me.Command1.Text = "&Close"
		'
		'pmsFrmTaxDetails
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.lblCaption)
		Me.Controls.Add(Me.lblPartyName)
		Me.Controls.Add(Me.dgTax)
		Me.Controls.Add(Me.Command1)
		Me.Name = "pmsFrmTaxDetails"
		Me.ClientSize = New System.Drawing.Size(776, 404)
		Me.Text = "Tax Details"
		Me.KeyPreview = True
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.ShowInTaskbar = False
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
End Class
