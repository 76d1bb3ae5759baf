<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class kfrm310308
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

    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents TxtPartyName As System.Windows.Forms.TextBox
    Public WithEvents Text29 As System.Windows.Forms.TextBox
    Public WithEvents lbladd1 As System.Windows.Forms.Label
    Public WithEvents lbladd2 As System.Windows.Forms.Label
    Public WithEvents lblcity As System.Windows.Forms.Label
    Public WithEvents lbldistrict As System.Windows.Forms.Label
    Public WithEvents lblbst As System.Windows.Forms.Label
    Public WithEvents lblcst As System.Windows.Forms.Label
    Public WithEvents lbldl As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Text20 As System.Windows.Forms.TextBox
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents Text21 As System.Windows.Forms.TextBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Text6 As System.Windows.Forms.TextBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Text8 As System.Windows.Forms.TextBox
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents Text14 As System.Windows.Forms.TextBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Text3 As System.Windows.Forms.TextBox
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Text7 As System.Windows.Forms.TextBox
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Text9 As System.Windows.Forms.TextBox
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Text10 As System.Windows.Forms.TextBox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Text11 As System.Windows.Forms.TextBox
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Text18 As System.Windows.Forms.TextBox
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Text12 As System.Windows.Forms.TextBox
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Text13 As System.Windows.Forms.TextBox
    Public WithEvents Text30 As System.Windows.Forms.TextBox
    Public WithEvents Text31 As System.Windows.Forms.TextBox
    Public WithEvents Label27 As System.Windows.Forms.Label
    Public WithEvents Text25 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Label28 As System.Windows.Forms.Label
    Public WithEvents Text26 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents Check2 As System.Windows.Forms.CheckBox
    Public WithEvents Check3 As System.Windows.Forms.CheckBox
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents MSHFlexGrid2 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Text15 As System.Windows.Forms.TextBox
    Public WithEvents Text16 As System.Windows.Forms.TextBox
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents MSHFlexGrid3 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Text19 As System.Windows.Forms.TextBox
    Public WithEvents Text17 As System.Windows.Forms.TextBox
    Public WithEvents Text27 As System.Windows.Forms.TextBox
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Text22 As System.Windows.Forms.TextBox
    Public WithEvents Text23 As System.Windows.Forms.TextBox
    Public WithEvents Text24 As System.Windows.Forms.TextBox
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents MSHFlexGrid5 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents TxtOperatorName As System.Windows.Forms.TextBox
    Public WithEvents Text32 As System.Windows.Forms.TextBox
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents MSHFlexGrid4 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Text28 As System.Windows.Forms.TextBox
    Public WithEvents Text33 As System.Windows.Forms.TextBox
    Public WithEvents Text34 As System.Windows.Forms.TextBox
    Public WithEvents Text35 As System.Windows.Forms.TextBox
    Public WithEvents Text36 As System.Windows.Forms.TextBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command3 As System.Windows.Forms.Button

    'The party on top, its detail fields in two columns, then the five detail grids, each under
    'the boxes that add a line to it. The buttons come last: K_Clear_310308 blanks every text box of
    'the form except the last eight controls, which are the grid titles and the buttons.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label2 = New System.Windows.Forms.Label
        Me.TxtPartyName = New System.Windows.Forms.TextBox
        Me.Text29 = New System.Windows.Forms.TextBox
        Me.lbladd1 = New System.Windows.Forms.Label
        Me.lbladd2 = New System.Windows.Forms.Label
        Me.lblcity = New System.Windows.Forms.Label
        Me.lbldistrict = New System.Windows.Forms.Label
        Me.lblbst = New System.Windows.Forms.Label
        Me.lblcst = New System.Windows.Forms.Label
        Me.lbldl = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Text20 = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Text21 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Text2 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Text4 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Text6 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Text8 = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Text14 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Text3 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Text5 = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Text7 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Text9 = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Text10 = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Text11 = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Text18 = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Text12 = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Text13 = New System.Windows.Forms.TextBox
        Me.Text30 = New System.Windows.Forms.TextBox
        Me.Text31 = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.Text25 = New System.Windows.Forms.MaskedTextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.Text26 = New System.Windows.Forms.MaskedTextBox
        Me.Check1 = New System.Windows.Forms.CheckBox
        Me.Check2 = New System.Windows.Forms.CheckBox
        Me.Check3 = New System.Windows.Forms.CheckBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.MSHFlexGrid2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Me.Text15 = New System.Windows.Forms.TextBox
        Me.Text16 = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.MSHFlexGrid3 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Me.Text19 = New System.Windows.Forms.TextBox
        Me.Text17 = New System.Windows.Forms.TextBox
        Me.Text27 = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Me.Text22 = New System.Windows.Forms.TextBox
        Me.Text23 = New System.Windows.Forms.TextBox
        Me.Text24 = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.MSHFlexGrid5 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Me.TxtOperatorName = New System.Windows.Forms.TextBox
        Me.Text32 = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.MSHFlexGrid4 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Me.Text28 = New System.Windows.Forms.TextBox
        Me.Text33 = New System.Windows.Forms.TextBox
        Me.Text34 = New System.Windows.Forms.TextBox
        Me.Text35 = New System.Windows.Forms.TextBox
        Me.Text36 = New System.Windows.Forms.TextBox
        Me.Command1 = New System.Windows.Forms.Button
        Me.Command2 = New System.Windows.Forms.Button
        Me.Command3 = New System.Windows.Forms.Button
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexGrid3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexGrid5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexGrid4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.SetBounds(8, 10, 60, 18)
        Me.Label2.Text = "Party"
        '
        'TxtPartyName
        '
        Me.TxtPartyName.SetBounds(70, 8, 260, 20)
        Me.TxtPartyName.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtPartyName.TabIndex = 0
        '
        'Text29
        '
        Me.Text29.SetBounds(0, 0, 0, 20)
        Me.Text29.Visible = False
        Me.Text29.TabIndex = 1
        '
        'lbladd1
        '
        Me.lbladd1.SetBounds(8, 32, 330, 16)
        '
        'lbladd2
        '
        Me.lbladd2.SetBounds(8, 50, 330, 16)
        '
        'lblcity
        '
        Me.lblcity.SetBounds(8, 68, 330, 16)
        '
        'lbldistrict
        '
        Me.lbldistrict.SetBounds(8, 86, 330, 16)
        '
        'lblbst
        '
        Me.lblbst.SetBounds(340, 32, 330, 16)
        '
        'lblcst
        '
        Me.lblcst.SetBounds(340, 50, 330, 16)
        '
        'lbldl
        '
        Me.lbldl.SetBounds(340, 68, 330, 16)
        '
        'Label1
        '
        Me.Label1.SetBounds(8, 110, 110, 18)
        Me.Label1.Text = "Sale Type"
        '
        'Text20
        '
        Me.Text20.SetBounds(120, 108, 210, 20)
        Me.Text20.TabIndex = 2
        '
        'Label21
        '
        Me.Label21.SetBounds(8, 134, 110, 18)
        Me.Label21.Text = "Bill Series"
        '
        'Text21
        '
        Me.Text21.SetBounds(120, 132, 210, 20)
        Me.Text21.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.SetBounds(8, 158, 110, 18)
        Me.Label3.Text = "Bank Address 1"
        '
        'Text2
        '
        Me.Text2.SetBounds(120, 156, 210, 20)
        Me.Text2.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.SetBounds(8, 182, 110, 18)
        Me.Label4.Text = "Bank Address 2"
        '
        'Text4
        '
        Me.Text4.SetBounds(120, 180, 210, 20)
        Me.Text4.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.SetBounds(8, 206, 110, 18)
        Me.Label5.Text = "Bank City"
        '
        'Text6
        '
        Me.Text6.SetBounds(120, 204, 210, 20)
        Me.Text6.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.SetBounds(8, 230, 110, 18)
        Me.Label6.Text = "Bank Pin Code"
        '
        'Text8
        '
        Me.Text8.SetBounds(120, 228, 210, 20)
        Me.Text8.TabIndex = 7
        '
        'Label22
        '
        Me.Label22.SetBounds(8, 254, 110, 18)
        Me.Label22.Text = "Destination"
        '
        'Text1
        '
        Me.Text1.SetBounds(120, 252, 210, 20)
        Me.Text1.TabIndex = 8
        '
        'Label19
        '
        Me.Label19.SetBounds(8, 278, 110, 18)
        Me.Label19.Text = "Cash Discount"
        '
        'Text14
        '
        Me.Text14.SetBounds(120, 276, 210, 20)
        Me.Text14.TabIndex = 9
        '
        'Label7
        '
        Me.Label7.SetBounds(340, 110, 110, 18)
        Me.Label7.Text = "Consignee Add. 1"
        '
        'Text3
        '
        Me.Text3.SetBounds(452, 108, 210, 20)
        Me.Text3.TabIndex = 10
        '
        'Label8
        '
        Me.Label8.SetBounds(340, 134, 110, 18)
        Me.Label8.Text = "Consignee Add. 2"
        '
        'Text5
        '
        Me.Text5.SetBounds(452, 132, 210, 20)
        Me.Text5.TabIndex = 11
        '
        'Label9
        '
        Me.Label9.SetBounds(340, 158, 110, 18)
        Me.Label9.Text = "Consignee City"
        '
        'Text7
        '
        Me.Text7.SetBounds(452, 156, 210, 20)
        Me.Text7.TabIndex = 12
        '
        'Label10
        '
        Me.Label10.SetBounds(340, 182, 110, 18)
        Me.Label10.Text = "Consignee Pin"
        '
        'Text9
        '
        Me.Text9.SetBounds(452, 180, 210, 20)
        Me.Text9.TabIndex = 13
        '
        'Label11
        '
        Me.Label11.SetBounds(340, 206, 110, 18)
        Me.Label11.Text = "Range"
        '
        'Text10
        '
        Me.Text10.SetBounds(452, 204, 210, 20)
        Me.Text10.TabIndex = 14
        '
        'Label12
        '
        Me.Label12.SetBounds(340, 230, 110, 18)
        Me.Label12.Text = "ECC No."
        '
        'Text11
        '
        Me.Text11.SetBounds(452, 228, 210, 20)
        Me.Text11.TabIndex = 15
        '
        'Label18
        '
        Me.Label18.SetBounds(340, 254, 110, 18)
        Me.Label18.Text = "TIN No."
        '
        'Text18
        '
        Me.Text18.SetBounds(452, 252, 210, 20)
        Me.Text18.TabIndex = 16
        '
        'Label13
        '
        Me.Label13.SetBounds(340, 278, 110, 18)
        Me.Label13.Text = "Division"
        '
        'Text12
        '
        Me.Text12.SetBounds(452, 276, 210, 20)
        Me.Text12.TabIndex = 17
        '
        'Label14
        '
        Me.Label14.SetBounds(340, 302, 110, 18)
        Me.Label14.Text = "Commissionerate"
        '
        'Text13
        '
        Me.Text13.SetBounds(452, 300, 210, 20)
        Me.Text13.TabIndex = 18
        '
        'Text30
        '
        Me.Text30.SetBounds(0, 0, 0, 20)
        Me.Text30.Visible = False
        Me.Text30.TabIndex = 19
        '
        'Text31
        '
        Me.Text31.SetBounds(0, 0, 0, 20)
        Me.Text31.Visible = False
        Me.Text31.TabIndex = 20
        '
        'Label27
        '
        Me.Label27.SetBounds(8, 302, 110, 18)
        Me.Label27.Text = "Date Of Birth"
        '
        'Text25
        '
        Me.Text25.SetBounds(120, 300, 90, 20)
        Me.Text25.Mask = "##/##/####"
        Me.Text25.TabIndex = 21
        '
        'Label28
        '
        Me.Label28.SetBounds(8, 326, 110, 18)
        Me.Label28.Text = "Import Date"
        '
        'Text26
        '
        Me.Text26.SetBounds(120, 324, 90, 20)
        Me.Text26.Mask = "##/##/####"
        Me.Text26.TabIndex = 22
        '
        'Check1
        '
        Me.Check1.SetBounds(340, 326, 100, 20)
        Me.Check1.Text = "Mark"
        Me.Check1.TabIndex = 23
        '
        'Check2
        '
        Me.Check2.SetBounds(444, 326, 100, 20)
        Me.Check2.Text = "Invoice No."
        Me.Check2.TabIndex = 24
        '
        'Check3
        '
        Me.Check3.SetBounds(548, 326, 100, 20)
        Me.Check3.Text = "Cases"
        Me.Check3.TabIndex = 25
        '
        'Label15
        '
        Me.Label15.SetBounds(8, 358, 320, 18)
        Me.Label15.Text = "Product Rate (product, rate)"
        '
        'MSHFlexGrid2
        '
        Me.MSHFlexGrid2.SetBounds(8, 402, 320, 110)
        Me.MSHFlexGrid2.TabIndex = 26
        '
        'Text15
        '
        Me.Text15.SetBounds(8, 378, 220, 20)
        Me.Text15.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text15.TabIndex = 27
        '
        'Text16
        '
        Me.Text16.SetBounds(232, 378, 96, 20)
        Me.Text16.TabIndex = 28
        '
        'Label16
        '
        Me.Label16.SetBounds(340, 358, 330, 18)
        Me.Label16.Text = "Tax Plan (group or product, plan)"
        '
        'MSHFlexGrid3
        '
        Me.MSHFlexGrid3.SetBounds(340, 402, 330, 110)
        Me.MSHFlexGrid3.TabIndex = 29
        '
        'Text19
        '
        Me.Text19.SetBounds(340, 378, 100, 20)
        Me.Text19.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text19.TabIndex = 30
        '
        'Text17
        '
        Me.Text17.SetBounds(444, 378, 130, 20)
        Me.Text17.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text17.TabIndex = 31
        '
        'Text27
        '
        Me.Text27.SetBounds(578, 378, 92, 20)
        Me.Text27.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text27.TabIndex = 32
        '
        'Label17
        '
        Me.Label17.SetBounds(8, 522, 320, 18)
        Me.Label17.Text = "Extra Adjustment (account, %, amount)"
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.SetBounds(8, 566, 320, 110)
        Me.MSHFlexGrid1.TabIndex = 33
        '
        'Text22
        '
        Me.Text22.SetBounds(8, 542, 160, 20)
        Me.Text22.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text22.TabIndex = 34
        '
        'Text23
        '
        Me.Text23.SetBounds(172, 542, 72, 20)
        Me.Text23.TabIndex = 35
        '
        'Text24
        '
        Me.Text24.SetBounds(248, 542, 80, 20)
        Me.Text24.TabIndex = 36
        '
        'Label20
        '
        Me.Label20.SetBounds(340, 522, 330, 18)
        Me.Label20.Text = "Operator Credit Limit (user, limit)"
        '
        'MSHFlexGrid5
        '
        Me.MSHFlexGrid5.SetBounds(340, 566, 330, 110)
        Me.MSHFlexGrid5.TabIndex = 37
        '
        'TxtOperatorName
        '
        Me.TxtOperatorName.SetBounds(340, 542, 220, 20)
        Me.TxtOperatorName.TabIndex = 38
        '
        'Text32
        '
        Me.Text32.SetBounds(564, 542, 106, 20)
        Me.Text32.TabIndex = 39
        '
        'Label23
        '
        Me.Label23.SetBounds(8, 686, 320, 18)
        Me.Label23.Text = "Companies For Products"
        '
        'MSHFlexGrid4
        '
        Me.MSHFlexGrid4.SetBounds(8, 730, 320, 34)
        Me.MSHFlexGrid4.TabIndex = 40
        '
        'Text28
        '
        Me.Text28.SetBounds(8, 706, 320, 20)
        Me.Text28.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text28.TabIndex = 41
        '
        'Text33
        '
        Me.Text33.SetBounds(0, 0, 0, 20)
        Me.Text33.Visible = False
        Me.Text33.TabIndex = 42
        '
        'Text34
        '
        Me.Text34.SetBounds(0, 0, 0, 20)
        Me.Text34.Visible = False
        Me.Text34.TabIndex = 43
        '
        'Text35
        '
        Me.Text35.SetBounds(0, 0, 0, 20)
        Me.Text35.Visible = False
        Me.Text35.TabIndex = 44
        '
        'Text36
        '
        Me.Text36.SetBounds(0, 0, 0, 20)
        Me.Text36.Visible = False
        Me.Text36.TabIndex = 45
        '
        'Command1
        '
        Me.Command1.SetBounds(340, 736, 100, 28)
        Me.Command1.Text = "&Accept"
        Me.Command1.TabIndex = 46
        '
        'Command2
        '
        Me.Command2.SetBounds(450, 736, 100, 28)
        Me.Command2.Text = "&Delete"
        Me.Command2.TabIndex = 47
        '
        'Command3
        '
        Me.Command3.SetBounds(570, 736, 100, 28)
        Me.Command3.Text = "E&xit"
        Me.Command3.TabIndex = 48
        '
        'kfrm310308
        '
        Me.ClientSize = New System.Drawing.Size(680, 772)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label2, Me.TxtPartyName, Me.Text29, Me.lbladd1, Me.lbladd2, Me.lblcity, Me.lbldistrict, Me.lblbst, Me.lblcst, Me.lbldl, Me.Label1, Me.Text20, Me.Label21, Me.Text21, Me.Label3, Me.Text2, Me.Label4, Me.Text4, Me.Label5, Me.Text6, Me.Label6, Me.Text8, Me.Label22, Me.Text1, Me.Label19, Me.Text14, Me.Label7, Me.Text3, Me.Label8, Me.Text5, Me.Label9, Me.Text7, Me.Label10, Me.Text9, Me.Label11, Me.Text10, Me.Label12, Me.Text11, Me.Label18, Me.Text18, Me.Label13, Me.Text12, Me.Label14, Me.Text13, Me.Text30, Me.Text31, Me.Label27, Me.Text25, Me.Label28, Me.Text26, Me.Check1, Me.Check2, Me.Check3, Me.MSHFlexGrid2, Me.Text15, Me.Text16, Me.MSHFlexGrid3, Me.Text19, Me.Text17, Me.Text27, Me.MSHFlexGrid1, Me.Text22, Me.Text23, Me.Text24, Me.MSHFlexGrid5, Me.TxtOperatorName, Me.Text32, Me.MSHFlexGrid4, Me.Text28, Me.Text33, Me.Text34, Me.Text35, Me.Text36, Me.Label15, Me.Label16, Me.Label17, Me.Label20, Me.Label23, Me.Command1, Me.Command2, Me.Command3})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Text = "Party Detail"
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
