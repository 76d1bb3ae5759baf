<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AS_frmCustomeMsgBox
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
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents Command5 As System.Windows.Forms.Button
    Public WithEvents Command6 As System.Windows.Forms.Button
    Public WithEvents Command7 As System.Windows.Forms.Button
    Public WithEvents Command8 As System.Windows.Forms.Button
    Public WithEvents Command9 As System.Windows.Forms.Button
    Public WithEvents Command10 As System.Windows.Forms.Button
    Public WithEvents Command1 As System.Windows.Forms.Button
		Public WithEvents Picture1 As System.Windows.Forms.PictureBox
		Public WithEvents imgList As System.Windows.Forms.ImageList
	Public WithEvents Command11 As System.Windows.Forms.Button
	Public WithEvents Text2 As System.Windows.Forms.TextBox
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents lblCount As System.Windows.Forms.Label
	Public WithEvents lblFocus As System.Windows.Forms.Label
	Public WithEvents lblOpr As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AS_frmCustomeMsgBox))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Command6 = New System.Windows.Forms.Button()
        Me.Command7 = New System.Windows.Forms.Button()
        Me.Command8 = New System.Windows.Forms.Button()
        Me.Command9 = New System.Windows.Forms.Button()
        Me.Command10 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
		Me.Picture1 = New System.Windows.Forms.PictureBox
		Me.imgList = New System.Windows.Forms.ImageList(components)
		Me.Command11 = New System.Windows.Forms.Button
		Me.Text2 = New System.Windows.Forms.TextBox
		Me.Text1 = New System.Windows.Forms.TextBox
		Me.lblCount = New System.Windows.Forms.Label
		Me.lblFocus = New System.Windows.Forms.Label
		Me.lblOpr = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Command2
		'
		Me.Command2.BackColor = System.Drawing.Color.Lime
		Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command2.Location = New System.Drawing.Point(114, 121)
		Me.Command2.Name = "Command2"
		Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command2.Size = New System.Drawing.Size(88, 26)
		Me.Command2.TabIndex = 2
		Me.Command2.Text = "Command2"
		Me.Command2.UseVisualStyleBackColor = False
		Me.Command2.Visible = False
		'
		'Command3
		'
		Me.Command3.BackColor = System.Drawing.Color.Lime
		Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command3.Location = New System.Drawing.Point(206, 121)
		Me.Command3.Name = "Command3"
		Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command3.Size = New System.Drawing.Size(88, 26)
		Me.Command3.TabIndex = 3
		Me.Command3.Text = "Command3"
		Me.Command3.UseVisualStyleBackColor = False
		Me.Command3.Visible = False
		'
		'Command4
		'
		Me.Command4.BackColor = System.Drawing.Color.Lime
		Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command4.Location = New System.Drawing.Point(297, 121)
		Me.Command4.Name = "Command4"
		Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command4.Size = New System.Drawing.Size(88, 26)
		Me.Command4.TabIndex = 4
		Me.Command4.Text = "Command4"
		Me.Command4.UseVisualStyleBackColor = False
		Me.Command4.Visible = False
		'
		'Command5
		'
		Me.Command5.BackColor = System.Drawing.Color.Lime
		Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command5.Location = New System.Drawing.Point(389, 121)
		Me.Command5.Name = "Command5"
		Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command5.Size = New System.Drawing.Size(88, 26)
		Me.Command5.TabIndex = 5
		Me.Command5.Text = "Command5"
		Me.Command5.UseVisualStyleBackColor = False
		Me.Command5.Visible = False
		'
		'Command6
		'
		Me.Command6.BackColor = System.Drawing.Color.Lime
		Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command6.Location = New System.Drawing.Point(23, 161)
		Me.Command6.Name = "Command6"
		Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command6.Size = New System.Drawing.Size(88, 26)
		Me.Command6.TabIndex = 6
		Me.Command6.Text = "Command6"
		Me.Command6.UseVisualStyleBackColor = False
		Me.Command6.Visible = False
		'
		'Command7
		'
		Me.Command7.BackColor = System.Drawing.Color.Lime
		Me.Command7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command7.Location = New System.Drawing.Point(114, 161)
		Me.Command7.Name = "Command7"
		Me.Command7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command7.Size = New System.Drawing.Size(88, 26)
		Me.Command7.TabIndex = 7
		Me.Command7.Text = "Command7"
		Me.Command7.UseVisualStyleBackColor = False
		Me.Command7.Visible = False
		'
		'Command8
		'
		Me.Command8.BackColor = System.Drawing.Color.Lime
		Me.Command8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command8.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command8.Location = New System.Drawing.Point(206, 161)
		Me.Command8.Name = "Command8"
		Me.Command8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command8.Size = New System.Drawing.Size(88, 26)
		Me.Command8.TabIndex = 8
		Me.Command8.Text = "Command8"
		Me.Command8.UseVisualStyleBackColor = False
		Me.Command8.Visible = False
		'
		'Command9
		'
		Me.Command9.BackColor = System.Drawing.Color.Lime
		Me.Command9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command9.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command9.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command9.Location = New System.Drawing.Point(297, 161)
		Me.Command9.Name = "Command9"
		Me.Command9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command9.Size = New System.Drawing.Size(88, 26)
		Me.Command9.TabIndex = 9
		Me.Command9.Text = "Command9"
		Me.Command9.UseVisualStyleBackColor = False
		Me.Command9.Visible = False
		'
		'Command10
		'
		Me.Command10.BackColor = System.Drawing.Color.Lime
		Me.Command10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command10.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command10.Location = New System.Drawing.Point(389, 161)
		Me.Command10.Name = "Command10"
		Me.Command10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command10.Size = New System.Drawing.Size(88, 26)
		Me.Command10.TabIndex = 10
		Me.Command10.Text = "Command10"
        Me.Command10.UseVisualStyleBackColor = False
		Me.Command10.Visible = False
		'
		'Command1
		'
		Me.Command1.BackColor = System.Drawing.Color.Lime
		Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command1.Location = New System.Drawing.Point(23, 121)
		Me.Command1.Name = "Command1"
		Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command1.Size = New System.Drawing.Size(88, 26)
		Me.Command1.TabIndex = 1
		Me.Command1.Text = "Command1"
        Me.Command1.UseVisualStyleBackColor = False
		Me.Command1.Visible = False
		'
		'Picture1
		'
		Me.Picture1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Picture1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Picture1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Picture1.Location = New System.Drawing.Point(11, 6)
		Me.Picture1.Name = "Picture1"
		Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picture1.Size = New System.Drawing.Size(50, 50)
		Me.Picture1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		Me.Picture1.TabIndex = 16
		Me.Picture1.TabStop = False
		'
		'imgList
		'
		Me.imgList.ImageStream = CType(resources.GetObject("imgList.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.imgList.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		' The form's resources hold no images: four blank placeholders take the keys below.
		If Me.imgList.Images.Count = 0 Then Me.imgList.Images.AddStrip(New System.Drawing.Bitmap(64, 16))
		Me.imgList.Images.SetKeyName(0, "")
		Me.imgList.Images.SetKeyName(1, "")
		Me.imgList.Images.SetKeyName(2, "")
		Me.imgList.Images.SetKeyName(3, "")
		'
		'Command11
		'
		Me.Command11.BackColor = System.Drawing.SystemColors.Control
		Me.Command11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command11.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command11.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command11.Location = New System.Drawing.Point(520, 280)
		Me.Command11.Name = "Command11"
		Me.Command11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command11.Size = New System.Drawing.Size(93, 35)
		Me.Command11.TabIndex = 0
		Me.Command11.Text = "Command11"
        Me.Command11.UseVisualStyleBackColor = False
		'
		'Text2
		'
		Me.Text2.AcceptsReturn = True
		Me.Text2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Text2.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text2.Location = New System.Drawing.Point(11, 206)
		Me.Text2.MaxLength = 0
		Me.Text2.Multiline = True
		Me.Text2.Name = "Text2"
		Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text2.Size = New System.Drawing.Size(481, 53)
		Me.Text2.TabIndex = 18
		Me.Text2.TabStop = False
		Me.Text2.Text = "Text2"
		'
		'Text1
		'
		Me.Text1.AcceptsReturn = True
		Me.Text1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Text1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text1.Location = New System.Drawing.Point(74, 6)
		Me.Text1.MaxLength = 0
		Me.Text1.Multiline = True
		Me.Text1.Name = "Text1"
		Me.Text1.ReadOnly = True
		Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text1.Size = New System.Drawing.Size(413, 94)
		Me.Text1.TabIndex = 17
		Me.Text1.TabStop = False
		Me.Text1.Text = "Text1"
		'
		'lblCount
		'
		Me.lblCount.BackColor = System.Drawing.SystemColors.Control
		Me.lblCount.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCount.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblCount.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblCount.Location = New System.Drawing.Point(223, 303)
		Me.lblCount.Name = "lblCount"
		Me.lblCount.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCount.Size = New System.Drawing.Size(64, 30)
		Me.lblCount.TabIndex = 15
		Me.lblCount.Text = "-1"
		'
		'lblFocus
		'
		Me.lblFocus.BackColor = System.Drawing.SystemColors.Control
		Me.lblFocus.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblFocus.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblFocus.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblFocus.Location = New System.Drawing.Point(143, 303)
		Me.lblFocus.Name = "lblFocus"
		Me.lblFocus.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblFocus.Size = New System.Drawing.Size(64, 30)
		Me.lblFocus.TabIndex = 14
		Me.lblFocus.Text = "0"
		'
		'lblOpr
		'
		Me.lblOpr.BackColor = System.Drawing.SystemColors.Control
		Me.lblOpr.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblOpr.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblOpr.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblOpr.Location = New System.Drawing.Point(17, 303)
		Me.lblOpr.Name = "lblOpr"
		Me.lblOpr.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblOpr.Size = New System.Drawing.Size(115, 30)
		Me.lblOpr.TabIndex = 13
		Me.lblOpr.Text = "0"
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Label2.Location = New System.Drawing.Point(29, 434)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(464, 41)
		Me.Label2.TabIndex = 12
		Me.Label2.Text = "Label2"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Label1.Location = New System.Drawing.Point(34, 383)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(413, 53)
		Me.Label1.TabIndex = 11
		Me.Label1.Text = "Label1"
		'
		'AS_frmCustomeMsgBox
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(505, 274)
		Me.ControlBox = False
		Me.Controls.Add(Me.Command2)
		Me.Controls.Add(Me.Command3)
		Me.Controls.Add(Me.Command4)
		Me.Controls.Add(Me.Command5)
		Me.Controls.Add(Me.Command6)
		Me.Controls.Add(Me.Command7)
		Me.Controls.Add(Me.Command8)
		Me.Controls.Add(Me.Command9)
		Me.Controls.Add(Me.Command10)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Picture1)
		Me.Controls.Add(Me.Command11)
		Me.Controls.Add(Me.Text2)
		Me.Controls.Add(Me.Text1)
		Me.Controls.Add(Me.lblCount)
		Me.Controls.Add(Me.lblFocus)
		Me.Controls.Add(Me.lblOpr)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(3, 19)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "AS_frmCustomeMsgBox"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Form1"
		CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
