<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class SK_FrmProcessingChargedetail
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
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Text3 As System.Windows.Forms.TextBox
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Friend WithEvents txtproduct As NameCodeTextBox
    Public WithEvents dg As System.Windows.Forms.DataGridView
    Public WithEvents Command1 As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.Text2 = New System.Windows.Forms.TextBox
        Me.Text3 = New System.Windows.Forms.TextBox
        Me.Text4 = New System.Windows.Forms.TextBox
        Me.Text5 = New System.Windows.Forms.TextBox
        Me.txtproduct = New NameCodeTextBox
        Me.dg = New System.Windows.Forms.DataGridView
        Me.Command1 = New System.Windows.Forms.Button
        CType(Me.dg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Text1 : processing no., Text2 : batch table, Text3 : code of the picked name
        '
        Me.Label1.Text = "Processing"
        Me.Label1.SetBounds(8, 10, 70, 18)
        Me.Text1.SetBounds(80, 8, 90, 20)
        Me.Text1.ReadOnly = True
        Me.Text1.TabStop = False
        Me.Text2.SetBounds(176, 8, 210, 20)
        Me.Text2.ReadOnly = True
        Me.Text2.TabStop = False
        Me.Text3.Visible = False
        Me.Label2.Text = "Charge"
        Me.Label2.SetBounds(8, 36, 220, 16)
        Me.txtproduct.SetBounds(8, 54, 250, 20)
        Me.txtproduct.TabIndex = 0
        Me.Label3.Text = "Amount"
        Me.Label3.SetBounds(264, 36, 100, 16)
        Me.Text4.SetBounds(264, 54, 100, 20)
        Me.Text4.TabIndex = 1
        Me.dg.AllowUserToAddRows = False
        Me.dg.AllowUserToDeleteRows = False
        Me.dg.ReadOnly = True
        Me.dg.RowHeadersVisible = False
        Me.dg.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dg.Columns.Add("colName", "Charge")
        Me.dg.Columns.Add("colAmount", "Amount")
        Me.dg.Columns.Add("colCode", "Code")
        Me.dg.Columns(0).Width = 250
        Me.dg.Columns(2).Visible = False
        Me.dg.SetBounds(8, 80, 378, 200)
        Me.dg.TabIndex = 2
        Me.Label4.Text = "Total"
        Me.Label4.SetBounds(200, 290, 60, 18)
        Me.Text5.SetBounds(264, 288, 100, 20)
        Me.Text5.ReadOnly = True
        Me.Text5.TabStop = False
        Me.Command1.Text = "&OK"
        Me.Command1.SetBounds(8, 286, 80, 26)
        Me.Command1.TabIndex = 3
        '
        'SK_FrmProcessingChargedetail
        '
        Me.ClientSize = New System.Drawing.Size(394, 320)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.Text1, Me.Text2, Me.Text3, Me.Label2, Me.txtproduct, Me.Label3, Me.Text4, Me.dg, Me.Label4, Me.Text5, Me.Command1})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Processing Charge Detail"
        CType(Me.dg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
