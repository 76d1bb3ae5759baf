<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class JK_FrmRecipeMasterJK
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
    Public WithEvents TxtSNo As System.Windows.Forms.TextBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents TxtOutProd As System.Windows.Forms.TextBox
    Public WithEvents TxtOutPNo1 As System.Windows.Forms.TextBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents TxtOutQty As System.Windows.Forms.TextBox
    Public WithEvents TxtUnit As System.Windows.Forms.TextBox
    Public WithEvents Labkg As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents txtconversioncharge As System.Windows.Forms.TextBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents TxtInProd As System.Windows.Forms.TextBox
    Public WithEvents TxtInPNo1 As System.Windows.Forms.TextBox
    Public WithEvents TxtInQty As System.Windows.Forms.TextBox
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents BtnAccept As System.Windows.Forms.Button
    Public WithEvents BtnDelete As System.Windows.Forms.Button
    Public WithEvents BtnExit As System.Windows.Forms.Button

    'The product made (out), its quantity, unit and conversion charge, then the products used (in)
    'entered one per line into MSHFlexGrid1 (number, name, quantity).
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxtSNo = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TxtOutProd = New System.Windows.Forms.TextBox
        Me.TxtOutPNo1 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TxtOutQty = New System.Windows.Forms.TextBox
        Me.TxtUnit = New System.Windows.Forms.TextBox
        Me.Labkg = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtconversioncharge = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.TxtInProd = New System.Windows.Forms.TextBox
        Me.TxtInPNo1 = New System.Windows.Forms.TextBox
        Me.TxtInQty = New System.Windows.Forms.TextBox
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Me.BtnAccept = New System.Windows.Forms.Button
        Me.BtnDelete = New System.Windows.Forms.Button
        Me.BtnExit = New System.Windows.Forms.Button
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.Label1.SetBounds(8, 10, 100, 18)
        Me.Label1.Text = "Serial No."
        Me.TxtSNo.SetBounds(110, 8, 70, 20)
        Me.TxtSNo.TabIndex = 0
        Me.Label2.SetBounds(8, 36, 100, 18)
        Me.Label2.Text = "Out Product"
        Me.TxtOutProd.SetBounds(110, 34, 300, 20)
        Me.TxtOutProd.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtOutProd.TabIndex = 1
        Me.TxtOutPNo1.Visible = False
        Me.TxtOutPNo1.TabStop = False
        Me.Label3.SetBounds(8, 60, 100, 18)
        Me.Label3.Text = "Out Qty / Unit"
        Me.TxtOutQty.SetBounds(110, 58, 80, 20)
        Me.TxtOutQty.TabIndex = 2
        Me.TxtUnit.SetBounds(196, 58, 90, 20)
        Me.TxtUnit.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtUnit.TabIndex = 3
        Me.Labkg.SetBounds(292, 60, 60, 18)
        Me.Label4.SetBounds(8, 84, 100, 18)
        Me.Label4.Text = "Conversion Charge"
        Me.txtconversioncharge.SetBounds(110, 82, 80, 20)
        Me.txtconversioncharge.TabIndex = 4
        Me.Label5.SetBounds(8, 112, 100, 18)
        Me.Label5.Text = "In Product"
        Me.Label7.SetBounds(314, 112, 80, 18)
        Me.Label7.Text = "In Qty"
        Me.TxtInProd.SetBounds(8, 130, 300, 20)
        Me.TxtInProd.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtInProd.TabIndex = 5
        Me.TxtInPNo1.Visible = False
        Me.TxtInPNo1.TabStop = False
        Me.TxtInQty.SetBounds(314, 130, 96, 20)
        Me.TxtInQty.TabIndex = 6
        Me.MSHFlexGrid1.SetBounds(8, 156, 402, 180)
        Me.MSHFlexGrid1.TabStop = False
        Me.BtnAccept.SetBounds(140, 344, 86, 26)
        Me.BtnAccept.Text = "&Accept"
        Me.BtnAccept.TabIndex = 7
        Me.BtnDelete.SetBounds(232, 344, 86, 26)
        Me.BtnDelete.Text = "&Delete"
        Me.BtnDelete.TabIndex = 8
        Me.BtnExit.SetBounds(324, 344, 86, 26)
        Me.BtnExit.Text = "E&xit"
        Me.BtnExit.TabIndex = 9
        '
        'JK_FrmRecipeMasterJK
        '
        Me.ClientSize = New System.Drawing.Size(418, 378)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.TxtSNo, Me.Label2, Me.TxtOutProd, Me.TxtOutPNo1, Me.Label3, Me.TxtOutQty, Me.TxtUnit, Me.Labkg, Me.Label4, Me.txtconversioncharge, Me.Label5, Me.Label7, Me.TxtInProd, Me.TxtInPNo1, Me.TxtInQty, Me.MSHFlexGrid1, Me.BtnAccept, Me.BtnDelete, Me.BtnExit})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Text = "Conversion Master"
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
