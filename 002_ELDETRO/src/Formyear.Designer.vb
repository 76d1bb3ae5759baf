<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Formyear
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
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Text1 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text2 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text3 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text4 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text5 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text6 As System.Windows.Forms.TextBox
    Public WithEvents List1 As System.Windows.Forms.ListBox
    Public WithEvents List2 As System.Windows.Forms.ListBox
    Public WithEvents List3 As System.Windows.Forms.ListBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Text1 = New System.Windows.Forms.MaskedTextBox
        Me.Text2 = New System.Windows.Forms.MaskedTextBox
        Me.Text3 = New System.Windows.Forms.MaskedTextBox
        Me.Text4 = New System.Windows.Forms.MaskedTextBox
        Me.Text5 = New System.Windows.Forms.MaskedTextBox
        Me.Text6 = New System.Windows.Forms.TextBox
        Me.List1 = New System.Windows.Forms.ListBox
        Me.List2 = New System.Windows.Forms.ListBox
        Me.List3 = New System.Windows.Forms.ListBox
        Me.Command1 = New System.Windows.Forms.Button
        Me.Command2 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Year (Text1 - Text2), one period per line: month (Text3), from (Text4), to (Text5)
        '
        Me.Label1.Text = "Financial Year From"
        Me.Label1.SetBounds(8, 12, 110, 18)
        Me.Text1.Mask = "##/##/####"
        Me.Text1.SetBounds(120, 10, 80, 20)
        Me.Text1.TabIndex = 0
        Me.Label2.Text = "To"
        Me.Label2.SetBounds(210, 12, 24, 18)
        Me.Text2.Mask = "##/##/####"
        Me.Text2.SetBounds(236, 10, 80, 20)
        Me.Text2.TabIndex = 1
        Me.Label3.Text = "Month"
        Me.Label3.SetBounds(8, 40, 90, 18)
        Me.Label4.Text = "From"
        Me.Label4.SetBounds(104, 40, 100, 18)
        Me.Label5.Text = "To"
        Me.Label5.SetBounds(210, 40, 100, 18)
        Me.Text3.Mask = "##/####"
        Me.Text3.SetBounds(8, 58, 90, 20)
        Me.Text3.TabIndex = 2
        Me.Text4.Mask = "##/##/####"
        Me.Text4.SetBounds(104, 58, 100, 20)
        Me.Text4.TabIndex = 3
        Me.Text5.Mask = "##/##/####"
        Me.Text5.SetBounds(210, 58, 100, 20)
        Me.Text5.TabIndex = 4
        Me.List1.SetBounds(8, 82, 90, 200)
        Me.List1.TabIndex = 5
        Me.List2.SetBounds(104, 82, 100, 200)
        Me.List2.TabStop = False
        Me.List3.SetBounds(210, 82, 100, 200)
        Me.List3.TabStop = False
        Me.Label6.Text = "Periods"
        Me.Label6.SetBounds(8, 290, 50, 18)
        Me.Text6.SetBounds(60, 288, 40, 20)
        Me.Text6.ReadOnly = True
        Me.Text6.TabStop = False
        Me.Command1.Text = "&Save"
        Me.Command1.SetBounds(150, 286, 76, 26)
        Me.Command1.TabIndex = 6
        Me.Command2.Text = "E&xit"
        Me.Command2.SetBounds(234, 286, 76, 26)
        Me.Command2.TabIndex = 7
        '
        'Formyear
        '
        Me.ClientSize = New System.Drawing.Size(320, 320)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.Text1, Me.Label2, Me.Text2, Me.Label3, Me.Label4, Me.Label5, Me.Text3, Me.Text4, Me.Text5, Me.List1, Me.List2, Me.List3, Me.Label6, Me.Text6, Me.Command1, Me.Command2})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Text = "Financial Year"
        Me.ResumeLayout(False)
    End Sub
End Class
