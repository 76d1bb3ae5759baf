<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class SK_FrmMSRTOMSR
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
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents MaskEdBox1 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Text6 As System.Windows.Forms.TextBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Text8 As System.Windows.Forms.TextBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Text3 As System.Windows.Forms.TextBox
    Public WithEvents Text7 As System.Windows.Forms.TextBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Public WithEvents Text9 As System.Windows.Forms.TextBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Text11 As System.Windows.Forms.TextBox
    Public WithEvents Text12 As System.Windows.Forms.TextBox
    Public WithEvents Text13 As System.Windows.Forms.TextBox
    Public WithEvents Text14 As System.Windows.Forms.TextBox
    Public WithEvents Text15 As System.Windows.Forms.TextBox
    Public WithEvents Text16 As System.Windows.Forms.TextBox
    Public WithEvents Text17 As System.Windows.Forms.TextBox
    Public WithEvents Text23 As System.Windows.Forms.TextBox
    Public WithEvents Text22 As System.Windows.Forms.TextBox
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Text18 As System.Windows.Forms.TextBox
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Text19 As System.Windows.Forms.TextBox
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Text24 As System.Windows.Forms.TextBox
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Text20 As System.Windows.Forms.TextBox
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents Text21 As System.Windows.Forms.TextBox
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents Check3 As System.Windows.Forms.CheckBox
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button

    'Serial and date, the M.S.R. / head quarter the business moves from and to (their numbers in the
    'hidden Text6 - Text9), one product line (Text11 - Text22, product number in Text12), the grid of
    'lines, the totals and the buttons.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.MaskEdBox1 = New System.Windows.Forms.MaskedTextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Text2 = New System.Windows.Forms.TextBox
        Me.Text6 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Text4 = New System.Windows.Forms.TextBox
        Me.Text8 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Text3 = New System.Windows.Forms.TextBox
        Me.Text7 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Text5 = New System.Windows.Forms.TextBox
        Me.Text9 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Text11 = New System.Windows.Forms.TextBox
        Me.Text12 = New System.Windows.Forms.TextBox
        Me.Text13 = New System.Windows.Forms.TextBox
        Me.Text14 = New System.Windows.Forms.TextBox
        Me.Text15 = New System.Windows.Forms.TextBox
        Me.Text16 = New System.Windows.Forms.TextBox
        Me.Text17 = New System.Windows.Forms.TextBox
        Me.Text23 = New System.Windows.Forms.TextBox
        Me.Text22 = New System.Windows.Forms.TextBox
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Me.Label15 = New System.Windows.Forms.Label
        Me.Text18 = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Text19 = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Text24 = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Text20 = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Text21 = New System.Windows.Forms.TextBox
        Me.Check1 = New System.Windows.Forms.CheckBox
        Me.Check3 = New System.Windows.Forms.CheckBox
        Me.Command3 = New System.Windows.Forms.Button
        Me.Command1 = New System.Windows.Forms.Button
        Me.Command2 = New System.Windows.Forms.Button
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.Label1.SetBounds(8, 10, 90, 18)
        Me.Label1.Text = "Serial No."
        Me.Text1.SetBounds(100, 8, 70, 20)
        Me.Text1.TabIndex = 0
        Me.Label2.SetBounds(180, 10, 40, 18)
        Me.Label2.Text = "Date"
        Me.MaskEdBox1.SetBounds(222, 8, 80, 20)
        Me.MaskEdBox1.Mask = "##/##/####"
        Me.MaskEdBox1.TabIndex = 1
        Me.Label3.SetBounds(8, 36, 90, 18)
        Me.Label3.Text = "From M.S.R."
        Me.Text2.SetBounds(100, 34, 200, 20)
        Me.Text2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text2.TabIndex = 2
        Me.Text6.Visible = False
        Me.Text6.TabStop = False
        Me.Label4.SetBounds(310, 36, 70, 18)
        Me.Label4.Text = "Head Qtr."
        Me.Text4.SetBounds(382, 34, 200, 20)
        Me.Text4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text4.TabIndex = 3
        Me.Text8.Visible = False
        Me.Text8.TabStop = False
        Me.Label5.SetBounds(8, 60, 90, 18)
        Me.Label5.Text = "To M.S.R."
        Me.Text3.SetBounds(100, 58, 200, 20)
        Me.Text3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text3.TabIndex = 4
        Me.Text7.Visible = False
        Me.Text7.TabStop = False
        Me.Label6.SetBounds(310, 60, 70, 18)
        Me.Label6.Text = "Head Qtr."
        Me.Text5.SetBounds(382, 58, 200, 20)
        Me.Text5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text5.TabIndex = 5
        Me.Text9.Visible = False
        Me.Text9.TabStop = False
        Me.Label7.SetBounds(8, 86, 230, 18)
        Me.Label7.Text = "Product"
        Me.Label8.SetBounds(242, 86, 60, 18)
        Me.Label8.Text = "Rate"
        Me.Label9.SetBounds(306, 86, 60, 18)
        Me.Label9.Text = "Sale Qty"
        Me.Label10.SetBounds(370, 86, 70, 18)
        Me.Label10.Text = "Sale Amt"
        Me.Label11.SetBounds(444, 86, 60, 18)
        Me.Label11.Text = "Sec Qty"
        Me.Label12.SetBounds(508, 86, 70, 18)
        Me.Label12.Text = "Sec Amt"
        Me.Label13.SetBounds(582, 86, 60, 18)
        Me.Label13.Text = "Cdt Qty"
        Me.Label14.SetBounds(646, 86, 70, 18)
        Me.Label14.Text = "Cdt Amt"
        Me.Text11.SetBounds(8, 104, 230, 20)
        Me.Text11.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text11.TabIndex = 6
        Me.Text12.Visible = False
        Me.Text12.TabStop = False
        Me.Text13.SetBounds(242, 104, 60, 20)
        Me.Text13.TabIndex = 7
        Me.Text14.SetBounds(306, 104, 60, 20)
        Me.Text14.TabIndex = 8
        Me.Text15.SetBounds(370, 104, 70, 20)
        Me.Text15.TabIndex = 9
        Me.Text16.SetBounds(444, 104, 60, 20)
        Me.Text16.TabIndex = 10
        Me.Text17.SetBounds(508, 104, 70, 20)
        Me.Text17.TabIndex = 11
        Me.Text23.SetBounds(582, 104, 60, 20)
        Me.Text23.TabIndex = 12
        Me.Text22.SetBounds(646, 104, 70, 20)
        Me.Text22.TabIndex = 13
        Me.MSHFlexGrid1.SetBounds(8, 130, 708, 200)
        Me.MSHFlexGrid1.TabStop = False
        Me.Label15.SetBounds(8, 336, 70, 18)
        Me.Label15.Text = "Total Sale"
        Me.Text18.SetBounds(80, 334, 90, 20)
        Me.Text18.ReadOnly = True
        Me.Text18.TabStop = False
        Me.Label16.SetBounds(180, 336, 70, 18)
        Me.Label16.Text = "Total Sec."
        Me.Text19.SetBounds(252, 334, 90, 20)
        Me.Text19.ReadOnly = True
        Me.Text19.TabStop = False
        Me.Label17.SetBounds(352, 336, 70, 18)
        Me.Label17.Text = "Total Cdt."
        Me.Text24.SetBounds(424, 334, 90, 20)
        Me.Text24.ReadOnly = True
        Me.Text24.TabStop = False
        Me.Label18.SetBounds(524, 336, 70, 18)
        Me.Label18.Text = "Coll. Amt"
        Me.Text20.SetBounds(596, 334, 90, 20)
        Me.Text20.TabIndex = 14
        Me.Label19.SetBounds(8, 362, 70, 18)
        Me.Label19.Text = "Remarks"
        Me.Text21.SetBounds(80, 360, 434, 20)
        Me.Text21.TabIndex = 15
        Me.Check1.Visible = False
        Me.Check3.Visible = False
        Me.Command3.SetBounds(360, 390, 86, 26)
        Me.Command3.Text = "&Accept"
        Me.Command3.TabIndex = 16
        Me.Command1.SetBounds(450, 390, 86, 26)
        Me.Command1.Text = "&Delete"
        Me.Command1.TabIndex = 17
        Me.Command2.SetBounds(540, 390, 86, 26)
        Me.Command2.Text = "E&xit"
        Me.Command2.TabIndex = 18
        '
        'SK_FrmMSRTOMSR
        '
        Me.ClientSize = New System.Drawing.Size(724, 424)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.Text1, Me.Label2, Me.MaskEdBox1, Me.Label3, Me.Text2, Me.Text6, Me.Label4, Me.Text4, Me.Text8, Me.Label5, Me.Text3, Me.Text7, Me.Label6, Me.Text5, Me.Text9, Me.Label7, Me.Label8, Me.Label9, Me.Label10, Me.Label11, Me.Label12, Me.Label13, Me.Label14, Me.Text11, Me.Text12, Me.Text13, Me.Text14, Me.Text15, Me.Text16, Me.Text17, Me.Text23, Me.Text22, Me.MSHFlexGrid1, Me.Label15, Me.Text18, Me.Label16, Me.Text19, Me.Label17, Me.Text24, Me.Label18, Me.Text20, Me.Label19, Me.Text21, Me.Check1, Me.Check3, Me.Command3, Me.Command1, Me.Command2})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Text = "M.S.R. To M.S.R. Transfer"
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
