<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class kfrmfind
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 17)
        Me.Label1.Text = "Find What :"
        '
        'Text1
        '
        Me.Text1.Location = New System.Drawing.Point(80, 9)
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(220, 20)
        Me.Text1.TabIndex = 0
        '
        'Check1
        '
        Me.Check1.Location = New System.Drawing.Point(80, 36)
        Me.Check1.Name = "Check1"
        Me.Check1.Size = New System.Drawing.Size(120, 20)
        Me.Check1.TabIndex = 1
        Me.Check1.Text = "Match Case"
        '
        'Command1
        '
        Me.Command1.Location = New System.Drawing.Point(310, 7)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(80, 24)
        Me.Command1.TabIndex = 2
        Me.Command1.Text = "&Find Next"
        '
        'Command2
        '
        Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Command2.Location = New System.Drawing.Point(310, 35)
        Me.Command2.Name = "Command2"
        Me.Command2.Size = New System.Drawing.Size(80, 24)
        Me.Command2.TabIndex = 3
        Me.Command2.Text = "&Close"
        '
        'kfrmfind
        '
        Me.AcceptButton = Me.Command1
        Me.CancelButton = Me.Command2
        Me.ClientSize = New System.Drawing.Size(400, 68)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Check1)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "kfrmfind"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Find"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
