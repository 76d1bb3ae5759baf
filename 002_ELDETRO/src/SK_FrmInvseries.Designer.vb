<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class SK_FrmInvseries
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
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Txtseries As System.Windows.Forms.TextBox
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Public WithEvents Text6 As System.Windows.Forms.TextBox
    Public WithEvents Text7 As System.Windows.Forms.TextBox
    Public WithEvents Text10 As System.Windows.Forms.TextBox
    Public WithEvents Text13 As System.Windows.Forms.TextBox
    Public WithEvents Text14 As System.Windows.Forms.TextBox
    Public WithEvents txtGodown As System.Windows.Forms.TextBox
    Public WithEvents ChkDefault As System.Windows.Forms.CheckBox
    Public WithEvents chkRetail As System.Windows.Forms.CheckBox
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents Text8 As System.Windows.Forms.TextBox
    Public WithEvents Text9 As System.Windows.Forms.TextBox
    Public WithEvents List1 As System.Windows.Forms.ListBox
    Public WithEvents Text11 As System.Windows.Forms.TextBox
    Public WithEvents Text12 As System.Windows.Forms.TextBox
    Public WithEvents List2 As System.Windows.Forms.ListBox
    Public WithEvents MSHFlexGrid3 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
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
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.Text2 = New System.Windows.Forms.TextBox
        Me.Txtseries = New System.Windows.Forms.TextBox
        Me.Text4 = New System.Windows.Forms.TextBox
        Me.Text5 = New System.Windows.Forms.TextBox
        Me.Text6 = New System.Windows.Forms.TextBox
        Me.Text7 = New System.Windows.Forms.TextBox
        Me.Text10 = New System.Windows.Forms.TextBox
        Me.Text13 = New System.Windows.Forms.TextBox
        Me.Text14 = New System.Windows.Forms.TextBox
        Me.txtGodown = New System.Windows.Forms.TextBox
        Me.ChkDefault = New System.Windows.Forms.CheckBox
        Me.chkRetail = New System.Windows.Forms.CheckBox
        Me.Check1 = New System.Windows.Forms.CheckBox
        Me.Text8 = New System.Windows.Forms.TextBox
        Me.Text9 = New System.Windows.Forms.TextBox
        Me.List1 = New System.Windows.Forms.ListBox
        Me.Text11 = New System.Windows.Forms.TextBox
        Me.Text12 = New System.Windows.Forms.TextBox
        Me.List2 = New System.Windows.Forms.ListBox
        Me.MSHFlexGrid3 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Me.Command1 = New System.Windows.Forms.Button
        Me.Command2 = New System.Windows.Forms.Button
        Me.Command3 = New System.Windows.Forms.Button
        CType(Me.MSHFlexGrid3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'The series fields, one per line
        '
        Me.Label1.Text = "Serial No."
        Me.Label1.SetBounds(8, 10, 130, 18)
        Me.Text1.SetBounds(140, 8, 60, 20)
        Me.Text1.TabIndex = 0
        Me.Label3.Text = "Series Name"
        Me.Label3.SetBounds(8, 34, 130, 18)
        Me.Text2.SetBounds(140, 32, 120, 20)
        Me.Text2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text2.TabIndex = 1
        Me.Label4.Text = "Description"
        Me.Label4.SetBounds(8, 58, 130, 18)
        Me.Txtseries.SetBounds(140, 56, 220, 20)
        Me.Txtseries.TabIndex = 2
        Me.Label5.Text = "Series Size"
        Me.Label5.SetBounds(8, 82, 130, 18)
        Me.Text4.SetBounds(140, 80, 60, 20)
        Me.Text4.TabIndex = 3
        Me.Label6.Text = "Bill Type"
        Me.Label6.SetBounds(8, 106, 130, 18)
        Me.Text5.SetBounds(140, 104, 120, 20)
        Me.Text5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text5.TabIndex = 4
        Me.Label7.Text = "Invoice Type"
        Me.Label7.SetBounds(8, 130, 130, 18)
        Me.Text6.SetBounds(140, 128, 160, 20)
        Me.Text6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text6.TabIndex = 5
        Me.Label8.Text = "Print Record (DOS / Win)"
        Me.Label8.SetBounds(8, 154, 130, 18)
        Me.Text7.SetBounds(140, 152, 108, 20)
        Me.Text7.TabIndex = 6
        Me.Text10.SetBounds(252, 152, 108, 20)
        Me.Text10.TabIndex = 7
        Me.Label9.Text = "Inter State (DOS / Win)"
        Me.Label9.SetBounds(8, 178, 130, 18)
        Me.Text13.SetBounds(140, 176, 108, 20)
        Me.Text13.TabIndex = 8
        Me.Text14.SetBounds(252, 176, 108, 20)
        Me.Text14.TabIndex = 9
        Me.Label10.Text = "Godown"
        Me.Label10.SetBounds(8, 202, 130, 18)
        Me.txtGodown.SetBounds(140, 200, 220, 20)
        Me.txtGodown.TabIndex = 10
        Me.ChkDefault.Text = "Default"
        Me.ChkDefault.SetBounds(140, 224, 80, 20)
        Me.ChkDefault.TabIndex = 11
        Me.chkRetail.Text = "Retail Use"
        Me.chkRetail.SetBounds(224, 224, 100, 20)
        Me.chkRetail.TabIndex = 12
        Me.Check1.Visible = False
        '
        'Companies (List1, entered in Text8, code in Text9) and head quarters (List2, Text11 / Text12)
        '
        Me.Label11.Text = "Companies"
        Me.Label11.SetBounds(8, 250, 170, 16)
        Me.Text8.SetBounds(8, 268, 170, 20)
        Me.Text8.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text8.TabIndex = 13
        Me.Text9.Visible = False
        Me.List1.SetBounds(8, 292, 170, 110)
        Me.List1.TabIndex = 14
        Me.Label12.Text = "Head Quarters"
        Me.Label12.SetBounds(190, 250, 170, 16)
        Me.Text11.SetBounds(190, 268, 170, 20)
        Me.Text11.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text11.TabIndex = 15
        Me.Text12.Visible = False
        Me.List2.SetBounds(190, 292, 170, 110)
        Me.List2.TabIndex = 16
        Me.Command2.Text = "&Accept"
        Me.Command2.SetBounds(8, 410, 80, 26)
        Me.Command2.TabIndex = 17
        Me.Command1.Text = "&Delete"
        Me.Command1.SetBounds(96, 410, 80, 26)
        Me.Command1.TabIndex = 18
        Me.Command3.Text = "E&xit"
        Me.Command3.SetBounds(280, 410, 80, 26)
        Me.Command3.TabIndex = 19
        '
        'The stored series (ShowBillSeriesnogrid); a double click opens one
        '
        Me.Label13.Text = "Bill Series"
        Me.Label13.SetBounds(372, 10, 200, 16)
        Me.MSHFlexGrid3.SetBounds(372, 28, 520, 374)
        Me.MSHFlexGrid3.TabStop = False
        Me.Label2.SetBounds(372, 410, 400, 18)
        '
        'SK_FrmInvseries
        '
        Me.ClientSize = New System.Drawing.Size(900, 444)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.Text1, Me.Label3, Me.Text2, Me.Label4, Me.Txtseries, Me.Label5, Me.Text4, Me.Label6, Me.Text5, Me.Label7, Me.Text6, Me.Label8, Me.Text7, Me.Text10, Me.Label9, Me.Text13, Me.Text14, Me.Label10, Me.txtGodown, Me.ChkDefault, Me.chkRetail, Me.Check1, Me.Label11, Me.Text8, Me.Text9, Me.List1, Me.Label12, Me.Text11, Me.Text12, Me.List2, Me.Command2, Me.Command1, Me.Command3, Me.Label13, Me.MSHFlexGrid3, Me.Label2})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Text = "Bill Series"
        CType(Me.MSHFlexGrid3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
