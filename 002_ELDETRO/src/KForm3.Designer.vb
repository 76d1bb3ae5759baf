<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class KForm3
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
    Public WithEvents Command1 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Command1 = New System.Windows.Forms.Button()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(4, 4)
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(392, 220)
        Me.MSHFlexGrid1.TabIndex = 0
        '
        'Command1
        '
        Me.Command1.Location = New System.Drawing.Point(321, 230)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(75, 25)
        Me.Command1.TabIndex = 1
        Me.Command1.Text = "&Close"
        '
        'KForm3
        '
        Me.ClientSize = New System.Drawing.Size(400, 260)
        Me.Controls.Add(Me.MSHFlexGrid1)
        Me.Controls.Add(Me.Command1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "KForm3"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Chart Data"
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
