<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class asfrmsmallprogress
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
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents lblImageSet As System.Windows.Forms.Label
	Friend WithEvents Check1 As System.Windows.Forms.CheckBox
	Friend WithEvents ImageList3 As System.Windows.Forms.ImageList
	Friend WithEvents Timer1 As System.Windows.Forms.Timer

	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.lblImageSet = New System.Windows.Forms.Label()
		Me.Check1 = New System.Windows.Forms.CheckBox()
		Me.ImageList3 = New System.Windows.Forms.ImageList(Me.components)
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
		Me.Label1.Location = New System.Drawing.Point(12, 10)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(276, 18)
		Me.Label1.Text = "Working..."
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Location = New System.Drawing.Point(12, 34)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(276, 30)
		Me.Label2.Text = "Plz wait..."
		'
		'Label4
		'
		Me.Label4.Location = New System.Drawing.Point(200, 70)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(40, 15)
		Me.Label4.Visible = False
		'
		'lblImageSet
		'
		Me.lblImageSet.Location = New System.Drawing.Point(250, 70)
		Me.lblImageSet.Name = "lblImageSet"
		Me.lblImageSet.Size = New System.Drawing.Size(20, 15)
		Me.lblImageSet.Text = "1"
		Me.lblImageSet.Visible = False
		'
		'Check1
		'
		Me.Check1.AutoSize = True
		Me.Check1.BackColor = System.Drawing.Color.Transparent
		Me.Check1.Location = New System.Drawing.Point(12, 68)
		Me.Check1.Name = "Check1"
		Me.Check1.Text = "Do not show"
		Me.Check1.UseVisualStyleBackColor = False
		'
		'ImageList3
		'
		Me.ImageList3.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
		Me.ImageList3.ImageSize = New System.Drawing.Size(16, 16)
		'
		'asfrmsmallprogress
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
		Me.ClientSize = New System.Drawing.Size(300, 92)
		Me.ControlBox = False
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.lblImageSet)
		Me.Controls.Add(Me.Check1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.Name = "asfrmsmallprogress"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
End Class
