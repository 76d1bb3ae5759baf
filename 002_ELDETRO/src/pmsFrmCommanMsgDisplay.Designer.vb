<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pmsFrmCommanMsgDisplay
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
	Friend WithEvents LabHeadMsg As System.Windows.Forms.Label
	Friend WithEvents labBodyMessage As System.Windows.Forms.Label
	Friend WithEvents labFinalMessage As System.Windows.Forms.Label
	Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
	Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
	Friend WithEvents colComputerName As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents colProgrammeCount As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents btnok As System.Windows.Forms.Button
	Friend WithEvents btnCanc As System.Windows.Forms.Button

	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.LabHeadMsg = New System.Windows.Forms.Label()
		Me.labBodyMessage = New System.Windows.Forms.Label()
		Me.labFinalMessage = New System.Windows.Forms.Label()
		Me.DataGridView1 = New System.Windows.Forms.DataGridView()
		Me.DataGridView2 = New System.Windows.Forms.DataGridView()
		Me.colComputerName = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.colProgrammeCount = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.btnok = New System.Windows.Forms.Button()
		Me.btnCanc = New System.Windows.Forms.Button()
		CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'LabHeadMsg
		'
		Me.LabHeadMsg.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
		Me.LabHeadMsg.Location = New System.Drawing.Point(39, 8)
		Me.LabHeadMsg.Name = "LabHeadMsg"
		Me.LabHeadMsg.Size = New System.Drawing.Size(432, 27)
		Me.LabHeadMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'labBodyMessage
		'
		Me.labBodyMessage.Location = New System.Drawing.Point(44, 35)
		Me.labBodyMessage.Name = "labBodyMessage"
		Me.labBodyMessage.Size = New System.Drawing.Size(421, 86)
		'
		'labFinalMessage
		'
		Me.labFinalMessage.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
		Me.labFinalMessage.Location = New System.Drawing.Point(58, 308)
		Me.labFinalMessage.Name = "labFinalMessage"
		Me.labFinalMessage.Size = New System.Drawing.Size(387, 27)
		'
		'colComputerName
		'
		Me.colComputerName.DataPropertyName = "COMPUTER_NAME"
		Me.colComputerName.HeaderText = "Computer Name"
		Me.colComputerName.Name = "colComputerName"
		Me.colComputerName.Width = 260
		'
		'colProgrammeCount
		'
		Me.colProgrammeCount.DataPropertyName = "PROGRAMME_COUNT"
		Me.colProgrammeCount.HeaderText = "Programme Count"
		Me.colProgrammeCount.Name = "colProgrammeCount"
		Me.colProgrammeCount.Width = 115
		'
		'DataGridView1
		'
		Me.DataGridView1.AllowUserToAddRows = False
		Me.DataGridView1.AllowUserToDeleteRows = False
		Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colComputerName, Me.colProgrammeCount})
		Me.DataGridView1.Location = New System.Drawing.Point(47, 135)
		Me.DataGridView1.Name = "DataGridView1"
		Me.DataGridView1.ReadOnly = True
		Me.DataGridView1.RowHeadersVisible = False
		Me.DataGridView1.Size = New System.Drawing.Size(418, 135)
		'
		'DataGridView2
		'
		Me.DataGridView2.AllowUserToAddRows = False
		Me.DataGridView2.AllowUserToDeleteRows = False
		Me.DataGridView2.ColumnHeadersVisible = False
		Me.DataGridView2.Location = New System.Drawing.Point(47, 271)
		Me.DataGridView2.Name = "DataGridView2"
		Me.DataGridView2.ReadOnly = True
		Me.DataGridView2.RowHeadersVisible = False
		Me.DataGridView2.Size = New System.Drawing.Size(418, 27)
		'
		'btnok
		'
		Me.btnok.Location = New System.Drawing.Point(207, 344)
		Me.btnok.Name = "btnok"
		Me.btnok.Size = New System.Drawing.Size(75, 23)
		Me.btnok.TabIndex = 0
		Me.btnok.Text = "Ok"
		'
		'btnCanc
		'
		Me.btnCanc.Location = New System.Drawing.Point(290, 344)
		Me.btnCanc.Name = "btnCanc"
		Me.btnCanc.Size = New System.Drawing.Size(110, 23)
		Me.btnCanc.TabIndex = 1
		Me.btnCanc.Visible = False
		'
		'pmsFrmCommanMsgDisplay
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(510, 380)
		Me.Controls.Add(Me.LabHeadMsg)
		Me.Controls.Add(Me.labBodyMessage)
		Me.Controls.Add(Me.DataGridView1)
		Me.Controls.Add(Me.DataGridView2)
		Me.Controls.Add(Me.labFinalMessage)
		Me.Controls.Add(Me.btnok)
		Me.Controls.Add(Me.btnCanc)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "pmsFrmCommanMsgDisplay"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
	End Sub
End Class
