<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pmsUCPatientDetail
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
	Friend WithEvents lblPName As System.Windows.Forms.Label
	Public WithEvents txtPatientName As System.Windows.Forms.TextBox
	Friend WithEvents lblPDetail As System.Windows.Forms.Label
	Public WithEvents txtPatientDetail As System.Windows.Forms.TextBox
	Friend WithEvents lblRefBy As System.Windows.Forms.Label
	Public WithEvents txtRefBy As System.Windows.Forms.TextBox
	Friend WithEvents lblHName As System.Windows.Forms.Label
	Public WithEvents txtHospitalName As System.Windows.Forms.TextBox
	Friend WithEvents lblWard As System.Windows.Forms.Label
	Public WithEvents txtWard As System.Windows.Forms.TextBox
	Friend WithEvents lblPageUp As System.Windows.Forms.Label
	Friend WithEvents lblPageDown As System.Windows.Forms.Label

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.lblPName = New System.Windows.Forms.Label()
		Me.txtPatientName = New System.Windows.Forms.TextBox()
		Me.lblPDetail = New System.Windows.Forms.Label()
		Me.txtPatientDetail = New System.Windows.Forms.TextBox()
		Me.lblRefBy = New System.Windows.Forms.Label()
		Me.txtRefBy = New System.Windows.Forms.TextBox()
		Me.lblHName = New System.Windows.Forms.Label()
		Me.txtHospitalName = New System.Windows.Forms.TextBox()
		Me.lblWard = New System.Windows.Forms.Label()
		Me.txtWard = New System.Windows.Forms.TextBox()
		Me.lblPageUp = New System.Windows.Forms.Label()
		Me.lblPageDown = New System.Windows.Forms.Label()
		Me.SuspendLayout()
		'
		'lblPName
		'
		Me.lblPName.Location = New System.Drawing.Point(6, 6)
		Me.lblPName.Name = "lblPName"
		Me.lblPName.Size = New System.Drawing.Size(90, 18)
		Me.lblPName.TabIndex = 0
		Me.lblPName.Text = "Patient Name"
		'
		'txtPatientName
		'
		Me.txtPatientName.Location = New System.Drawing.Point(100, 4)
		Me.txtPatientName.Name = "txtPatientName"
		Me.txtPatientName.Size = New System.Drawing.Size(240, 20)
		Me.txtPatientName.TabIndex = 1
		'
		'lblPDetail
		'
		Me.lblPDetail.Location = New System.Drawing.Point(6, 30)
		Me.lblPDetail.Name = "lblPDetail"
		Me.lblPDetail.Size = New System.Drawing.Size(90, 18)
		Me.lblPDetail.TabIndex = 2
		Me.lblPDetail.Text = "Detail"
		'
		'txtPatientDetail
		'
		Me.txtPatientDetail.Location = New System.Drawing.Point(100, 28)
		Me.txtPatientDetail.Name = "txtPatientDetail"
		Me.txtPatientDetail.Size = New System.Drawing.Size(240, 20)
		Me.txtPatientDetail.TabIndex = 3
		'
		'lblRefBy
		'
		Me.lblRefBy.Location = New System.Drawing.Point(6, 54)
		Me.lblRefBy.Name = "lblRefBy"
		Me.lblRefBy.Size = New System.Drawing.Size(90, 18)
		Me.lblRefBy.TabIndex = 4
		Me.lblRefBy.Text = "Ref. By"
		'
		'txtRefBy
		'
		Me.txtRefBy.Location = New System.Drawing.Point(100, 52)
		Me.txtRefBy.Name = "txtRefBy"
		Me.txtRefBy.Size = New System.Drawing.Size(240, 20)
		Me.txtRefBy.TabIndex = 5
		'
		'lblHName
		'
		Me.lblHName.Location = New System.Drawing.Point(6, 78)
		Me.lblHName.Name = "lblHName"
		Me.lblHName.Size = New System.Drawing.Size(90, 18)
		Me.lblHName.TabIndex = 6
		Me.lblHName.Text = "Hospital"
		'
		'txtHospitalName
		'
		Me.txtHospitalName.Location = New System.Drawing.Point(100, 76)
		Me.txtHospitalName.Name = "txtHospitalName"
		Me.txtHospitalName.Size = New System.Drawing.Size(240, 20)
		Me.txtHospitalName.TabIndex = 7
		'
		'lblWard
		'
		Me.lblWard.Location = New System.Drawing.Point(6, 102)
		Me.lblWard.Name = "lblWard"
		Me.lblWard.Size = New System.Drawing.Size(90, 18)
		Me.lblWard.TabIndex = 8
		Me.lblWard.Text = "Ward"
		'
		'txtWard
		'
		Me.txtWard.Location = New System.Drawing.Point(100, 100)
		Me.txtWard.Name = "txtWard"
		Me.txtWard.Size = New System.Drawing.Size(240, 20)
		Me.txtWard.TabIndex = 9
		'
		'lblPageUp
		'
		Me.lblPageUp.Location = New System.Drawing.Point(6, 126)
		Me.lblPageUp.Name = "lblPageUp"
		Me.lblPageUp.Size = New System.Drawing.Size(160, 16)
		Me.lblPageUp.TabIndex = 10
		Me.lblPageUp.Text = "PgUp: previous box"
		'
		'lblPageDown
		'
		Me.lblPageDown.Location = New System.Drawing.Point(180, 126)
		Me.lblPageDown.Name = "lblPageDown"
		Me.lblPageDown.Size = New System.Drawing.Size(160, 16)
		Me.lblPageDown.TabIndex = 11
		Me.lblPageDown.Text = "PgDn: next box"
		'
		'pmsUCPatientDetail
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.lblPName)
		Me.Controls.Add(Me.txtPatientName)
		Me.Controls.Add(Me.lblPDetail)
		Me.Controls.Add(Me.txtPatientDetail)
		Me.Controls.Add(Me.lblRefBy)
		Me.Controls.Add(Me.txtRefBy)
		Me.Controls.Add(Me.lblHName)
		Me.Controls.Add(Me.txtHospitalName)
		Me.Controls.Add(Me.lblWard)
		Me.Controls.Add(Me.txtWard)
		Me.Controls.Add(Me.lblPageUp)
		Me.Controls.Add(Me.lblPageDown)
		Me.Name = "pmsUCPatientDetail"
		Me.Size = New System.Drawing.Size(348, 146)
		Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
End Class
