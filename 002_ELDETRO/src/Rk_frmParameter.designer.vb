<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class Rk_FrmParameter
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
	Public WithEvents TxtfieldName As System.Windows.Forms.TextBox
	Public WithEvents Command3 As System.Windows.Forms.Button
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents TxtfieldValue3 As System.Windows.Forms.TextBox
	Public WithEvents Txtfieldvalue2 As System.Windows.Forms.TextBox
	Public WithEvents Txtfieldvalue1 As System.Windows.Forms.TextBox
	Public WithEvents TxtfieldUsedName As System.Windows.Forms.TextBox
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TxtfieldName = New System.Windows.Forms.TextBox()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.TxtfieldValue3 = New System.Windows.Forms.TextBox()
        Me.Txtfieldvalue2 = New System.Windows.Forms.TextBox()
        Me.Txtfieldvalue1 = New System.Windows.Forms.TextBox()
        Me.TxtfieldUsedName = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbltype = New System.Windows.Forms.Label()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TxtfieldName
        '
        Me.TxtfieldName.AcceptsReturn = True
        Me.TxtfieldName.BackColor = System.Drawing.SystemColors.Window
        Me.TxtfieldName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtfieldName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtfieldName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtfieldName.Location = New System.Drawing.Point(115, 15)
        Me.TxtfieldName.MaxLength = 30
        Me.TxtfieldName.Name = "TxtfieldName"
        Me.TxtfieldName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtfieldName.Size = New System.Drawing.Size(191, 20)
        Me.TxtfieldName.TabIndex = 2
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame2.Controls.Add(Me.Command3)
        Me.Frame2.Controls.Add(Me.Command1)
        Me.Frame2.Controls.Add(Me.lbltype)
        Me.Frame2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(5, 120)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(316, 41)
        Me.Frame2.TabIndex = 1
        Me.Frame2.TabStop = False
        '
        'Command3
        '
        Me.Command3.BackColor = System.Drawing.Color.Lime
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Command3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Location = New System.Drawing.Point(160, 10)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(91, 25)
        Me.Command3.TabIndex = 13
        Me.Command3.Text = "&Close"
        Me.Command3.UseVisualStyleBackColor = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.Color.Lime
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Command1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(63, 9)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(91, 25)
        Me.Command1.TabIndex = 12
        Me.Command1.Text = "&Accept"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame1.Controls.Add(Me.TxtfieldValue3)
        Me.Frame1.Controls.Add(Me.Txtfieldvalue2)
        Me.Frame1.Controls.Add(Me.Txtfieldvalue1)
        Me.Frame1.Controls.Add(Me.TxtfieldUsedName)
        Me.Frame1.Controls.Add(Me.Label5)
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(5, 0)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(316, 121)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'TxtfieldValue3
        '
        Me.TxtfieldValue3.AcceptsReturn = True
        Me.TxtfieldValue3.BackColor = System.Drawing.SystemColors.Window
        Me.TxtfieldValue3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtfieldValue3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtfieldValue3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtfieldValue3.Location = New System.Drawing.Point(110, 125)
        Me.TxtfieldValue3.MaxLength = 200
        Me.TxtfieldValue3.Name = "TxtfieldValue3"
        Me.TxtfieldValue3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtfieldValue3.Size = New System.Drawing.Size(191, 20)
        Me.TxtfieldValue3.TabIndex = 11
        Me.TxtfieldValue3.Visible = False
        '
        'Txtfieldvalue2
        '
        Me.Txtfieldvalue2.AcceptsReturn = True
        Me.Txtfieldvalue2.BackColor = System.Drawing.SystemColors.Window
        Me.Txtfieldvalue2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txtfieldvalue2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txtfieldvalue2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txtfieldvalue2.Location = New System.Drawing.Point(110, 95)
        Me.Txtfieldvalue2.MaxLength = 100
        Me.Txtfieldvalue2.Name = "Txtfieldvalue2"
        Me.Txtfieldvalue2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txtfieldvalue2.Size = New System.Drawing.Size(191, 20)
        Me.Txtfieldvalue2.TabIndex = 10
        '
        'Txtfieldvalue1
        '
        Me.Txtfieldvalue1.AcceptsReturn = True
        Me.Txtfieldvalue1.BackColor = System.Drawing.SystemColors.Window
        Me.Txtfieldvalue1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txtfieldvalue1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txtfieldvalue1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txtfieldvalue1.Location = New System.Drawing.Point(110, 65)
        Me.Txtfieldvalue1.MaxLength = 10
        Me.Txtfieldvalue1.Name = "Txtfieldvalue1"
        Me.Txtfieldvalue1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txtfieldvalue1.Size = New System.Drawing.Size(191, 20)
        Me.Txtfieldvalue1.TabIndex = 9
        '
        'TxtfieldUsedName
        '
        Me.TxtfieldUsedName.AcceptsReturn = True
        Me.TxtfieldUsedName.BackColor = System.Drawing.SystemColors.Window
        Me.TxtfieldUsedName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtfieldUsedName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtfieldUsedName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtfieldUsedName.Location = New System.Drawing.Point(110, 40)
        Me.TxtfieldUsedName.MaxLength = 50
        Me.TxtfieldUsedName.Name = "TxtfieldUsedName"
        Me.TxtfieldUsedName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtfieldUsedName.Size = New System.Drawing.Size(191, 20)
        Me.TxtfieldUsedName.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(8, 40)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(101, 16)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "FieldUsedName"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 120)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(86, 21)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "FieldValue3"
        Me.Label4.Visible = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 90)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(86, 21)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Fieldvalue2"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(86, 16)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "FieldValue1"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(86, 21)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "FieldName1"
        '
        'lbltype
        '
        Me.lbltype.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbltype.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbltype.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltype.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbltype.Location = New System.Drawing.Point(40, 49)
        Me.lbltype.Name = "lbltype"
        Me.lbltype.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbltype.Size = New System.Drawing.Size(86, 21)
        Me.lbltype.TabIndex = 14
        Me.lbltype.Text = "0"
        Me.lbltype.Visible = False
        '
        'Rk_FrmParameter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(326, 164)
        Me.Controls.Add(Me.TxtfieldName)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Location = New System.Drawing.Point(3, 21)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Rk_FrmParameter"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Parameter2"
        Me.Frame2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents lbltype As System.Windows.Forms.Label
#End Region
End Class
