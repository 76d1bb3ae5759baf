<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Sk_FrmTempOrder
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
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents MaskEdBox1 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Text3 As System.Windows.Forms.TextBox
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Check2 As System.Windows.Forms.CheckBox
    Public WithEvents ChkShowProductImage As System.Windows.Forms.CheckBox
    Public WithEvents MSHFlexGrid2 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Adodc1 As MSAdodcLib.Adodc
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
    Public WithEvents Image2 As System.Windows.Forms.PictureBox
    Public WithEvents FrmShowPicture As System.Windows.Forms.GroupBox
    Public WithEvents Image3 As System.Windows.Forms.PictureBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command3 As System.Windows.Forms.Button

    'The product list (MSHFlexGrid2) on top with the search box, the stock of the current product
    '(MSHFlexGrid1) and its summary below, the order line (date, quantity, remarks) and, to the
    'right, the product photograph (FrmShowPicture) that SK_ModTempOrder widens the form for.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.MaskEdBox1 = New System.Windows.Forms.MaskedTextBox
        Me.Text2 = New System.Windows.Forms.TextBox
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.Text3 = New System.Windows.Forms.TextBox
        Me.Text4 = New System.Windows.Forms.TextBox
        Me.Check2 = New System.Windows.Forms.CheckBox
        Me.ChkShowProductImage = New System.Windows.Forms.CheckBox
        Me.MSHFlexGrid2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Me.Adodc1 = New MSAdodcLib.Adodc
        Me.Image1 = New System.Windows.Forms.PictureBox
        Me.Image2 = New System.Windows.Forms.PictureBox
        Me.FrmShowPicture = New System.Windows.Forms.GroupBox
        Me.Image3 = New System.Windows.Forms.PictureBox
        Me.Command1 = New System.Windows.Forms.Button
        Me.Command2 = New System.Windows.Forms.Button
        Me.Command3 = New System.Windows.Forms.Button
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Search and product list
        '
        Me.Label1.Text = "Product"
        Me.Label1.SetBounds(8, 10, 60, 18)
        Me.Text2.SetBounds(70, 8, 300, 20)
        Me.Text2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Text2.TabIndex = 0
        Me.Text1.Visible = False
        Me.ChkShowProductImage.Text = "Show Photograph"
        Me.ChkShowProductImage.SetBounds(390, 8, 140, 20)
        Me.ChkShowProductImage.TabStop = False
        Me.MSHFlexGrid2.SetBounds(8, 34, 730, 250)
        Me.MSHFlexGrid2.TabIndex = 1
        Me.Image1.Visible = False
        Me.Image2.Visible = False
        Me.Image2.BackColor = System.Drawing.Color.Red
        '
        'Stock of the current product and its summary
        '
        Me.MSHFlexGrid1.SetBounds(8, 290, 730, 130)
        Me.MSHFlexGrid1.TabStop = False
        Me.Label6.SetBounds(8, 424, 730, 18)
        Me.Label7.SetBounds(8, 444, 730, 48)
        '
        'The order line
        '
        Me.Label2.Text = "Order Date"
        Me.Label2.SetBounds(8, 500, 70, 18)
        Me.MaskEdBox1.Mask = "##/##/####"
        Me.MaskEdBox1.SetBounds(80, 498, 80, 20)
        Me.MaskEdBox1.TabIndex = 2
        Me.Label3.Text = "Qty"
        Me.Label3.SetBounds(170, 500, 30, 18)
        Me.Text3.SetBounds(202, 498, 70, 20)
        Me.Text3.TabIndex = 3
        Me.Label4.Text = "Remarks"
        Me.Label4.SetBounds(282, 500, 60, 18)
        Me.Text4.SetBounds(344, 498, 220, 20)
        Me.Text4.TabIndex = 4
        Me.Check2.Text = "Pending Order"
        Me.Check2.SetBounds(574, 498, 110, 20)
        Me.Check2.Enabled = False
        Me.Command1.Text = "&Accept"
        Me.Command1.SetBounds(470, 526, 84, 26)
        Me.Command1.TabIndex = 5
        Me.Command2.Text = "&Purge"
        Me.Command2.SetBounds(562, 526, 84, 26)
        Me.Command2.TabIndex = 6
        Me.Command3.Text = "E&xit"
        Me.Command3.SetBounds(654, 526, 84, 26)
        Me.Command3.TabIndex = 7
        '
        'FrmShowPicture
        '
        Me.FrmShowPicture.Text = "Photograph"
        Me.FrmShowPicture.SetBounds(748, 34, 300, 386)
        Me.FrmShowPicture.Visible = False
        Me.Image3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Image3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.FrmShowPicture.Controls.Add(Me.Image3)
        '
        'Sk_FrmTempOrder
        '
        Me.ClientSize = New System.Drawing.Size(746, 560)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.Text2, Me.Text1, Me.ChkShowProductImage, Me.MSHFlexGrid2, Me.Image1, Me.Image2, Me.Adodc1, Me.MSHFlexGrid1, Me.Label6, Me.Label7, Me.Label2, Me.MaskEdBox1, Me.Label3, Me.Text3, Me.Label4, Me.Text4, Me.Check2, Me.Command1, Me.Command2, Me.Command3, Me.FrmShowPicture})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Text = "Rate & Stock Query"
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
