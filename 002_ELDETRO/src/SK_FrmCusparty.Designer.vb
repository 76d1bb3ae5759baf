<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SK_FrmCusparty
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Friend WithEvents MSHFlexGrid2 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Friend WithEvents MSHFlexGrid3 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Friend WithEvents MSHFlexGrid4 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Text1 As System.Windows.Forms.TextBox
	Friend WithEvents Check1 As System.Windows.Forms.CheckBox
	Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
	Friend WithEvents cbCheckReject As System.Windows.Forms.CheckBox
	Friend WithEvents lblTotal As System.Windows.Forms.Label
	Friend WithEvents Command1 As System.Windows.Forms.Button
	Friend WithEvents Command2 As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.Label1 = New System.Windows.Forms.Label()
		Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
		Me.MSHFlexGrid2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
		Me.MSHFlexGrid3 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
		Me.MSHFlexGrid4 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Text1 = New System.Windows.Forms.TextBox()
		Me.Check1 = New System.Windows.Forms.CheckBox()
		Me.CheckBox2 = New System.Windows.Forms.CheckBox()
		Me.cbCheckReject = New System.Windows.Forms.CheckBox()
		Me.lblTotal = New System.Windows.Forms.Label()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.MSHFlexGrid3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.MSHFlexGrid4, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.Label1.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.Color.White
		Me.Label1.Location = New System.Drawing.Point(0, 0)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(800, 26)
		Me.Label1.TabIndex = 0
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'MSHFlexGrid1
		'
		Me.MSHFlexGrid1.Location = New System.Drawing.Point(8, 32)
		Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
		Me.MSHFlexGrid1.Size = New System.Drawing.Size(560, 400)
		Me.MSHFlexGrid1.TabIndex = 1
		'
		'MSHFlexGrid2
		'
		Me.MSHFlexGrid2.Location = New System.Drawing.Point(576, 32)
		Me.MSHFlexGrid2.Name = "MSHFlexGrid2"
		Me.MSHFlexGrid2.Size = New System.Drawing.Size(216, 128)
		Me.MSHFlexGrid2.TabIndex = 2
		Me.MSHFlexGrid2.Visible = False
		'
		'MSHFlexGrid3
		'
		Me.MSHFlexGrid3.Location = New System.Drawing.Point(576, 168)
		Me.MSHFlexGrid3.Name = "MSHFlexGrid3"
		Me.MSHFlexGrid3.Size = New System.Drawing.Size(216, 128)
		Me.MSHFlexGrid3.TabIndex = 3
		Me.MSHFlexGrid3.Visible = False
		'
		'MSHFlexGrid4
		'
		Me.MSHFlexGrid4.Location = New System.Drawing.Point(576, 304)
		Me.MSHFlexGrid4.Name = "MSHFlexGrid4"
		Me.MSHFlexGrid4.Size = New System.Drawing.Size(216, 128)
		Me.MSHFlexGrid4.TabIndex = 4
		Me.MSHFlexGrid4.Visible = False
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(8, 444)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(200, 20)
		Me.Label2.TabIndex = 5
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.Label2.Visible = False
		'
		'Text1
		'
		Me.Text1.Location = New System.Drawing.Point(212, 444)
		Me.Text1.Name = "Text1"
		Me.Text1.Size = New System.Drawing.Size(120, 20)
		Me.Text1.TabIndex = 6
		Me.Text1.Visible = False
		'
		'Check1
		'
		Me.Check1.Location = New System.Drawing.Point(8, 470)
		Me.Check1.Name = "Check1"
		Me.Check1.Size = New System.Drawing.Size(324, 20)
		Me.Check1.TabIndex = 7
		Me.Check1.Visible = False
		'
		'CheckBox2
		'
		Me.CheckBox2.Location = New System.Drawing.Point(8, 492)
		Me.CheckBox2.Name = "CheckBox2"
		Me.CheckBox2.Size = New System.Drawing.Size(324, 20)
		Me.CheckBox2.TabIndex = 8
		Me.CheckBox2.Visible = False
		'
		'cbCheckReject
		'
		Me.cbCheckReject.Location = New System.Drawing.Point(340, 492)
		Me.cbCheckReject.Name = "cbCheckReject"
		Me.cbCheckReject.Size = New System.Drawing.Size(20, 20)
		Me.cbCheckReject.TabIndex = 12
		Me.cbCheckReject.TabStop = False
		Me.cbCheckReject.Visible = False
		'
		'lblTotal
		'
		Me.lblTotal.Location = New System.Drawing.Point(340, 444)
		Me.lblTotal.Name = "lblTotal"
		Me.lblTotal.Size = New System.Drawing.Size(228, 20)
		Me.lblTotal.TabIndex = 9
		Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Command1
		'
		Me.Command1.Location = New System.Drawing.Point(592, 470)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(96, 30)
		Me.Command1.TabIndex = 10
		Me.Command1.Text = "&Accept"
		'
		'Command2
		'
		Me.Command2.Location = New System.Drawing.Point(696, 470)
		Me.Command2.Name = "Command2"
		Me.Command2.Size = New System.Drawing.Size(96, 30)
		Me.Command2.TabIndex = 11
		Me.Command2.Text = "&Cancel"
		'
		'SK_FrmCusparty
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(800, 516)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.MSHFlexGrid1)
		Me.Controls.Add(Me.MSHFlexGrid2)
		Me.Controls.Add(Me.MSHFlexGrid3)
		Me.Controls.Add(Me.MSHFlexGrid4)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Text1)
		Me.Controls.Add(Me.Check1)
		Me.Controls.Add(Me.CheckBox2)
		Me.Controls.Add(Me.cbCheckReject)
		Me.Controls.Add(Me.lblTotal)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command2)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.KeyPreview = True
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "SK_FrmCusparty"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Select The Range"
		CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.MSHFlexGrid3, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.MSHFlexGrid4, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region
End Class
