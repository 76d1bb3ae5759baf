<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class SK_frmSInvLrNo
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

    Public WithEvents BtnAcceptPrint As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents Label25 As System.Windows.Forms.Label
    Public WithEvents Label26 As System.Windows.Forms.Label
    Public WithEvents MaskEdBox1 As System.Windows.Forms.MaskedTextBox
    Public WithEvents MaskEdBox2 As System.Windows.Forms.MaskedTextBox
    Public WithEvents MaskEdBox3 As System.Windows.Forms.MaskedTextBox
    Public WithEvents MaskEdBox4 As System.Windows.Forms.MaskedTextBox
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Public WithEvents Text6 As System.Windows.Forms.TextBox
    Public WithEvents txtinvno As System.Windows.Forms.TextBox
    Public WithEvents txtinvtype As System.Windows.Forms.TextBox
    Public WithEvents txtNoofcases As System.Windows.Forms.TextBox
    Public WithEvents txtprmitno As System.Windows.Forms.TextBox
    Public WithEvents txtTransport As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.BtnAcceptPrint = New System.Windows.Forms.Button()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.MaskEdBox1 = New System.Windows.Forms.MaskedTextBox()
        Me.MaskEdBox2 = New System.Windows.Forms.MaskedTextBox()
        Me.MaskEdBox3 = New System.Windows.Forms.MaskedTextBox()
        Me.MaskEdBox4 = New System.Windows.Forms.MaskedTextBox()
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Text6 = New System.Windows.Forms.TextBox()
        Me.txtinvno = New System.Windows.Forms.TextBox()
        Me.txtinvtype = New System.Windows.Forms.TextBox()
        Me.txtNoofcases = New System.Windows.Forms.TextBox()
        Me.txtprmitno = New System.Windows.Forms.TextBox()
        Me.txtTransport = New System.Windows.Forms.TextBox()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.BtnAcceptPrint.Name = "BtnAcceptPrint"
        Me.Command2.Name = "Command2"
        Me.Label12.Name = "Label12"
        Me.Label20.Name = "Label20"
        Me.Label21.Name = "Label21"
        Me.Label22.Name = "Label22"
        Me.Label23.Name = "Label23"
        Me.Label24.Name = "Label24"
        Me.Label25.Name = "Label25"
        Me.Label26.Name = "Label26"
        Me.MaskEdBox1.Name = "MaskEdBox1"
        Me.MaskEdBox2.Name = "MaskEdBox2"
        Me.MaskEdBox3.Name = "MaskEdBox3"
        Me.MaskEdBox4.Name = "MaskEdBox4"
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.Text1.Name = "Text1"
        Me.Text2.Name = "Text2"
        Me.Text4.Name = "Text4"
        Me.Text5.Name = "Text5"
        Me.Text6.Name = "Text6"
        Me.txtinvno.Name = "txtinvno"
        Me.txtinvtype.Name = "txtinvtype"
        Me.txtNoofcases.Name = "txtNoofcases"
        Me.txtprmitno.Name = "txtprmitno"
        Me.txtTransport.Name = "txtTransport"
        Me.BtnAcceptPrint.Text = "&Accept Print"
        Me.Command2.Text = "&Accept"
        ' Plain layout: the entry controls six to a row, the grids full width below them.
        Dim entry() As System.Windows.Forms.Control = {Me.BtnAcceptPrint, Me.Command2, Me.Label12, Me.Label20, Me.Label21, Me.Label22, Me.Label23, Me.Label24, Me.Label25, Me.Label26, Me.MaskEdBox1, Me.MaskEdBox2, Me.MaskEdBox3, Me.MaskEdBox4, Me.Text1, Me.Text2, Me.Text4, Me.Text5, Me.Text6, Me.txtinvno, Me.txtinvtype, Me.txtNoofcases, Me.txtprmitno, Me.txtTransport}
        For i As Integer = 0 To entry.Length - 1
            entry(i).SetBounds(8 + (i Mod 6) * 150, 8 + (i \ 6) * 26, 144, 22)
            entry(i).TabIndex = i
        Next
        Me.MSHFlexGrid1.SetBounds(8, 112, 890, 180)
        Me.MSHFlexGrid1.TabIndex = 24
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(910, 308)
        Me.Controls.AddRange(entry)
        Me.Controls.Add(Me.MSHFlexGrid1)
        Me.KeyPreview = True
        Me.Name = "SK_frmSInvLrNo"
        Me.Text = "Lorry Receipt Entry"
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
