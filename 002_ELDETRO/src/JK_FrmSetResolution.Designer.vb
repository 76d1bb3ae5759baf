<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JK_FrmSetResolution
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
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnHminus = New System.Windows.Forms.Button()
        Me.btnhplus = New System.Windows.Forms.Button()
        Me.txtResolutionH = New System.Windows.Forms.TextBox()
        Me.txtResolutionW = New System.Windows.Forms.TextBox()
        Me.btnWminus = New System.Windows.Forms.Button()
        Me.btnWplus = New System.Windows.Forms.Button()
        Me.btnapply = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Frame2 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.radNone = New System.Windows.Forms.RadioButton()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.radDefault = New System.Windows.Forms.RadioButton()
        Me.pnlCustom = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.radCustom = New System.Windows.Forms.RadioButton()
        Me.Frame2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnlCustom.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnHminus
        '
        Me.btnHminus.AutoSize = True
        Me.btnHminus.BackColor = System.Drawing.Color.Transparent
        Me.btnHminus.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnHminus.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnHminus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHminus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHminus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnHminus.Image = Global.ELDETRO.My.Resources.Resources.sms_minus
        Me.btnHminus.Location = New System.Drawing.Point(195, 6)
        Me.btnHminus.Name = "btnHminus"
        Me.btnHminus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnHminus.Size = New System.Drawing.Size(27, 27)
        Me.btnHminus.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.btnHminus, "To decrease resolution height.")
        Me.btnHminus.UseVisualStyleBackColor = False
        '
        'btnhplus
        '
        Me.btnhplus.AutoSize = True
        Me.btnhplus.BackColor = System.Drawing.Color.Transparent
        Me.btnhplus.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnhplus.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnhplus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnhplus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnhplus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnhplus.Image = Global.ELDETRO.My.Resources.Resources.sms_plus
        Me.btnhplus.Location = New System.Drawing.Point(81, 6)
        Me.btnhplus.Name = "btnhplus"
        Me.btnhplus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnhplus.Size = New System.Drawing.Size(27, 27)
        Me.btnhplus.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.btnhplus, "To increase resolution height.")
        Me.btnhplus.UseVisualStyleBackColor = False
        '
        'txtResolutionH
        '
        Me.txtResolutionH.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtResolutionH.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtResolutionH.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtResolutionH.Location = New System.Drawing.Point(109, 7)
        Me.txtResolutionH.Name = "txtResolutionH"
        Me.txtResolutionH.Size = New System.Drawing.Size(85, 26)
        Me.txtResolutionH.TabIndex = 1
        Me.txtResolutionH.Text = "0"
        Me.txtResolutionH.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtResolutionH, "Enter resolution height.")
        '
        'txtResolutionW
        '
        Me.txtResolutionW.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtResolutionW.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtResolutionW.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtResolutionW.Location = New System.Drawing.Point(109, 47)
        Me.txtResolutionW.Name = "txtResolutionW"
        Me.txtResolutionW.Size = New System.Drawing.Size(85, 26)
        Me.txtResolutionW.TabIndex = 4
        Me.txtResolutionW.Text = "0"
        Me.txtResolutionW.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtResolutionW, "Enter resolution width.")
        '
        'btnWminus
        '
        Me.btnWminus.AutoSize = True
        Me.btnWminus.BackColor = System.Drawing.Color.Transparent
        Me.btnWminus.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnWminus.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnWminus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnWminus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWminus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnWminus.Image = Global.ELDETRO.My.Resources.Resources.sms_minus
        Me.btnWminus.Location = New System.Drawing.Point(195, 47)
        Me.btnWminus.Name = "btnWminus"
        Me.btnWminus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnWminus.Size = New System.Drawing.Size(27, 27)
        Me.btnWminus.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.btnWminus, "To decrease resolution width.")
        Me.btnWminus.UseVisualStyleBackColor = False
        '
        'btnWplus
        '
        Me.btnWplus.AutoSize = True
        Me.btnWplus.BackColor = System.Drawing.Color.Transparent
        Me.btnWplus.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnWplus.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnWplus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnWplus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWplus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnWplus.Image = Global.ELDETRO.My.Resources.Resources.sms_plus
        Me.btnWplus.Location = New System.Drawing.Point(81, 46)
        Me.btnWplus.Name = "btnWplus"
        Me.btnWplus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnWplus.Size = New System.Drawing.Size(27, 27)
        Me.btnWplus.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.btnWplus, "To increase resolution width.")
        Me.btnWplus.UseVisualStyleBackColor = False
        '
        'btnapply
        '
        Me.btnapply.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnapply.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnapply.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(124, Byte), Integer), CType(CType(4, Byte), Integer))
        Me.btnapply.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnapply.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnapply.ForeColor = System.Drawing.Color.White
        Me.btnapply.Location = New System.Drawing.Point(74, 3)
        Me.btnapply.Name = "btnapply"
        Me.btnapply.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnapply.Size = New System.Drawing.Size(79, 27)
        Me.btnapply.TabIndex = 14
        Me.btnapply.Text = "&Apply"
        Me.ToolTip1.SetToolTip(Me.btnapply, "Apply")
        Me.btnapply.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(124, Byte), Integer), CType(CType(4, Byte), Integer))
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(163, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCancel.Size = New System.Drawing.Size(79, 27)
        Me.btnCancel.TabIndex = 15
        Me.btnCancel.Text = "&Close"
        Me.ToolTip1.SetToolTip(Me.btnCancel, "Close")
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(37, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.Frame2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame2.Controls.Add(Me.Label1)
        Me.Frame2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.Color.White
        Me.Frame2.Location = New System.Drawing.Point(-1, -4)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(278, 35)
        Me.Frame2.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Image = Global.ELDETRO.My.Resources.Resources.favicon1
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Location = New System.Drawing.Point(8, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(238, 18)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Set Resolution"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(26, 49)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 17)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Width"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(26, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 17)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Height"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnapply)
        Me.Panel1.Location = New System.Drawing.Point(-2, 214)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(252, 34)
        Me.Panel1.TabIndex = 5
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.radNone)
        Me.Panel2.Location = New System.Drawing.Point(-1, 35)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(252, 25)
        Me.Panel2.TabIndex = 1
        '
        'radNone
        '
        Me.radNone.AutoSize = True
        Me.radNone.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.radNone.Location = New System.Drawing.Point(16, 1)
        Me.radNone.Name = "radNone"
        Me.radNone.Size = New System.Drawing.Size(55, 20)
        Me.radNone.TabIndex = 1
        Me.radNone.TabStop = True
        Me.radNone.Text = "None"
        Me.radNone.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.radDefault)
        Me.Panel3.Location = New System.Drawing.Point(-1, 57)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(252, 29)
        Me.Panel3.TabIndex = 2
        '
        'radDefault
        '
        Me.radDefault.AutoSize = True
        Me.radDefault.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.radDefault.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radDefault.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.radDefault.Location = New System.Drawing.Point(16, 3)
        Me.radDefault.Name = "radDefault"
        Me.radDefault.Size = New System.Drawing.Size(125, 22)
        Me.radDefault.TabIndex = 0
        Me.radDefault.TabStop = True
        Me.radDefault.Text = "Default screen"
        Me.radDefault.UseVisualStyleBackColor = True
        '
        'pnlCustom
        '
        Me.pnlCustom.Controls.Add(Me.Label2)
        Me.pnlCustom.Controls.Add(Me.btnhplus)
        Me.pnlCustom.Controls.Add(Me.btnHminus)
        Me.pnlCustom.Controls.Add(Me.txtResolutionH)
        Me.pnlCustom.Controls.Add(Me.Label3)
        Me.pnlCustom.Controls.Add(Me.btnWplus)
        Me.pnlCustom.Controls.Add(Me.btnWminus)
        Me.pnlCustom.Controls.Add(Me.txtResolutionW)
        Me.pnlCustom.Location = New System.Drawing.Point(-3, 121)
        Me.pnlCustom.Name = "pnlCustom"
        Me.pnlCustom.Size = New System.Drawing.Size(252, 88)
        Me.pnlCustom.TabIndex = 4
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.radCustom)
        Me.Panel5.Location = New System.Drawing.Point(-3, 84)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(252, 31)
        Me.Panel5.TabIndex = 3
        '
        'radCustom
        '
        Me.radCustom.AutoSize = True
        Me.radCustom.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.radCustom.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radCustom.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.radCustom.Location = New System.Drawing.Point(19, 6)
        Me.radCustom.Name = "radCustom"
        Me.radCustom.Size = New System.Drawing.Size(126, 21)
        Me.radCustom.TabIndex = 1
        Me.radCustom.TabStop = True
        Me.radCustom.Text = "Custom screen"
        Me.radCustom.UseVisualStyleBackColor = True
        '
        'JK_FrmSetResolution
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(247, 248)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.pnlCustom)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Frame2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 19)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "JK_FrmSetResolution"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PMS: Custom Option Window"
        Me.TopMost = True
        Me.Frame2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.pnlCustom.ResumeLayout(False)
        Me.pnlCustom.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
	Public WithEvents btnHminus As System.Windows.Forms.Button
	Public WithEvents btnhplus As System.Windows.Forms.Button
	Public WithEvents Frame2 As System.Windows.Forms.Panel
	Public WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents txtResolutionH As System.Windows.Forms.TextBox
	Friend WithEvents txtResolutionW As System.Windows.Forms.TextBox
	Public WithEvents btnWminus As System.Windows.Forms.Button
	Public WithEvents btnWplus As System.Windows.Forms.Button
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents btnapply As System.Windows.Forms.Button
	Public WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents Panel2 As System.Windows.Forms.Panel
	Friend WithEvents Panel3 As System.Windows.Forms.Panel
	Friend WithEvents pnlCustom As System.Windows.Forms.Panel
	Friend WithEvents Panel5 As System.Windows.Forms.Panel
	Friend WithEvents radDefault As System.Windows.Forms.RadioButton
	Friend WithEvents radCustom As System.Windows.Forms.RadioButton
	Friend WithEvents radNone As System.Windows.Forms.RadioButton
#End Region 
End Class
