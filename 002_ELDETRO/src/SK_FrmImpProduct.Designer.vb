<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SK_FrmImpProduct
    Inherits System.Windows.Forms.Form
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Option1 As System.Windows.Forms.RadioButton
    Public WithEvents Option2 As System.Windows.Forms.RadioButton
    Public WithEvents Option3 As System.Windows.Forms.RadioButton
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents List1 As System.Windows.Forms.ListBox
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Text3 As System.Windows.Forms.TextBox
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
    Public WithEvents Image2 As System.Windows.Forms.PictureBox
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents Command5 As System.Windows.Forms.Button
    Public WithEvents CommonDialog1Open As System.Windows.Forms.OpenFileDialog
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Option1 = New System.Windows.Forms.RadioButton()
        Me.Option2 = New System.Windows.Forms.RadioButton()
        Me.Option3 = New System.Windows.Forms.RadioButton()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.List1 = New System.Windows.Forms.ListBox()
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me.Image2 = New System.Windows.Forms.PictureBox()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.CommonDialog1Open = New System.Windows.Forms.OpenFileDialog()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 16)
        Me.Label1.Text = "Import From"
        '
        'Text1
        '
        Me.Text1.Location = New System.Drawing.Point(100, 8)
        Me.Text1.Name = "Text1"
        Me.Text1.ReadOnly = True
        Me.Text1.Size = New System.Drawing.Size(560, 20)
        Me.Text1.TabStop = False
        '
        'Command1
        '
        Me.Command1.Location = New System.Drawing.Point(664, 6)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(80, 24)
        Me.Command1.Text = "&Browse"
        '
        'Option1
        '
        Me.Option1.Checked = True
        Me.Option1.Location = New System.Drawing.Point(8, 36)
        Me.Option1.Name = "Option1"
        Me.Option1.Size = New System.Drawing.Size(110, 20)
        Me.Option1.Text = "All Products"
        '
        'Option2
        '
        Me.Option2.Location = New System.Drawing.Point(120, 36)
        Me.Option2.Name = "Option2"
        Me.Option2.Size = New System.Drawing.Size(150, 20)
        Me.Option2.Text = "Listed Companies"
        '
        'Option3
        '
        Me.Option3.Location = New System.Drawing.Point(272, 36)
        Me.Option3.Name = "Option3"
        Me.Option3.Size = New System.Drawing.Size(170, 20)
        Me.Option3.Text = "Products Without Code"
        '
        'Command2
        '
        Me.Command2.Location = New System.Drawing.Point(448, 34)
        Me.Command2.Name = "Command2"
        Me.Command2.Size = New System.Drawing.Size(80, 24)
        Me.Command2.Text = "&Show"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 16)
        Me.Label2.Text = "Company"
        '
        'Text4
        '
        Me.Text4.Location = New System.Drawing.Point(100, 64)
        Me.Text4.Name = "Text4"
        Me.Text4.Size = New System.Drawing.Size(240, 20)
        '
        'Text5
        '
        Me.Text5.Location = New System.Drawing.Point(344, 64)
        Me.Text5.Name = "Text5"
        Me.Text5.ReadOnly = True
        Me.Text5.Size = New System.Drawing.Size(60, 20)
        Me.Text5.TabStop = False
        '
        'Command3
        '
        Me.Command3.Location = New System.Drawing.Point(408, 62)
        Me.Command3.Name = "Command3"
        Me.Command3.Size = New System.Drawing.Size(80, 24)
        Me.Command3.Text = "&Add"
        '
        'List1
        '
        Me.List1.Location = New System.Drawing.Point(496, 36)
        Me.List1.Name = "List1"
        Me.List1.Size = New System.Drawing.Size(248, 56)
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(8, 98)
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(736, 360)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 468)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(460, 16)
        Me.Label3.Text = "Space : Select / Unselect,  F3 : Select / Unselect All,  Double Click : Add Company"
        '
        'Text2
        '
        Me.Text2.Location = New System.Drawing.Point(470, 465)
        Me.Text2.Name = "Text2"
        Me.Text2.Size = New System.Drawing.Size(20, 20)
        Me.Text2.Visible = False
        '
        'Text3
        '
        Me.Text3.Location = New System.Drawing.Point(494, 465)
        Me.Text3.Name = "Text3"
        Me.Text3.Size = New System.Drawing.Size(20, 20)
        Me.Text3.Visible = False
        '
        'Image1
        '
        Me.Image1.Location = New System.Drawing.Point(520, 468)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(12, 12)
        Me.Image1.Visible = False
        '
        'Image2
        '
        Me.Image2.Location = New System.Drawing.Point(536, 468)
        Me.Image2.Name = "Image2"
        Me.Image2.Size = New System.Drawing.Size(12, 12)
        Me.Image2.Visible = False
        '
        'Command4
        '
        Me.Command4.Location = New System.Drawing.Point(580, 463)
        Me.Command4.Name = "Command4"
        Me.Command4.Size = New System.Drawing.Size(80, 24)
        Me.Command4.Text = "&Import"
        '
        'Command5
        '
        Me.Command5.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Command5.Location = New System.Drawing.Point(664, 463)
        Me.Command5.Name = "Command5"
        Me.Command5.Size = New System.Drawing.Size(80, 24)
        Me.Command5.Text = "&Cancel"
        '
        'SK_FrmImpProduct
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Command5
        Me.ClientSize = New System.Drawing.Size(752, 494)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Option1)
        Me.Controls.Add(Me.Option2)
        Me.Controls.Add(Me.Option3)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Text4)
        Me.Controls.Add(Me.Text5)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.List1)
        Me.Controls.Add(Me.MSHFlexGrid1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Text2)
        Me.Controls.Add(Me.Text3)
        Me.Controls.Add(Me.Image1)
        Me.Controls.Add(Me.Image2)
        Me.Controls.Add(Me.Command4)
        Me.Controls.Add(Me.Command5)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "SK_FrmImpProduct"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import Product"
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
