<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class Sk_FrmPartyDueBills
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
	Public WithEvents Text2 As System.Windows.Forms.TextBox
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents Check7 As System.Windows.Forms.CheckBox
	Public WithEvents Text20 As System.Windows.Forms.TextBox
	Public WithEvents Text9 As System.Windows.Forms.TextBox
	Public WithEvents MaskEdBox3 As System.Windows.Forms.MaskedTextBox
	Public WithEvents Picture3 As System.Windows.Forms.Panel
	Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Command3 As System.Windows.Forms.Button
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Frame6 As System.Windows.Forms.GroupBox
	Public WithEvents Label10 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
Me.components = New System.ComponentModel.Container
Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Sk_FrmPartyDueBills))
Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
Me.Text2 = New System.Windows.Forms.TextBox
Me.Text1 = New System.Windows.Forms.TextBox
Me.Frame1 = New System.Windows.Forms.GroupBox
Me.Picture3 = New System.Windows.Forms.Panel
Me.Check7 = New System.Windows.Forms.CheckBox
Me.Text20 = New System.Windows.Forms.TextBox
Me.Text9 = New System.Windows.Forms.TextBox
Me.MaskEdBox3 = New System.Windows.Forms.MaskedTextBox
Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
Me.Frame6 = New System.Windows.Forms.GroupBox
Me.Command3 = New System.Windows.Forms.Button
Me.Command2 = New System.Windows.Forms.Button
Me.Command1 = New System.Windows.Forms.Button
Me.Label10 = New System.Windows.Forms.Label
Me.Frame1.SuspendLayout()
Me.Picture3.SuspendLayout()
CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
Me.Frame6.SuspendLayout()
Me.SuspendLayout()
'
'Text2
'
Me.Text2.AcceptsReturn = True
Me.Text2.BackColor = System.Drawing.SystemColors.Window
Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
Me.Text2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.Text2.ForeColor = System.Drawing.SystemColors.WindowText
Me.Text2.Location = New System.Drawing.Point(176, 408)
Me.Text2.MaxLength = 0
Me.Text2.Name = "Text2"
Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Text2.Size = New System.Drawing.Size(121, 20)
Me.Text2.TabIndex = 13
Me.Text2.TabStop = False
Me.Text2.Text = "Text1"
'
'Text1
'
Me.Text1.AcceptsReturn = True
Me.Text1.BackColor = System.Drawing.SystemColors.Window
Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
Me.Text1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
Me.Text1.Location = New System.Drawing.Point(52, 380)
Me.Text1.MaxLength = 0
Me.Text1.Name = "Text1"
Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Text1.Size = New System.Drawing.Size(121, 20)
Me.Text1.TabIndex = 12
Me.Text1.TabStop = False
Me.Text1.Text = "Text1"
'
'Frame1
'
Me.Frame1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
Me.Frame1.Controls.Add(Me.Picture3)
Me.Frame1.Controls.Add(Me.MSHFlexGrid1)
Me.Frame1.Location = New System.Drawing.Point(0, 16)
Me.Frame1.Name = "Frame1"
Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Frame1.Size = New System.Drawing.Size(645, 293)
Me.Frame1.TabIndex = 5
Me.Frame1.TabStop = False
'
'Picture3
'
Me.Picture3.BackColor = System.Drawing.SystemColors.Window
Me.Picture3.Controls.Add(Me.Check7)
Me.Picture3.Controls.Add(Me.Text20)
Me.Picture3.Controls.Add(Me.Text9)
Me.Picture3.Controls.Add(Me.MaskEdBox3)
Me.Picture3.Location = New System.Drawing.Point(4, 208)
Me.Picture3.Name = "Picture3"
Me.Picture3.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Picture3.Size = New System.Drawing.Size(201, 29)
Me.Picture3.TabIndex = 7
Me.Picture3.TabStop = True
Me.Picture3.Visible = False
'
'Check7
'
Me.Check7.BackColor = System.Drawing.SystemColors.Control
Me.Check7.Cursor = System.Windows.Forms.Cursors.Default
Me.Check7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.Check7.ForeColor = System.Drawing.SystemColors.ControlText
Me.Check7.Location = New System.Drawing.Point(332, 104)
Me.Check7.Name = "Check7"
Me.Check7.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Check7.Size = New System.Drawing.Size(53, 17)
Me.Check7.TabIndex = 11
Me.Check7.Text = "Check7"
Me.Check7.UseVisualStyleBackColor = False
Me.Check7.Visible = False
'
'Text20
'
Me.Text20.AcceptsReturn = True
Me.Text20.BackColor = System.Drawing.SystemColors.Window
Me.Text20.BorderStyle = System.Windows.Forms.BorderStyle.None
Me.Text20.Cursor = System.Windows.Forms.Cursors.IBeam
Me.Text20.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.Text20.ForeColor = System.Drawing.SystemColors.WindowText
Me.Text20.Location = New System.Drawing.Point(4, 4)
Me.Text20.MaxLength = 0
Me.Text20.Name = "Text20"
Me.Text20.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Text20.Size = New System.Drawing.Size(69, 15)
Me.Text20.TabIndex = 9
Me.Text20.Text = "Text6"
'
'Text9
'
Me.Text9.AcceptsReturn = True
Me.Text9.BackColor = System.Drawing.SystemColors.Window
Me.Text9.BorderStyle = System.Windows.Forms.BorderStyle.None
Me.Text9.Cursor = System.Windows.Forms.Cursors.IBeam
Me.Text9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.Text9.ForeColor = System.Drawing.SystemColors.WindowText
Me.Text9.Location = New System.Drawing.Point(312, 152)
Me.Text9.MaxLength = 0
Me.Text9.Name = "Text9"
Me.Text9.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Text9.Size = New System.Drawing.Size(69, 13)
Me.Text9.TabIndex = 8
Me.Text9.TabStop = False
Me.Text9.Text = "Text6"
Me.Text9.Visible = False
'
'MaskEdBox3
'
Me.MaskEdBox3.AllowPromptAsInput = False
Me.MaskEdBox3.BorderStyle = System.Windows.Forms.BorderStyle.None
Me.MaskEdBox3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.MaskEdBox3.Location = New System.Drawing.Point(116, 0)
Me.MaskEdBox3.Mask = "##/##/####"
Me.MaskEdBox3.Name = "MaskEdBox3"
Me.MaskEdBox3.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
Me.MaskEdBox3.Size = New System.Drawing.Size(73, 15)
Me.MaskEdBox3.TabIndex = 10
'
'MSHFlexGrid1
'
Me.MSHFlexGrid1.DataSource = Nothing
Me.MSHFlexGrid1.Location = New System.Drawing.Point(4, 8)
Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
Me.MSHFlexGrid1.OcxState = CType(resources.GetObject("MSHFlexGrid1.OcxState"), System.Windows.Forms.AxHost.State)
Me.MSHFlexGrid1.Size = New System.Drawing.Size(637, 281)
Me.MSHFlexGrid1.TabIndex = 0
'
'Frame6
'
Me.Frame6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
Me.Frame6.Controls.Add(Me.Command3)
Me.Frame6.Controls.Add(Me.Command2)
Me.Frame6.Controls.Add(Me.Command1)
Me.Frame6.Location = New System.Drawing.Point(92, 308)
Me.Frame6.Name = "Frame6"
Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Frame6.Size = New System.Drawing.Size(413, 45)
Me.Frame6.TabIndex = 6
Me.Frame6.TabStop = False
'
'Command3
'
Me.Command3.BackColor = System.Drawing.Color.Lime
Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
Me.Command3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
Me.Command3.Location = New System.Drawing.Point(144, 12)
Me.Command3.Name = "Command3"
Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Command3.Size = New System.Drawing.Size(125, 25)
Me.Command3.TabIndex = 2
Me.Command3.Text = "&Adjust All"
Me.Command3.UseVisualStyleBackColor = False
'
'Command2
'
Me.Command2.BackColor = System.Drawing.Color.Lime
Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
Me.Command2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
Me.Command2.Location = New System.Drawing.Point(280, 12)
Me.Command2.Name = "Command2"
Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Command2.Size = New System.Drawing.Size(125, 25)
Me.Command2.TabIndex = 3
Me.Command2.Text = "&Reject"
Me.Command2.UseVisualStyleBackColor = False
'
'Command1
'
Me.Command1.BackColor = System.Drawing.Color.Lime
Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
Me.Command1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
Me.Command1.Location = New System.Drawing.Point(8, 12)
Me.Command1.Name = "Command1"
Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Command1.Size = New System.Drawing.Size(125, 25)
Me.Command1.TabIndex = 1
Me.Command1.Text = "&Ok"
Me.Command1.UseVisualStyleBackColor = False
'
'Label10
'
Me.Label10.BackColor = System.Drawing.Color.Transparent
Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
Me.Label10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.Label10.ForeColor = System.Drawing.SystemColors.WindowText
Me.Label10.Location = New System.Drawing.Point(0, 0)
Me.Label10.Name = "Label10"
Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label10.Size = New System.Drawing.Size(645, 17)
Me.Label10.TabIndex = 4
Me.Label10.Text = "LIST OF PARTY DUE BILLS"
Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopCenter
'
'Sk_FrmPartyDueBills
'
Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
Me.ClientSize = New System.Drawing.Size(646, 354)
Me.ControlBox = False
Me.Controls.Add(Me.Text2)
Me.Controls.Add(Me.Text1)
Me.Controls.Add(Me.Frame1)
Me.Controls.Add(Me.Frame6)
Me.Controls.Add(Me.Label10)
Me.Cursor = System.Windows.Forms.Cursors.Default
Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
Me.Location = New System.Drawing.Point(3, 3)
Me.MaximizeBox = False
Me.MinimizeBox = False
Me.Name = "Sk_FrmPartyDueBills"
Me.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.ShowInTaskbar = False
Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
Me.Frame1.ResumeLayout(False)
Me.Picture3.ResumeLayout(False)
Me.Picture3.PerformLayout()
CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
Me.Frame6.ResumeLayout(False)
Me.ResumeLayout(False)
Me.PerformLayout()

End Sub
#End Region 
End Class
