<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class kfrmoperator
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Text3 As System.Windows.Forms.TextBox
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.Text2 = New System.Windows.Forms.TextBox
        Me.Text3 = New System.Windows.Forms.TextBox
        Me.Text4 = New System.Windows.Forms.TextBox
        Me.Command1 = New System.Windows.Forms.Button
        Me.Command2 = New System.Windows.Forms.Button
        Me.Command3 = New System.Windows.Forms.Button
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'User name, old password, new password twice
        '
        Me.Label1.Text = "User Name"
        Me.Label1.SetBounds(8, 12, 110, 18)
        Me.Text1.SetBounds(120, 10, 160, 20)
        Me.Text1.TabIndex = 0
        Me.Label2.Text = "Old Password"
        Me.Label2.SetBounds(8, 38, 110, 18)
        Me.Text2.SetBounds(120, 36, 160, 20)
        Me.Text2.PasswordChar = "*"c
        Me.Text2.TabIndex = 1
        Me.Label3.Text = "New Password"
        Me.Label3.SetBounds(8, 64, 110, 18)
        Me.Text3.SetBounds(120, 62, 160, 20)
        Me.Text3.PasswordChar = "*"c
        Me.Text3.TabIndex = 2
        Me.Label4.Text = "Re-Enter Password"
        Me.Label4.SetBounds(8, 90, 110, 18)
        Me.Text4.SetBounds(120, 88, 160, 20)
        Me.Text4.PasswordChar = "*"c
        Me.Text4.TabIndex = 3
        Me.Command1.Text = "&Change"
        Me.Command1.SetBounds(8, 118, 86, 26)
        Me.Command1.TabIndex = 4
        Me.Command3.Text = "&Users"
        Me.Command3.SetBounds(100, 118, 86, 26)
        Me.Command3.TabIndex = 5
        Me.Command2.Text = "E&xit"
        Me.Command2.SetBounds(194, 118, 86, 26)
        Me.Command2.TabIndex = 6
        '
        'Frame3 : the users this operator may change (K_Operator_List); a double click picks one
        '
        Me.Frame3.Text = "Users"
        Me.Frame3.SetBounds(290, 4, 360, 144)
        Me.Frame3.Visible = False
        Me.MSHFlexGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame3.Controls.Add(Me.MSHFlexGrid1)
        '
        'kfrmoperator
        '
        Me.ClientSize = New System.Drawing.Size(656, 152)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.Text1, Me.Label2, Me.Text2, Me.Label3, Me.Text3, Me.Label4, Me.Text4, Me.Command1, Me.Command3, Me.Command2, Me.Frame3})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Text = "Change Password"
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
