<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucReportsNavigator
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
	Friend WithEvents lblHead As System.Windows.Forms.Label
	Friend WithEvents Panel4 As System.Windows.Forms.Panel
	Friend WithEvents Panel6 As System.Windows.Forms.Panel
	Friend WithEvents Panel7 As System.Windows.Forms.Panel

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.lblHead = New System.Windows.Forms.Label()
		Me.Panel4 = New System.Windows.Forms.Panel()
		Me.Panel6 = New System.Windows.Forms.Panel()
		Me.Panel7 = New System.Windows.Forms.Panel()
		Me.SuspendLayout()
		'
		'lblHead
		'
		Me.lblHead.Location = New System.Drawing.Point(0, 0)
		Me.lblHead.Name = "lblHead"
		Me.lblHead.Size = New System.Drawing.Size(600, 22)
		Me.lblHead.TabIndex = 0
		Me.lblHead.Text = "REPORTS"
		'
		'Panel4
		'
		Me.Panel4.Location = New System.Drawing.Point(4, 26)
		Me.Panel4.Name = "Panel4"
		Me.Panel4.Size = New System.Drawing.Size(190, 200)
		Me.Panel4.TabIndex = 1
		'
		'Panel6
		'
		Me.Panel6.Location = New System.Drawing.Point(200, 26)
		Me.Panel6.Name = "Panel6"
		Me.Panel6.Size = New System.Drawing.Size(190, 200)
		Me.Panel6.TabIndex = 2
		'
		'Panel7
		'
		Me.Panel7.Location = New System.Drawing.Point(396, 26)
		Me.Panel7.Name = "Panel7"
		Me.Panel7.Size = New System.Drawing.Size(190, 200)
		Me.Panel7.TabIndex = 3
		'
		'ucReportsNavigator
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.lblHead)
		Me.Controls.Add(Me.Panel4)
		Me.Controls.Add(Me.Panel6)
		Me.Controls.Add(Me.Panel7)
		Me.Name = "ucReportsNavigator"
		Me.Size = New System.Drawing.Size(600, 230)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
End Class
