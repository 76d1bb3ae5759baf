<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class JK_FrmTaxMapper
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents List1 As System.Windows.Forms.ListBox
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
    Public WithEvents Image2 As System.Windows.Forms.PictureBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.List1 = New System.Windows.Forms.ListBox()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me.Image2 = New System.Windows.Forms.PictureBox()
        Me.Command1 = New System.Windows.Forms.Button()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(4, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(472, 16)
        Me.Label2.Text = "Space: select   F3: select all   Enter: choose tax   F2 + Alt: refresh   Esc: done"
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(4, 22)
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(472, 260)
        Me.MSHFlexGrid1.TabIndex = 0
        '
        'List1
        '
        Me.List1.Location = New System.Drawing.Point(240, 40)
        Me.List1.Name = "List1"
        Me.List1.Size = New System.Drawing.Size(230, 160)
        Me.List1.TabIndex = 1
        Me.List1.Visible = False
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(4, 290)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(60, 16)
        Me.Label7.Text = "Records :"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(66, 290)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(60, 16)
        '
        'Text2
        '
        Me.Text2.Location = New System.Drawing.Point(130, 287)
        Me.Text2.Name = "Text2"
        Me.Text2.Size = New System.Drawing.Size(200, 20)
        Me.Text2.TabIndex = 2
        '
        'Command1
        '
        Me.Command1.Location = New System.Drawing.Point(401, 285)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(75, 25)
        Me.Command1.TabIndex = 3
        Me.Command1.Text = "&Done"
        '
        'Text1
        '
        Me.Text1.Location = New System.Drawing.Point(0, 0)
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(1, 1)
        Me.Text1.TabStop = False
        '
        'Label1
        '
        Me.Label1.Name = "Label1"
        Me.Label1.Visible = False
        '
        'Label9
        '
        Me.Label9.Name = "Label9"
        Me.Label9.Visible = False
        '
        'Label10
        '
        Me.Label10.Name = "Label10"
        Me.Label10.Visible = False
        '
        'Image1
        '
        Me.Image1.Image = TickImage(False)
        Me.Image1.Name = "Image1"
        Me.Image1.Visible = False
        '
        'Image2
        '
        Me.Image2.Image = TickImage(True)
        Me.Image2.Name = "Image2"
        Me.Image2.Visible = False
        '
        'JK_FrmTaxMapper
        '
        Me.ClientSize = New System.Drawing.Size(480, 314)
        Me.Controls.Add(Me.List1)
        Me.Controls.Add(Me.MSHFlexGrid1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Text2)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Image1)
        Me.Controls.Add(Me.Image2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "JK_FrmTaxMapper"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Tax Mapping"
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
