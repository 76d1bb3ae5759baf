<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class asFrmCompactRepair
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
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command3 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 16)
        Me.Label1.Text = "Database"
        '
        'Text1
        '
        Me.Text1.Location = New System.Drawing.Point(70, 9)
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(300, 20)
        Me.Text1.TabIndex = 0
        '
        'Command1
        '
        Me.Command1.Location = New System.Drawing.Point(374, 8)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(30, 22)
        Me.Command1.TabIndex = 1
        Me.Command1.Text = "..."
        '
        'Command2
        '
        Me.Command2.Location = New System.Drawing.Point(248, 40)
        Me.Command2.Name = "Command2"
        Me.Command2.Size = New System.Drawing.Size(75, 25)
        Me.Command2.TabIndex = 2
        Me.Command2.Text = "&Repair"
        '
        'Command3
        '
        Me.Command3.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Command3.Location = New System.Drawing.Point(329, 40)
        Me.Command3.Name = "Command3"
        Me.Command3.Size = New System.Drawing.Size(75, 25)
        Me.Command3.TabIndex = 3
        Me.Command3.Text = "&Close"
        '
        'asFrmCompactRepair
        '
        Me.CancelButton = Me.Command3
        Me.ClientSize = New System.Drawing.Size(412, 72)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "asFrmCompactRepair"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Compact And Repair Database"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
