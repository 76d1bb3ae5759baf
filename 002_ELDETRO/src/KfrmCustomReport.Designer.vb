<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KfrmCustomReport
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
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Text3 As System.Windows.Forms.TextBox
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command3 As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.Text2 = New System.Windows.Forms.TextBox
        Me.Text3 = New System.Windows.Forms.TextBox
        Me.Text4 = New System.Windows.Forms.TextBox
        Me.Text5 = New System.Windows.Forms.TextBox
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Me.Command1 = New System.Windows.Forms.Button
        Me.Command2 = New System.Windows.Forms.Button
        Me.Command3 = New System.Windows.Forms.Button
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'One custom report: serial, name, print (report) file and header; the stored ones below
        '
        Me.Label1.Text = "Serial No."
        Me.Label1.SetBounds(8, 10, 100, 18)
        Me.Text1.SetBounds(110, 8, 70, 20)
        Me.Text1.TabIndex = 0
        Me.Text2.Visible = False
        Me.Label3.Text = "Report Name"
        Me.Label3.SetBounds(8, 34, 100, 18)
        Me.Text3.SetBounds(110, 32, 360, 20)
        Me.Text3.TabIndex = 1
        Me.Label4.Text = "Print File Name"
        Me.Label4.SetBounds(8, 58, 100, 18)
        Me.Text4.SetBounds(110, 56, 360, 20)
        Me.Text4.TabIndex = 2
        Me.Label5.Text = "Report Header"
        Me.Label5.SetBounds(8, 82, 100, 18)
        Me.Text5.SetBounds(110, 80, 360, 20)
        Me.Text5.TabIndex = 3
        Me.Command1.Text = "&Accept"
        Me.Command1.SetBounds(200, 106, 86, 26)
        Me.Command1.TabIndex = 4
        Me.Command2.Text = "&Delete"
        Me.Command2.SetBounds(292, 106, 86, 26)
        Me.Command2.TabIndex = 5
        Me.Command3.Text = "E&xit"
        Me.Command3.SetBounds(384, 106, 86, 26)
        Me.Command3.TabIndex = 6
        Me.MSHFlexGrid1.SetBounds(8, 140, 600, 200)
        Me.MSHFlexGrid1.TabStop = False
        '
        'KfrmCustomReport
        '
        Me.ClientSize = New System.Drawing.Size(616, 348)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.Text1, Me.Text2, Me.Label3, Me.Text3, Me.Label4, Me.Text4, Me.Label5, Me.Text5, Me.Command1, Me.Command2, Me.Command3, Me.MSHFlexGrid1})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Text = "Custom Report"
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
