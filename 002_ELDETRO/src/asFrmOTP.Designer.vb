<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class asFrmOTP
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
	Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Text2 As System.Windows.Forms.TextBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Text3 As System.Windows.Forms.TextBox
	Friend WithEvents cmdOnlineRequestOTP As System.Windows.Forms.Button
	Friend WithEvents asFrmReg As System.Windows.Forms.GroupBox
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents lblMatch As System.Windows.Forms.Label
	Friend WithEvents lblRetVal As System.Windows.Forms.Label
	Friend WithEvents Command1 As System.Windows.Forms.Button
	Friend WithEvents Command2 As System.Windows.Forms.Button

	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Text1 = New System.Windows.Forms.TextBox()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Text2 = New System.Windows.Forms.TextBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Text3 = New System.Windows.Forms.TextBox()
		Me.cmdOnlineRequestOTP = New System.Windows.Forms.Button()
		Me.asFrmReg = New System.Windows.Forms.GroupBox()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.lblMatch = New System.Windows.Forms.Label()
		Me.lblRetVal = New System.Windows.Forms.Label()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.Frame1.SuspendLayout()
		Me.asFrmReg.SuspendLayout()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(12, 15)
		Me.Label1.Name = "Label1"
		Me.Label1.Text = "Registration No."
		'
		'Text1
		'
		Me.Text1.Location = New System.Drawing.Point(120, 12)
		Me.Text1.Name = "Text1"
		Me.Text1.Size = New System.Drawing.Size(220, 20)
		Me.Text1.TabIndex = 0
		'
		'Frame1
		'
		Me.Frame1.Controls.Add(Me.Label2)
		Me.Frame1.Controls.Add(Me.Text2)
		Me.Frame1.Controls.Add(Me.Label3)
		Me.Frame1.Controls.Add(Me.Label6)
		Me.Frame1.Controls.Add(Me.Label4)
		Me.Frame1.Controls.Add(Me.Text3)
		Me.Frame1.Controls.Add(Me.cmdOnlineRequestOTP)
		Me.Frame1.Location = New System.Drawing.Point(12, 42)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Size = New System.Drawing.Size(328, 124)
		Me.Frame1.TabIndex = 1
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "One Time Password"
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Location = New System.Drawing.Point(8, 22)
		Me.Label2.Name = "Label2"
		Me.Label2.Text = "Request Code"
		'
		'Text2
		'
		Me.Text2.Location = New System.Drawing.Point(108, 19)
		Me.Text2.Name = "Text2"
		Me.Text2.ReadOnly = True
		Me.Text2.Size = New System.Drawing.Size(210, 20)
		Me.Text2.TabIndex = 0
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Location = New System.Drawing.Point(8, 48)
		Me.Label3.Name = "Label3"
		Me.Label3.Text = "Licence"
		'
		'Label6
		'
		Me.Label6.Location = New System.Drawing.Point(108, 48)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(210, 18)
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.Location = New System.Drawing.Point(8, 74)
		Me.Label4.Name = "Label4"
		Me.Label4.Text = "OTP"
		'
		'Text3
		'
		Me.Text3.Location = New System.Drawing.Point(108, 71)
		Me.Text3.Name = "Text3"
		Me.Text3.Size = New System.Drawing.Size(210, 20)
		Me.Text3.TabIndex = 1
		'
		'cmdOnlineRequestOTP
		'
		Me.cmdOnlineRequestOTP.Location = New System.Drawing.Point(108, 95)
		Me.cmdOnlineRequestOTP.Name = "cmdOnlineRequestOTP"
		Me.cmdOnlineRequestOTP.Size = New System.Drawing.Size(210, 23)
		Me.cmdOnlineRequestOTP.TabIndex = 2
		Me.cmdOnlineRequestOTP.Text = "Request OTP Online"
		'
		'asFrmReg
		'
		Me.asFrmReg.Controls.Add(Me.Label5)
		Me.asFrmReg.Location = New System.Drawing.Point(12, 42)
		Me.asFrmReg.Name = "asFrmReg"
		Me.asFrmReg.Size = New System.Drawing.Size(328, 60)
		Me.asFrmReg.TabIndex = 2
		Me.asFrmReg.TabStop = False
		Me.asFrmReg.Text = "Registration"
		Me.asFrmReg.Visible = False
		'
		'Label5
		'
		Me.Label5.Location = New System.Drawing.Point(8, 20)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(310, 32)
		Me.Label5.Text = "This copy has no registration number."
		'
		'lblMatch
		'
		Me.lblMatch.Location = New System.Drawing.Point(12, 176)
		Me.lblMatch.Name = "lblMatch"
		Me.lblMatch.Size = New System.Drawing.Size(20, 15)
		Me.lblMatch.Visible = False
		'
		'lblRetVal
		'
		Me.lblRetVal.Location = New System.Drawing.Point(36, 176)
		Me.lblRetVal.Name = "lblRetVal"
		Me.lblRetVal.Size = New System.Drawing.Size(20, 15)
		Me.lblRetVal.Text = "0"
		Me.lblRetVal.Visible = False
		'
		'Command1
		'
		Me.Command1.Location = New System.Drawing.Point(184, 172)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(75, 25)
		Me.Command1.TabIndex = 3
		Me.Command1.Text = "&Ok"
		'
		'Command2
		'
		Me.Command2.Location = New System.Drawing.Point(265, 172)
		Me.Command2.Name = "Command2"
		Me.Command2.Size = New System.Drawing.Size(75, 25)
		Me.Command2.TabIndex = 4
		Me.Command2.Text = "&Cancel"
		'
		'asFrmOTP
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.CancelButton = Me.Command2
		Me.ClientSize = New System.Drawing.Size(352, 208)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Text1)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.asFrmReg)
		Me.Controls.Add(Me.lblMatch)
		Me.Controls.Add(Me.lblRetVal)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command2)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "asFrmOTP"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Registration"
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me.asFrmReg.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
End Class
