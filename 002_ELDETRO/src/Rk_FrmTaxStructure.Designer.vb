<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Class Rk_FrmTaxStructure
    Inherits System.Windows.Forms.Form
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
    Public WithEvents Text20 As System.Windows.Forms.TextBox
    Public WithEvents TxtStructureName As System.Windows.Forms.TextBox
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents txtgsttype As System.Windows.Forms.TextBox
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents CmdOk As System.Windows.Forms.Button
    Public WithEvents txtaccountno As System.Windows.Forms.TextBox
    Public WithEvents txtAccountName As System.Windows.Forms.TextBox
    Public WithEvents RkFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Rk_FrmTaxStructure))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.TxtStructureName = New System.Windows.Forms.TextBox()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.txtgsttype = New System.Windows.Forms.TextBox()
		Me.CmdOk = New System.Windows.Forms.Button()
		Me.txtAccountName = New System.Windows.Forms.TextBox()
		Me.Command4 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.Command3 = New System.Windows.Forms.Button()
		Me.Text20 = New System.Windows.Forms.TextBox()
		Me.Frame2 = New System.Windows.Forms.GroupBox()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.Text1 = New System.Windows.Forms.TextBox()
		Me.txtaccountno = New System.Windows.Forms.TextBox()
		Me.RkFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.lblMSHSearch = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Frame2.SuspendLayout()
		Me.Frame1.SuspendLayout()
		CType(Me.RkFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'ToolTip1
		'
		Me.ToolTip1.IsBalloon = True
		Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
		Me.ToolTip1.ToolTipTitle = "Tax Structure"
		'
		'TxtStructureName
		'
		Me.TxtStructureName.AcceptsReturn = True
		Me.TxtStructureName.BackColor = System.Drawing.SystemColors.Window
		Me.TxtStructureName.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtStructureName.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtStructureName.Location = New System.Drawing.Point(141, 15)
		Me.TxtStructureName.Margin = New System.Windows.Forms.Padding(5, 2, 5, 2)
		Me.TxtStructureName.MaxLength = 10
		Me.TxtStructureName.Name = "TxtStructureName"
		Me.TxtStructureName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtStructureName.Size = New System.Drawing.Size(253, 22)
		Me.TxtStructureName.TabIndex = 0
		Me.ToolTip1.SetToolTip(Me.TxtStructureName, "Please Enter  The Structure Name.")
		'
		'Command1
		'
		Me.Command1.BackColor = System.Drawing.Color.Lime
		Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command1.Location = New System.Drawing.Point(5, 13)
		Me.Command1.Margin = New System.Windows.Forms.Padding(5, 2, 5, 2)
		Me.Command1.Name = "Command1"
		Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command1.Size = New System.Drawing.Size(121, 30)
		Me.Command1.TabIndex = 4
		Me.Command1.Text = "&Accept"
		Me.ToolTip1.SetToolTip(Me.Command1, "Press Alt+A To Accept Tax Structure.")
		Me.Command1.UseVisualStyleBackColor = False
		'
		'txtgsttype
		'
		Me.txtgsttype.AcceptsReturn = True
		Me.txtgsttype.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.txtgsttype.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtgsttype.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtgsttype.Location = New System.Drawing.Point(135, 44)
		Me.txtgsttype.Margin = New System.Windows.Forms.Padding(5, 2, 5, 2)
		Me.txtgsttype.MaxLength = 50
		Me.txtgsttype.Name = "txtgsttype"
		Me.txtgsttype.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtgsttype.Size = New System.Drawing.Size(253, 22)
		Me.txtgsttype.TabIndex = 1
		Me.ToolTip1.SetToolTip(Me.txtgsttype, "Please Select  The Gst Type.")
		'
		'CmdOk
		'
		Me.CmdOk.BackColor = System.Drawing.Color.Lime
		Me.CmdOk.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdOk.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.CmdOk.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CmdOk.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdOk.Location = New System.Drawing.Point(390, 70)
		Me.CmdOk.Margin = New System.Windows.Forms.Padding(5, 2, 5, 2)
		Me.CmdOk.Name = "CmdOk"
		Me.CmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdOk.Size = New System.Drawing.Size(31, 25)
		Me.CmdOk.TabIndex = 3
		Me.CmdOk.Text = "&Ok"
		Me.ToolTip1.SetToolTip(Me.CmdOk, "Press Alt+O To Add in Grid.")
		Me.CmdOk.UseVisualStyleBackColor = False
		'
		'txtAccountName
		'
		Me.txtAccountName.AcceptsReturn = True
		Me.txtAccountName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.txtAccountName.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtAccountName.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtAccountName.Location = New System.Drawing.Point(135, 69)
		Me.txtAccountName.Margin = New System.Windows.Forms.Padding(5, 2, 5, 2)
		Me.txtAccountName.MaxLength = 50
		Me.txtAccountName.Name = "txtAccountName"
		Me.txtAccountName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtAccountName.Size = New System.Drawing.Size(253, 22)
		Me.txtAccountName.TabIndex = 2
		Me.ToolTip1.SetToolTip(Me.txtAccountName, "Please Select  The Account Name.")
		'
		'Command4
		'
		Me.Command4.BackColor = System.Drawing.Color.Lime
		Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command4.Location = New System.Drawing.Point(5, 52)
		Me.Command4.Margin = New System.Windows.Forms.Padding(5, 2, 5, 2)
		Me.Command4.Name = "Command4"
		Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command4.Size = New System.Drawing.Size(405, 30)
		Me.Command4.TabIndex = 7
		Me.Command4.Text = "Refresh &Tax Plan Structure"
		Me.ToolTip1.SetToolTip(Me.Command4, "Press Alt+T To Refresh Tax Plan Structure.")
		Me.Command4.UseVisualStyleBackColor = False
		'
		'Command2
		'
		Me.Command2.BackColor = System.Drawing.Color.Lime
		Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command2.Location = New System.Drawing.Point(144, 13)
		Me.Command2.Margin = New System.Windows.Forms.Padding(5, 2, 5, 2)
		Me.Command2.Name = "Command2"
		Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command2.Size = New System.Drawing.Size(121, 30)
		Me.Command2.TabIndex = 5
		Me.Command2.Text = "&Delete"
		Me.ToolTip1.SetToolTip(Me.Command2, "Press Alt+D To Delete Tax Structure.")
		Me.Command2.UseVisualStyleBackColor = False
		'
		'Command3
		'
		Me.Command3.BackColor = System.Drawing.Color.Lime
		Me.Command3.CausesValidation = False
		Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command3.Location = New System.Drawing.Point(289, 13)
		Me.Command3.Margin = New System.Windows.Forms.Padding(5, 2, 5, 2)
		Me.Command3.Name = "Command3"
		Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command3.Size = New System.Drawing.Size(121, 30)
		Me.Command3.TabIndex = 6
		Me.Command3.Text = "&Close"
		Me.ToolTip1.SetToolTip(Me.Command3, "Press Alt+C/R To Close.")
		Me.Command3.UseVisualStyleBackColor = False
		'
		'Text20
		'
		Me.Text20.AcceptsReturn = True
		Me.Text20.BackColor = System.Drawing.SystemColors.Window
		Me.Text20.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text20.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text20.Location = New System.Drawing.Point(400, 353)
		Me.Text20.Margin = New System.Windows.Forms.Padding(5, 2, 5, 2)
		Me.Text20.MaxLength = 10
		Me.Text20.Name = "Text20"
		Me.Text20.ReadOnly = True
		Me.Text20.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text20.Size = New System.Drawing.Size(75, 22)
		Me.Text20.TabIndex = 16
		Me.Text20.TabStop = False
		Me.Text20.Visible = False
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Frame2.CausesValidation = False
		Me.Frame2.Controls.Add(Me.Command4)
		Me.Frame2.Controls.Add(Me.Command2)
		Me.Frame2.Controls.Add(Me.Command3)
		Me.Frame2.Controls.Add(Me.Command1)
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(5, 231)
		Me.Frame2.Margin = New System.Windows.Forms.Padding(5, 2, 5, 2)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(425, 89)
		Me.Frame2.TabIndex = 9
		Me.Frame2.TabStop = False
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Frame1.Controls.Add(Me.Label3)
		Me.Frame1.Controls.Add(Me.txtgsttype)
		Me.Frame1.Controls.Add(Me.Text1)
		Me.Frame1.Controls.Add(Me.CmdOk)
		Me.Frame1.Controls.Add(Me.txtaccountno)
		Me.Frame1.Controls.Add(Me.txtAccountName)
		Me.Frame1.Controls.Add(Me.RkFlexGrid1)
		Me.Frame1.Controls.Add(Me.Label2)
		Me.Frame1.Controls.Add(Me.Label5)
		Me.Frame1.Controls.Add(Me.Label1)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(5, 0)
		Me.Frame1.Margin = New System.Windows.Forms.Padding(5, 2, 5, 2)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(5, 2, 5, 2)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(425, 219)
		Me.Frame1.TabIndex = 8
		Me.Frame1.TabStop = False
		'
		'Text1
		'
		Me.Text1.AcceptsReturn = True
		Me.Text1.BackColor = System.Drawing.SystemColors.Window
		Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text1.Location = New System.Drawing.Point(389, 98)
		Me.Text1.Margin = New System.Windows.Forms.Padding(5, 2, 5, 2)
		Me.Text1.MaxLength = 10
		Me.Text1.Name = "Text1"
		Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text1.Size = New System.Drawing.Size(33, 22)
		Me.Text1.TabIndex = 14
		Me.Text1.Visible = False
		'
		'txtaccountno
		'
		Me.txtaccountno.AcceptsReturn = True
		Me.txtaccountno.BackColor = System.Drawing.SystemColors.Window
		Me.txtaccountno.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtaccountno.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtaccountno.Location = New System.Drawing.Point(375, 17)
		Me.txtaccountno.Margin = New System.Windows.Forms.Padding(5, 2, 5, 2)
		Me.txtaccountno.MaxLength = 10
		Me.txtaccountno.Name = "txtaccountno"
		Me.txtaccountno.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtaccountno.Size = New System.Drawing.Size(33, 22)
		Me.txtaccountno.TabIndex = 12
		Me.txtaccountno.Visible = False
		'
		'RkFlexGrid1
		'
		Me.RkFlexGrid1.DataSource = Nothing
		Me.RkFlexGrid1.Location = New System.Drawing.Point(135, 97)
		Me.RkFlexGrid1.Margin = New System.Windows.Forms.Padding(5, 2, 5, 2)
		Me.RkFlexGrid1.Name = "RkFlexGrid1"
		Me.RkFlexGrid1.OcxState = CType(resources.GetObject("RkFlexGrid1.OcxState"), System.Windows.Forms.AxHost.State)
		Me.RkFlexGrid1.Size = New System.Drawing.Size(253, 110)
		Me.RkFlexGrid1.TabIndex = 13
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(11, 44)
		Me.Label2.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(115, 18)
		Me.Label2.TabIndex = 15
		Me.Label2.Text = "Gst Type"
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(11, 69)
		Me.Label5.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(135, 18)
		Me.Label5.TabIndex = 11
		Me.Label5.Text = "Tax Account"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(11, 16)
		Me.Label1.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(135, 25)
		Me.Label1.TabIndex = 10
		Me.Label1.Text = "Structure Name"
		'
		'lblMSHSearch
		'
		Me.lblMSHSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.lblMSHSearch.Location = New System.Drawing.Point(8, 221)
		Me.lblMSHSearch.Name = "lblMSHSearch"
		Me.lblMSHSearch.Size = New System.Drawing.Size(141, 15)
		Me.lblMSHSearch.TabIndex = 72
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Location = New System.Drawing.Point(209, 202)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(49, 16)
		Me.Label3.TabIndex = 16
		Me.Label3.Text = "Label3"
		Me.Label3.Visible = False
		'
		'Rk_FrmTaxStructure
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(434, 323)
		Me.Controls.Add(Me.lblMSHSearch)
		Me.Controls.Add(Me.Text20)
		Me.Controls.Add(Me.TxtStructureName)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.Frame1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(3, 21)
		Me.Margin = New System.Windows.Forms.Padding(5, 2, 5, 2)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "Rk_FrmTaxStructure"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Tax Structure"
		Me.Frame2.ResumeLayout(False)
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		CType(Me.RkFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
    Public WithEvents lblMSHSearch As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
#End Region
End Class
