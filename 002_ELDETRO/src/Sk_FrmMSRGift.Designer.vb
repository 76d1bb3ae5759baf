<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Sk_FrmMSRGift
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
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents MaskEdBox1 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text12 As System.Windows.Forms.TextBox
    Public WithEvents Text6 As System.Windows.Forms.TextBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Text3 As System.Windows.Forms.TextBox
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents Check3 As System.Windows.Forms.CheckBox
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Picture1 As System.Windows.Forms.Panel
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command3 As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.MaskEdBox1 = New System.Windows.Forms.MaskedTextBox
        Me.Text12 = New System.Windows.Forms.TextBox
        Me.Text6 = New System.Windows.Forms.TextBox
        Me.Text2 = New System.Windows.Forms.TextBox
        Me.Text3 = New System.Windows.Forms.TextBox
        Me.Text5 = New System.Windows.Forms.TextBox
        Me.Check1 = New System.Windows.Forms.CheckBox
        Me.Check3 = New System.Windows.Forms.CheckBox
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Me.Picture1 = New System.Windows.Forms.Panel
        Me.Text4 = New System.Windows.Forms.TextBox
        Me.Command1 = New System.Windows.Forms.Button
        Me.Command2 = New System.Windows.Forms.Button
        Me.Command3 = New System.Windows.Forms.Button
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Gift no. and date, the M.S.R. (name in Text12, no. in Text6) with his head quarter and A.S.M.
        '
        Me.Label1.Text = "Gift No."
        Me.Label1.SetBounds(8, 10, 80, 18)
        Me.Text1.SetBounds(90, 8, 70, 20)
        Me.Text1.TabIndex = 0
        Me.Label2.Text = "Date"
        Me.Label2.SetBounds(170, 10, 40, 18)
        Me.MaskEdBox1.Mask = "##/##/####"
        Me.MaskEdBox1.SetBounds(212, 8, 80, 20)
        Me.MaskEdBox1.TabIndex = 1
        Me.Label3.Text = "M.S.R."
        Me.Label3.SetBounds(8, 34, 80, 18)
        Me.Text12.SetBounds(90, 32, 202, 20)
        Me.Text12.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text12.TabIndex = 2
        Me.Text6.Visible = False
        Me.Label4.Text = "Head Qtr."
        Me.Label4.SetBounds(8, 58, 80, 18)
        Me.Text2.SetBounds(90, 56, 202, 20)
        Me.Text2.ReadOnly = True
        Me.Text2.TabStop = False
        Me.Label5.Text = "A.S.M."
        Me.Label5.SetBounds(8, 82, 80, 18)
        Me.Text3.SetBounds(90, 80, 202, 20)
        Me.Text3.ReadOnly = True
        Me.Text3.TabStop = False
        Me.Label6.Text = "Gift Amount"
        Me.Label6.SetBounds(8, 106, 80, 18)
        Me.Text5.SetBounds(90, 104, 100, 20)
        Me.Text5.TabIndex = 3
        Me.Check1.Visible = False
        Me.Check3.Visible = False
        '
        'MSHFlexGrid1 : the monthly break-up; Picture1 with Text4 edits one amount over its cell
        '
        Me.MSHFlexGrid1.SetBounds(8, 130, 284, 200)
        Me.MSHFlexGrid1.TabIndex = 4
        Me.Picture1.Visible = False
        Me.Picture1.BackColor = System.Drawing.Color.Yellow
        Me.Text4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Picture1.Controls.Add(Me.Text4)
        Me.MSHFlexGrid1.Controls.Add(Me.Picture1)
        Me.Label8.Text = "Break-Up Total"
        Me.Label8.SetBounds(90, 336, 100, 18)
        Me.Label7.Text = "0.00"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label7.SetBounds(192, 336, 100, 18)
        Me.Command3.Text = "&Accept"
        Me.Command3.SetBounds(8, 362, 86, 26)
        Me.Command3.TabIndex = 5
        Me.Command1.Text = "&Delete"
        Me.Command1.SetBounds(100, 362, 86, 26)
        Me.Command1.TabIndex = 6
        Me.Command2.Text = "E&xit"
        Me.Command2.SetBounds(206, 362, 86, 26)
        Me.Command2.TabIndex = 7
        '
        'Sk_FrmMSRGift
        '
        Me.ClientSize = New System.Drawing.Size(300, 396)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.Text1, Me.Label2, Me.MaskEdBox1, Me.Label3, Me.Text12, Me.Text6, Me.Label4, Me.Text2, Me.Label5, Me.Text3, Me.Label6, Me.Text5, Me.Check1, Me.Check3, Me.MSHFlexGrid1, Me.Label8, Me.Label7, Me.Command3, Me.Command1, Me.Command2})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Text = "M.S.R. Gift"
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
