<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class kForm6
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
    Public WithEvents List1 As System.Windows.Forms.ListBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.List1 = New System.Windows.Forms.ListBox()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'List1
        '
        Me.List1.Location = New System.Drawing.Point(8, 8)
        Me.List1.Name = "List1"
        Me.List1.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.List1.Size = New System.Drawing.Size(200, 160)
        Me.List1.TabIndex = 0
        '
        'Command1
        '
        Me.Command1.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Command1.Location = New System.Drawing.Point(52, 176)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(75, 25)
        Me.Command1.TabIndex = 1
        Me.Command1.Text = "&Ok"
        '
        'Command2
        '
        Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Command2.Location = New System.Drawing.Point(133, 176)
        Me.Command2.Name = "Command2"
        Me.Command2.Size = New System.Drawing.Size(75, 25)
        Me.Command2.TabIndex = 2
        Me.Command2.Text = "&Cancel"
        '
        'kForm6
        '
        Me.AcceptButton = Me.Command1
        Me.CancelButton = Me.Command2
        Me.ClientSize = New System.Drawing.Size(216, 208)
        Me.Controls.Add(Me.List1)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Command2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "kForm6"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sub Total Column"
        Me.ResumeLayout(False)
    End Sub
End Class
