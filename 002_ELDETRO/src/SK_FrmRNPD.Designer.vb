<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SK_FrmRNPD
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
	Friend WithEvents Text1 As System.Windows.Forms.TextBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Text2 As System.Windows.Forms.TextBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Text3 As System.Windows.Forms.TextBox
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Text7 As System.Windows.Forms.TextBox
	Friend WithEvents Text6 As System.Windows.Forms.TextBox
	Friend WithEvents Text5 As System.Windows.Forms.TextBox
	Friend WithEvents Text4 As System.Windows.Forms.TextBox
	Friend WithEvents txtProductCode As System.Windows.Forms.TextBox

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Text1 = New System.Windows.Forms.TextBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Text2 = New System.Windows.Forms.TextBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Text3 = New System.Windows.Forms.TextBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Text7 = New System.Windows.Forms.TextBox()
		Me.Text6 = New System.Windows.Forms.TextBox()
		Me.Text5 = New System.Windows.Forms.TextBox()
		Me.Text4 = New System.Windows.Forms.TextBox()
		Me.txtProductCode = New System.Windows.Forms.TextBox()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(8, 8)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(80, 18)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "Cases"
		'
		'Text1
		'
		Me.Text1.Location = New System.Drawing.Point(90, 6)
		Me.Text1.Name = "Text1"
		Me.Text1.Size = New System.Drawing.Size(70, 20)
		Me.Text1.TabIndex = 1
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(8, 32)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(80, 18)
		Me.Label2.TabIndex = 2
		Me.Label2.Text = "Packs"
		'
		'Text2
		'
		Me.Text2.Location = New System.Drawing.Point(90, 30)
		Me.Text2.Name = "Text2"
		Me.Text2.Size = New System.Drawing.Size(70, 20)
		Me.Text2.TabIndex = 3
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(8, 56)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(80, 18)
		Me.Label3.TabIndex = 4
		Me.Label3.Text = "Loose"
		'
		'Text3
		'
		Me.Text3.Location = New System.Drawing.Point(90, 54)
		Me.Text3.Name = "Text3"
		Me.Text3.Size = New System.Drawing.Size(70, 20)
		Me.Text3.TabIndex = 5
		'
		'Label4
		'
		Me.Label4.Location = New System.Drawing.Point(256, 8)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(90, 18)
		Me.Label4.TabIndex = 6
		Me.Label4.Text = "Rates"
		'
		'Text7
		'
		Me.Text7.Location = New System.Drawing.Point(170, 6)
		Me.Text7.Name = "Text7"
		Me.Text7.Size = New System.Drawing.Size(80, 20)
		Me.Text7.TabIndex = 7
		'
		'Text6
		'
		Me.Text6.Location = New System.Drawing.Point(170, 30)
		Me.Text6.Name = "Text6"
		Me.Text6.Size = New System.Drawing.Size(80, 20)
		Me.Text6.TabIndex = 8
		'
		'Text5
		'
		Me.Text5.Location = New System.Drawing.Point(170, 54)
		Me.Text5.Name = "Text5"
		Me.Text5.Size = New System.Drawing.Size(80, 20)
		Me.Text5.TabIndex = 9
		'
		'Text4
		'
		Me.Text4.Location = New System.Drawing.Point(0, 0)
		Me.Text4.Name = "Text4"
		Me.Text4.Size = New System.Drawing.Size(20, 20)
		Me.Text4.TabIndex = 10
		Me.Text4.Visible = False
		'
		'txtProductCode
		'
		Me.txtProductCode.Location = New System.Drawing.Point(0, 0)
		Me.txtProductCode.Name = "txtProductCode"
		Me.txtProductCode.Size = New System.Drawing.Size(20, 20)
		Me.txtProductCode.TabIndex = 11
		Me.txtProductCode.Visible = False
		'
		'SK_FrmRNPD
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Text1)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Text2)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Text3)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.Text7)
		Me.Controls.Add(Me.Text6)
		Me.Controls.Add(Me.Text5)
		Me.Controls.Add(Me.Text4)
		Me.Controls.Add(Me.txtProductCode)
		Me.Name = "SK_FrmRNPD"
		Me.ClientSize = New System.Drawing.Size(262, 84)
		Me.Text = "Quantity"
		Me.KeyPreview = True
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.ShowInTaskbar = False
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
End Class
