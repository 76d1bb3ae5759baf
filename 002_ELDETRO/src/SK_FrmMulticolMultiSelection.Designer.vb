<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SK_FrmMulticolMultiSelection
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
	Friend WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Friend WithEvents Text1 As System.Windows.Forms.TextBox
	Friend WithEvents Text2 As System.Windows.Forms.TextBox
	Friend WithEvents Check1 As System.Windows.Forms.CheckBox
	Friend WithEvents Check3 As System.Windows.Forms.CheckBox
	Friend WithEvents chkOrd As System.Windows.Forms.CheckBox
	Friend WithEvents txtQty As System.Windows.Forms.TextBox
	Friend WithEvents lblFrmName As System.Windows.Forms.Label
	Friend WithEvents Image1 As System.Windows.Forms.PictureBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents Label11 As System.Windows.Forms.Label
	Friend WithEvents Label12 As System.Windows.Forms.Label
	Friend WithEvents Label13 As System.Windows.Forms.Label
	Friend WithEvents Label14 As System.Windows.Forms.Label
	Friend WithEvents Label15 As System.Windows.Forms.Label
	Friend WithEvents Label16 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
		Me.Text1 = New System.Windows.Forms.TextBox()
		Me.Text2 = New System.Windows.Forms.TextBox()
		Me.Check1 = New System.Windows.Forms.CheckBox()
		Me.Check3 = New System.Windows.Forms.CheckBox()
		Me.chkOrd = New System.Windows.Forms.CheckBox()
		Me.txtQty = New System.Windows.Forms.TextBox()
		Me.lblFrmName = New System.Windows.Forms.Label()
		Me.Image1 = New System.Windows.Forms.PictureBox()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.Label11 = New System.Windows.Forms.Label()
		Me.Label12 = New System.Windows.Forms.Label()
		Me.Label13 = New System.Windows.Forms.Label()
		Me.Label14 = New System.Windows.Forms.Label()
		Me.Label15 = New System.Windows.Forms.Label()
		Me.Label16 = New System.Windows.Forms.Label()
		CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Label10
		'
		Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.Label10.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label10.ForeColor = System.Drawing.Color.White
		Me.Label10.Location = New System.Drawing.Point(0, 0)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(520, 22)
		Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.LightYellow
		Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label1.Location = New System.Drawing.Point(0, 22)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(520, 20)
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'MSHFlexGrid1
		'
		Me.MSHFlexGrid1.Location = New System.Drawing.Point(0, 42)
		Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
		Me.MSHFlexGrid1.Size = New System.Drawing.Size(520, 260)
		Me.MSHFlexGrid1.TabIndex = 0
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(0, 304)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(260, 18)
		Me.Label2.Text = "Space ticks, type a quantity, Enter to take the ticked rows"
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(260, 304)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(260, 18)
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Text1
		'
		Me.Text1.Name = "Text1"
		Me.Text1.Visible = False
		'
		'Text2
		'
		Me.Text2.Name = "Text2"
		Me.Text2.Visible = False
		'
		'Check1
		'
		Me.Check1.Name = "Check1"
		Me.Check1.Visible = False
		'
		'Check3
		'
		Me.Check3.Name = "Check3"
		Me.Check3.Visible = False
		'
		'chkOrd
		'
		Me.chkOrd.Name = "chkOrd"
		Me.chkOrd.Visible = False
		'
		'txtQty
		'
		Me.txtQty.Name = "txtQty"
		Me.txtQty.Visible = False
		'
		'lblFrmName
		'
		Me.lblFrmName.Name = "lblFrmName"
		Me.lblFrmName.Visible = False
		'
		'Image1
		'
		Me.Image1.Name = "Image1"
		Me.Image1.Size = New System.Drawing.Size(12, 12)
		Me.Image1.Visible = False
		'
		'Label6
		'
		Me.Label6.Name = "Label6"
		Me.Label6.Visible = False
		'
		'Label8
		'
		Me.Label8.Name = "Label8"
		Me.Label8.Visible = False
		'
		'Label9
		'
		Me.Label9.Name = "Label9"
		Me.Label9.Visible = False
		'
		'Label11
		'
		Me.Label11.Name = "Label11"
		Me.Label11.Visible = False
		'
		'Label12
		'
		Me.Label12.Name = "Label12"
		Me.Label12.Visible = False
		'
		'Label13
		'
		Me.Label13.Name = "Label13"
		Me.Label13.Visible = False
		'
		'Label14
		'
		Me.Label14.Name = "Label14"
		Me.Label14.Visible = False
		'
		'Label15
		'
		Me.Label15.Name = "Label15"
		Me.Label15.Visible = False
		'
		'Label16
		'
		Me.Label16.Name = "Label16"
		Me.Label16.Visible = False
		'
		'SK_FrmMulticolMultiSelection
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(520, 324)
		Me.Controls.Add(Me.MSHFlexGrid1)
		Me.Controls.Add(Me.Text1)
		Me.Controls.Add(Me.Text2)
		Me.Controls.Add(Me.Check1)
		Me.Controls.Add(Me.Check3)
		Me.Controls.Add(Me.chkOrd)
		Me.Controls.Add(Me.txtQty)
		Me.Controls.Add(Me.lblFrmName)
		Me.Controls.Add(Me.Image1)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label6)
		Me.Controls.Add(Me.Label8)
		Me.Controls.Add(Me.Label9)
		Me.Controls.Add(Me.Label10)
		Me.Controls.Add(Me.Label11)
		Me.Controls.Add(Me.Label12)
		Me.Controls.Add(Me.Label13)
		Me.Controls.Add(Me.Label14)
		Me.Controls.Add(Me.Label15)
		Me.Controls.Add(Me.Label16)
		Me.ControlBox = False
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.KeyPreview = True
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "SK_FrmMulticolMultiSelection"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
	End Sub
#End Region
End Class
