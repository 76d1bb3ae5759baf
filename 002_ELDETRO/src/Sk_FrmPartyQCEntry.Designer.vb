<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Sk_FrmPartyQCEntry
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
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents Text21 As System.Windows.Forms.TextBox
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents MaskEdBox1 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text19 As System.Windows.Forms.TextBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Text3 As System.Windows.Forms.TextBox
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Text7 As System.Windows.Forms.TextBox
    Public WithEvents Text8 As System.Windows.Forms.TextBox
    Public WithEvents Text9 As System.Windows.Forms.TextBox
    Public WithEvents Text10 As System.Windows.Forms.TextBox
    Public WithEvents Text11 As System.Windows.Forms.TextBox
    Public WithEvents Text12 As System.Windows.Forms.TextBox
    Public WithEvents Text14 As System.Windows.Forms.TextBox
    Public WithEvents Text15 As System.Windows.Forms.TextBox
    Public WithEvents Text18 As System.Windows.Forms.TextBox
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents List1 As System.Windows.Forms.ListBox
    Public WithEvents List2 As System.Windows.Forms.ListBox
    Public WithEvents List3 As System.Windows.Forms.ListBox
    Public WithEvents List4 As System.Windows.Forms.ListBox
    Public WithEvents List5 As System.Windows.Forms.ListBox
    Public WithEvents List6 As System.Windows.Forms.ListBox
    Public WithEvents List7 As System.Windows.Forms.ListBox
    Public WithEvents List8 As System.Windows.Forms.ListBox
    Public WithEvents Picture6 As System.Windows.Forms.Panel
    Public WithEvents Picture7 As System.Windows.Forms.Panel
    Public WithEvents VScroll1 As System.Windows.Forms.VScrollBar
    Public WithEvents HScroll1 As System.Windows.Forms.HScrollBar
    Public WithEvents _Text5_0 As System.Windows.Forms.TextBox
    Public WithEvents Text5 As AutoTextBoxArray
    Public WithEvents _Text24_0 As System.Windows.Forms.TextBox
    Public WithEvents Text24 As AutoTextBoxArray
    Public WithEvents _Label5_0 As System.Windows.Forms.Label
    Public WithEvents Label5 As AutoLabelArray
    Public WithEvents _Command5_0 As System.Windows.Forms.Button
    Public WithEvents Command5 As AutoButtonArray
    Public WithEvents _MaskEdBox2_0 As System.Windows.Forms.MaskedTextBox
    Public WithEvents MaskEdBox2 As AutoMaskedTextBoxArray
    Public WithEvents _Combo2_0 As System.Windows.Forms.ComboBox
    Public WithEvents Combo2 As AutoComboBoxArray
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Picture1 As System.Windows.Forms.Panel
    Public WithEvents Text6 As System.Windows.Forms.TextBox
    Public WithEvents MSHFlexGrid2 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Command4 As System.Windows.Forms.Button

    'Header (Q.C. type, serial, date, party and its address labels), then the custom area: Picture7,
    'holding the controls the Q.C. type defines, scrolls inside Picture6 with VScroll1 / HScroll1.
    'Element 0 of each control array is the hidden pattern the others are copied from. The counters
    '(Text9 ... Text18) and the field lists (List1 ... List8) are hidden.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Text21 = New System.Windows.Forms.TextBox
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.MaskEdBox1 = New System.Windows.Forms.MaskedTextBox
        Me.Text19 = New System.Windows.Forms.TextBox
        Me.Text2 = New System.Windows.Forms.TextBox
        Me.Text3 = New System.Windows.Forms.TextBox
        Me.Text4 = New System.Windows.Forms.TextBox
        Me.Text7 = New System.Windows.Forms.TextBox
        Me.Text8 = New System.Windows.Forms.TextBox
        Me.Text9 = New System.Windows.Forms.TextBox
        Me.Text10 = New System.Windows.Forms.TextBox
        Me.Text11 = New System.Windows.Forms.TextBox
        Me.Text12 = New System.Windows.Forms.TextBox
        Me.Text14 = New System.Windows.Forms.TextBox
        Me.Text15 = New System.Windows.Forms.TextBox
        Me.Text18 = New System.Windows.Forms.TextBox
        Me.Check1 = New System.Windows.Forms.CheckBox
        Me.List1 = New System.Windows.Forms.ListBox
        Me.List2 = New System.Windows.Forms.ListBox
        Me.List3 = New System.Windows.Forms.ListBox
        Me.List4 = New System.Windows.Forms.ListBox
        Me.List5 = New System.Windows.Forms.ListBox
        Me.List6 = New System.Windows.Forms.ListBox
        Me.List7 = New System.Windows.Forms.ListBox
        Me.List8 = New System.Windows.Forms.ListBox
        Me.Picture6 = New System.Windows.Forms.Panel
        Me.Picture7 = New System.Windows.Forms.Panel
        Me.VScroll1 = New System.Windows.Forms.VScrollBar
        Me.HScroll1 = New System.Windows.Forms.HScrollBar
        Me._Text5_0 = New System.Windows.Forms.TextBox
        Me.Text5 = New AutoTextBoxArray(Me.components)
        Me._Text24_0 = New System.Windows.Forms.TextBox
        Me.Text24 = New AutoTextBoxArray(Me.components)
        Me._Label5_0 = New System.Windows.Forms.Label
        Me.Label5 = New AutoLabelArray(Me.components)
        Me._Command5_0 = New System.Windows.Forms.Button
        Me.Command5 = New AutoButtonArray(Me.components)
        Me._MaskEdBox2_0 = New System.Windows.Forms.MaskedTextBox
        Me.MaskEdBox2 = New AutoMaskedTextBoxArray(Me.components)
        Me._Combo2_0 = New System.Windows.Forms.ComboBox
        Me.Combo2 = New AutoComboBoxArray(Me.components)
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Me.Picture1 = New System.Windows.Forms.Panel
        Me.Text6 = New System.Windows.Forms.TextBox
        Me.MSHFlexGrid2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Me.Command1 = New System.Windows.Forms.Button
        Me.Command2 = New System.Windows.Forms.Button
        Me.Command3 = New System.Windows.Forms.Button
        Me.Command4 = New System.Windows.Forms.Button
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Header
        '
        Me.Label1.Text = "Q.C. Type"
        Me.Label1.SetBounds(8, 10, 70, 18)
        Me.Text21.SetBounds(80, 8, 220, 20)
        Me.Text21.TabIndex = 0
        Me.Label2.Text = "Ref No."
        Me.Label2.SetBounds(310, 10, 50, 18)
        Me.Text1.SetBounds(362, 8, 110, 20)
        Me.Text1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text1.TabIndex = 1
        Me.Label3.Text = "Date"
        Me.Label3.SetBounds(482, 10, 36, 18)
        Me.MaskEdBox1.Mask = "##/##/####"
        Me.MaskEdBox1.SetBounds(520, 8, 80, 20)
        Me.MaskEdBox1.TabIndex = 2
        Me.Label4.Text = "Party"
        Me.Label4.SetBounds(8, 34, 70, 18)
        Me.Text19.SetBounds(80, 32, 300, 20)
        Me.Text19.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text19.TabIndex = 3
        Me.Check1.Visible = False
        Me.Label6.SetBounds(390, 34, 210, 16)
        Me.Label9.SetBounds(390, 50, 210, 16)
        Me.Label11.SetBounds(80, 56, 150, 16)
        Me.Label15.SetBounds(234, 56, 150, 16)
        Me.Label13.SetBounds(80, 72, 150, 16)
        Me.Label17.SetBounds(234, 72, 150, 16)
        Me.Label19.SetBounds(390, 66, 210, 16)
        Me.Label21.SetBounds(390, 82, 210, 16)
        For Each hidden As System.Windows.Forms.Control In New System.Windows.Forms.Control() {Me.Text2, Me.Text3, Me.Text4, Me.Text7, Me.Text8, Me.Text9, Me.Text10, Me.Text11, Me.Text12, Me.Text14, Me.Text15, Me.Text18, Me.List1, Me.List2, Me.List3, Me.List4, Me.List5, Me.List6, Me.List7, Me.List8}
            hidden.Visible = False
        Next
        '
        'The custom area and the pattern elements of the arrays
        '
        Me.Picture6.SetBounds(8, 100, 760, 340)
        Me.Picture6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Picture7.SetBounds(0, 0, 1400, 1000)
        Me.Picture6.Controls.Add(Me.Picture7)
        Me.VScroll1.SetBounds(770, 100, 17, 340)
        Me.VScroll1.Maximum = 10000
        Me.VScroll1.SmallChange = 100
        Me.VScroll1.LargeChange = 1000
        Me.HScroll1.SetBounds(8, 442, 760, 17)
        Me.HScroll1.Maximum = 10000
        Me.HScroll1.SmallChange = 100
        Me.HScroll1.LargeChange = 1000
        Me._Text5_0.Visible = False
        Me._Text24_0.Multiline = True
        Me._Text24_0.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me._Text24_0.Visible = False
        Me._Label5_0.Visible = False
        Me._Command5_0.Visible = False
        Me._MaskEdBox2_0.Visible = False
        Me._Combo2_0.Visible = False
        Me.MSHFlexGrid1.Visible = False
        Me.Picture1.Visible = False
        Me.Picture1.BackColor = System.Drawing.Color.Yellow
        Me.Text6.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Picture1.Controls.Add(Me.Text6)
        Me.MSHFlexGrid1.Controls.Add(Me.Picture1)
        Me.Picture7.Controls.AddRange(New System.Windows.Forms.Control() {Me._Text5_0, Me._Text24_0, Me._Label5_0, Me._Command5_0, Me._MaskEdBox2_0, Me._Combo2_0, Me.MSHFlexGrid1})
        Me.Text5.SetIndex(Me._Text5_0, CType(0, Short))
        Me.Text24.SetIndex(Me._Text24_0, CType(0, Short))
        Me.Label5.SetIndex(Me._Label5_0, CType(0, Short))
        Me.Command5.SetIndex(Me._Command5_0, CType(0, Short))
        Me.MaskEdBox2.SetIndex(Me._MaskEdBox2_0, CType(0, Short))
        Me.Combo2.SetIndex(Me._Combo2_0, CType(0, Short))
        '
        'Stored entries of the type (MSHFlexGrid2) and the buttons
        '
        Me.MSHFlexGrid2.SetBounds(8, 466, 600, 110)
        Me.MSHFlexGrid2.TabStop = False
        Me.Command2.Text = "&Accept"
        Me.Command2.SetBounds(620, 466, 80, 26)
        Me.Command2.TabIndex = 50
        Me.Command1.Text = "&Delete"
        Me.Command1.SetBounds(706, 466, 80, 26)
        Me.Command1.TabIndex = 51
        Me.Command3.Text = "&Print"
        Me.Command3.SetBounds(620, 498, 80, 26)
        Me.Command3.TabIndex = 52
        Me.Command4.Text = "E&xit"
        Me.Command4.SetBounds(706, 498, 80, 26)
        Me.Command4.TabIndex = 53
        '
        'Sk_FrmPartyQCEntry
        '
        Me.ClientSize = New System.Drawing.Size(796, 584)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.Text21, Me.Label2, Me.Text1, Me.Label3, Me.MaskEdBox1, Me.Label4, Me.Text19, Me.Check1, Me.Label6, Me.Label9, Me.Label11, Me.Label15, Me.Label13, Me.Label17, Me.Label19, Me.Label21, Me.Text2, Me.Text3, Me.Text4, Me.Text7, Me.Text8, Me.Text9, Me.Text10, Me.Text11, Me.Text12, Me.Text14, Me.Text15, Me.Text18, Me.List1, Me.List2, Me.List3, Me.List4, Me.List5, Me.List6, Me.List7, Me.List8, Me.Picture6, Me.VScroll1, Me.HScroll1, Me.MSHFlexGrid2, Me.Command2, Me.Command1, Me.Command3, Me.Command4})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Text = "Custom Form Entry"
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
