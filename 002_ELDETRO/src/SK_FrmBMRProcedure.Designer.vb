<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SK_FrmBMRProcedure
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
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents Command5 As System.Windows.Forms.Button
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Frame10 As System.Windows.Forms.GroupBox
    Public WithEvents MSHFlexGrid3 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Command5 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Frame10 = New System.Windows.Forms.GroupBox()
        Me.MSHFlexGrid3 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        CType(Me.MSHFlexGrid3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame10.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 16)
        Me.Label1.Text = "Sr. No."
        '
        'Text1
        '
        Me.Text1.Location = New System.Drawing.Point(70, 8)
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(70, 20)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 37)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 16)
        Me.Label4.Text = "Procedure"
        '
        'Text2
        '
        Me.Text2.Location = New System.Drawing.Point(70, 34)
        Me.Text2.Name = "Text2"
        Me.Text2.Size = New System.Drawing.Size(400, 20)
        Me.Text2.MaxLength = 100
        '
        'Check1
        '
        Me.Check1.Location = New System.Drawing.Point(480, 36)
        Me.Check1.Name = "Check1"
        Me.Check1.Size = New System.Drawing.Size(20, 16)
        Me.Check1.Visible = False
        '
        'Command2
        '
        Me.Command2.Location = New System.Drawing.Point(70, 64)
        Me.Command2.Name = "Command2"
        Me.Command2.Size = New System.Drawing.Size(80, 25)
        Me.Command2.Text = "&Accept"
        '
        'Command3
        '
        Me.Command3.Location = New System.Drawing.Point(156, 64)
        Me.Command3.Name = "Command3"
        Me.Command3.Size = New System.Drawing.Size(80, 25)
        Me.Command3.Text = "&Delete"
        '
        'Command4
        '
        Me.Command4.Location = New System.Drawing.Point(242, 64)
        Me.Command4.Name = "Command4"
        Me.Command4.Size = New System.Drawing.Size(80, 25)
        Me.Command4.Text = "&List"
        '
        'Command5
        '
        Me.Command5.Location = New System.Drawing.Point(328, 64)
        Me.Command5.Name = "Command5"
        Me.Command5.Size = New System.Drawing.Size(80, 25)
        Me.Command5.Text = "&Close"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(400, 16)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(200, 16)
        Me.Label3.Visible = False
        '
        'Frame10
        '
        Me.Frame10.Location = New System.Drawing.Point(8, 112)
        Me.Frame10.Name = "Frame10"
        Me.Frame10.Size = New System.Drawing.Size(480, 190)
        Me.Frame10.Visible = False
        '
        'MSHFlexGrid3
        '
        Me.MSHFlexGrid3.Location = New System.Drawing.Point(6, 14)
        Me.MSHFlexGrid3.Name = "MSHFlexGrid3"
        Me.MSHFlexGrid3.Size = New System.Drawing.Size(466, 170)
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(8, 112)
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(480, 190)
        Me.MSHFlexGrid1.Visible = False
        Me.Frame10.Controls.Add(Me.MSHFlexGrid3)
        '
        'SK_FrmBMRProcedure
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(500, 310)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Text2)
        Me.Controls.Add(Me.Check1)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.Command4)
        Me.Controls.Add(Me.Command5)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Frame10)
        Me.Controls.Add(Me.MSHFlexGrid1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "SK_FrmBMRProcedure"
        Me.Text = "BMR Manufacturing Procedure"
        CType(Me.MSHFlexGrid3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame10.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
