<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class SK_FrmMultiVchType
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
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Text3 As System.Windows.Forms.TextBox
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Public WithEvents Text6 As System.Windows.Forms.TextBox
    Public WithEvents Text7 As System.Windows.Forms.TextBox
    Public WithEvents Text8 As System.Windows.Forms.TextBox
    Public WithEvents Text9 As System.Windows.Forms.TextBox
    Public WithEvents Text10 As System.Windows.Forms.TextBox
    Public WithEvents Text11 As System.Windows.Forms.TextBox
    Public WithEvents Combo1 As System.Windows.Forms.ComboBox
    Public WithEvents Option1 As System.Windows.Forms.RadioButton
    Public WithEvents Option2 As System.Windows.Forms.RadioButton
    Public WithEvents Option3 As System.Windows.Forms.RadioButton
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents Check3 As System.Windows.Forms.CheckBox
    Public WithEvents List1 As System.Windows.Forms.ListBox
    Public WithEvents List2 As System.Windows.Forms.ListBox
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents MSHFlexGrid2 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Command4 As System.Windows.Forms.Button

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
        Me.Label11 = New System.Windows.Forms.Label
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.Text2 = New System.Windows.Forms.TextBox
        Me.Text3 = New System.Windows.Forms.TextBox
        Me.Text4 = New System.Windows.Forms.TextBox
        Me.Text5 = New System.Windows.Forms.TextBox
        Me.Text6 = New System.Windows.Forms.TextBox
        Me.Text7 = New System.Windows.Forms.TextBox
        Me.Text8 = New System.Windows.Forms.TextBox
        Me.Text9 = New System.Windows.Forms.TextBox
        Me.Text10 = New System.Windows.Forms.TextBox
        Me.Text11 = New System.Windows.Forms.TextBox
        Me.Combo1 = New System.Windows.Forms.ComboBox
        Me.Option1 = New System.Windows.Forms.RadioButton
        Me.Option2 = New System.Windows.Forms.RadioButton
        Me.Option3 = New System.Windows.Forms.RadioButton
        Me.Check1 = New System.Windows.Forms.CheckBox
        Me.Check3 = New System.Windows.Forms.CheckBox
        Me.List1 = New System.Windows.Forms.ListBox
        Me.List2 = New System.Windows.Forms.ListBox
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Frame6 = New System.Windows.Forms.GroupBox
        Me.MSHFlexGrid2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Me.Command1 = New System.Windows.Forms.Button
        Me.Command2 = New System.Windows.Forms.Button
        Me.Command3 = New System.Windows.Forms.Button
        Me.Command4 = New System.Windows.Forms.Button
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Header: number, name, prefix, start no., shortcut, ask mode of payment
        '
        Me.Label1.Text = "Type No."
        Me.Label1.SetBounds(8, 10, 90, 18)
        Me.Text1.SetBounds(100, 8, 60, 20)
        Me.Text1.TabIndex = 0
        Me.Label2.Text = "Type Name"
        Me.Label2.SetBounds(8, 34, 90, 18)
        Me.Text2.SetBounds(100, 32, 220, 20)
        Me.Text2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text2.TabIndex = 1
        Me.Label3.Text = "Prefix"
        Me.Label3.SetBounds(8, 58, 90, 18)
        Me.Text3.SetBounds(100, 56, 60, 20)
        Me.Text3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text3.TabIndex = 2
        Me.Label4.Text = "Start No."
        Me.Label4.SetBounds(170, 58, 60, 18)
        Me.Text4.SetBounds(232, 56, 88, 20)
        Me.Text4.TabIndex = 3
        Me.Label5.Text = "Shortcut"
        Me.Label5.SetBounds(8, 82, 90, 18)
        Me.Combo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo1.SetBounds(100, 80, 120, 21)
        Me.Combo1.TabIndex = 4
        Me.Check3.Text = "Ask Mode Of Payment"
        Me.Check3.SetBounds(226, 80, 150, 20)
        Me.Check3.TabIndex = 5
        Me.Check1.Visible = False
        '
        'Frame1 : entry type (Text6 keeps 1, 2 or 3) and the opposite account (Text10, code in Text5)
        '
        Me.Frame1.Text = "Entry Type"
        Me.Frame1.SetBounds(8, 104, 372, 72)
        Me.Option1.Text = "CR Only"
        Me.Option1.SetBounds(8, 18, 80, 20)
        Me.Option2.Text = "DR Only"
        Me.Option2.SetBounds(96, 18, 80, 20)
        Me.Option3.Text = "CR/DR Both"
        Me.Option3.SetBounds(184, 18, 100, 20)
        Me.Text6.Visible = False
        Me.Label6.Text = "Account"
        Me.Label6.SetBounds(8, 44, 60, 18)
        Me.Text10.SetBounds(70, 42, 290, 20)
        Me.Text10.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text10.TabIndex = 6
        Me.Text5.Visible = False
        Me.Frame1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Option1, Me.Option2, Me.Option3, Me.Text6, Me.Label6, Me.Text10, Me.Text5})
        '
        'Credit (List1) and debit (List2) account groups; Text7/Text9 take a group name, Text8/Text11 its code
        '
        Me.Label7.Text = "CR Account Groups"
        Me.Label7.SetBounds(8, 180, 180, 16)
        Me.Text7.SetBounds(8, 198, 180, 20)
        Me.Text7.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text7.TabIndex = 7
        Me.Text8.Visible = False
        Me.List1.SetBounds(8, 222, 180, 120)
        Me.List1.TabIndex = 8
        Me.Label8.Text = "DR Account Groups"
        Me.Label8.SetBounds(200, 180, 180, 16)
        Me.Text9.SetBounds(200, 198, 180, 20)
        Me.Text9.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text9.TabIndex = 9
        Me.Text11.Visible = False
        Me.List2.SetBounds(200, 222, 180, 120)
        Me.List2.TabIndex = 10
        '
        'Buttons
        '
        Me.Command2.Text = "&Accept"
        Me.Command2.SetBounds(8, 350, 86, 26)
        Me.Command2.TabIndex = 11
        Me.Command1.Text = "&Delete"
        Me.Command1.SetBounds(100, 350, 86, 26)
        Me.Command1.TabIndex = 12
        Me.Command3.Text = "&List"
        Me.Command3.SetBounds(192, 350, 86, 26)
        Me.Command3.TabIndex = 13
        Me.Command4.Text = "E&xit"
        Me.Command4.SetBounds(294, 350, 86, 26)
        Me.Command4.TabIndex = 14
        '
        'Frame6 : the list of types (Sk_VchTypeGrid sizes and shows it)
        '
        Me.Frame6.Text = "Voucher Types (Enter : Open, Esc : Close)"
        Me.Frame6.Visible = False
        Me.MSHFlexGrid2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame6.Controls.Add(Me.MSHFlexGrid2)
        Me.Label11.SetBounds(8, 380, 372, 16)
        '
        'SK_FrmMultiVchType
        '
        Me.ClientSize = New System.Drawing.Size(640, 400)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Frame6, Me.Label1, Me.Text1, Me.Label2, Me.Text2, Me.Label3, Me.Text3, Me.Label4, Me.Text4, Me.Label5, Me.Combo1, Me.Check3, Me.Check1, Me.Frame1, Me.Label7, Me.Text7, Me.Text8, Me.List1, Me.Label8, Me.Text9, Me.Text11, Me.List2, Me.Command2, Me.Command1, Me.Command3, Me.Command4, Me.Label11})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Text = "Multi Voucher Type Master"
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
