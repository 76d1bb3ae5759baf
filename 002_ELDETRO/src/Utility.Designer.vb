<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Utility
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
    Public WithEvents Combo1 As System.Windows.Forms.ComboBox
    Public WithEvents Combo2 As System.Windows.Forms.ComboBox
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Combo3 As System.Windows.Forms.ComboBox
    Public WithEvents Combo4 As System.Windows.Forms.ComboBox
    Public WithEvents Combo5 As System.Windows.Forms.ComboBox
    Public WithEvents hsnselect As System.Windows.Forms.ComboBox
    Public WithEvents chkShowRates As System.Windows.Forms.CheckBox
    Public WithEvents grpLessTax As System.Windows.Forms.GroupBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents txtMRP As System.Windows.Forms.TextBox
    Public WithEvents txtSaleRate As System.Windows.Forms.TextBox
    Public WithEvents txtTradeRate As System.Windows.Forms.TextBox
    Public WithEvents txtInstantRate As System.Windows.Forms.TextBox
    Public WithEvents Button2 As System.Windows.Forms.Button
    Public WithEvents Button3 As System.Windows.Forms.Button
    Public WithEvents Button4 As System.Windows.Forms.Button
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Combo6 As System.Windows.Forms.ComboBox
    Public WithEvents Combo7 As System.Windows.Forms.ComboBox
    Public WithEvents Combo8 As System.Windows.Forms.ComboBox
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button

    'Group and company filters on top, then one frame per job: Frame1 tax plan change (with the
    'optional rate reduction in grpLessTax and its buttons), Frame2 rate or group interchange, Frame3
    'a statement run on the data file.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Combo1 = New System.Windows.Forms.ComboBox
        Me.Combo2 = New System.Windows.Forms.ComboBox
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Combo3 = New System.Windows.Forms.ComboBox
        Me.Combo4 = New System.Windows.Forms.ComboBox
        Me.Combo5 = New System.Windows.Forms.ComboBox
        Me.hsnselect = New System.Windows.Forms.ComboBox
        Me.chkShowRates = New System.Windows.Forms.CheckBox
        Me.grpLessTax = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtMRP = New System.Windows.Forms.TextBox
        Me.txtSaleRate = New System.Windows.Forms.TextBox
        Me.txtTradeRate = New System.Windows.Forms.TextBox
        Me.txtInstantRate = New System.Windows.Forms.TextBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Combo6 = New System.Windows.Forms.ComboBox
        Me.Combo7 = New System.Windows.Forms.ComboBox
        Me.Combo8 = New System.Windows.Forms.ComboBox
        Me.Command3 = New System.Windows.Forms.Button
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.Command1 = New System.Windows.Forms.Button
        Me.Command2 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Filters
        '
        Me.Label1.Text = "Product Group"
        Me.Label1.SetBounds(8, 10, 90, 18)
        Me.Combo1.SetBounds(100, 8, 260, 21)
        Me.Label2.Text = "Company"
        Me.Label2.SetBounds(8, 36, 90, 18)
        Me.Combo2.SetBounds(100, 34, 260, 21)
        '
        'Frame1 : tax plan change
        '
        Me.Frame1.Text = "Change Tax Plan"
        Me.Frame1.SetBounds(4, 60, 460, 126)
        Me.Frame1.Visible = False
        Me.Label3.Text = "Old Tax Plan"
        Me.Label3.SetBounds(8, 20, 90, 18)
        Me.Combo3.SetBounds(100, 18, 220, 21)
        Me.Label4.Text = "New Tax Plan"
        Me.Label4.SetBounds(8, 46, 90, 18)
        Me.Combo4.SetBounds(100, 44, 220, 21)
        Me.Label5.Text = "Applicable For"
        Me.Label5.SetBounds(8, 72, 90, 18)
        Me.Combo5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo5.SetBounds(100, 70, 120, 21)
        Me.Label8.Text = "HSN"
        Me.Label8.SetBounds(8, 98, 90, 18)
        Me.hsnselect.SetBounds(100, 96, 120, 21)
        Me.chkShowRates.Text = "Also Reduce Rates"
        Me.chkShowRates.SetBounds(230, 96, 150, 20)
        Me.Frame1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label3, Me.Combo3, Me.Label4, Me.Combo4, Me.Label5, Me.Combo5, Me.Label8, Me.hsnselect, Me.chkShowRates})
        '
        'grpLessTax : percentages the rates are reduced by (sale plan only)
        '
        Me.grpLessTax.Text = "Reduce Rates By %"
        Me.grpLessTax.SetBounds(4, 188, 460, 50)
        Me.grpLessTax.Visible = False
        Me.Label9.Text = "MRP"
        Me.Label9.SetBounds(8, 22, 36, 18)
        Me.txtMRP.SetBounds(46, 20, 60, 20)
        Me.Label10.Text = "Sale"
        Me.Label10.SetBounds(114, 22, 36, 18)
        Me.txtSaleRate.SetBounds(152, 20, 60, 20)
        Me.Label11.Text = "Trade"
        Me.Label11.SetBounds(220, 22, 40, 18)
        Me.txtTradeRate.SetBounds(262, 20, 60, 20)
        Me.Label12.Text = "Inst."
        Me.Label12.SetBounds(330, 22, 36, 18)
        Me.txtInstantRate.SetBounds(368, 20, 60, 20)
        Me.grpLessTax.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label9, Me.txtMRP, Me.Label10, Me.txtSaleRate, Me.Label11, Me.txtTradeRate, Me.Label12, Me.txtInstantRate})
        Me.Button2.Text = "&Change"
        Me.Button2.SetBounds(200, 244, 84, 26)
        Me.Button3.Text = "&Clear"
        Me.Button3.SetBounds(290, 244, 84, 26)
        Me.Button4.Text = "E&xit"
        Me.Button4.SetBounds(380, 244, 84, 26)
        '
        'Frame2 : rate or group interchange (Combo8 limits it to one product)
        '
        Me.Frame2.Text = "Interchange"
        Me.Frame2.SetBounds(4, 60, 460, 126)
        Me.Frame2.Visible = False
        Me.Label6.Text = "Old Rate"
        Me.Label6.SetBounds(8, 20, 90, 18)
        Me.Combo6.SetBounds(100, 18, 220, 21)
        Me.Label7.Text = "New Rate"
        Me.Label7.SetBounds(8, 46, 90, 18)
        Me.Combo7.SetBounds(100, 44, 220, 21)
        Me.Label13.Text = "Product"
        Me.Label13.SetBounds(8, 72, 90, 18)
        Me.Combo8.SetBounds(100, 70, 350, 21)
        Me.Command3.Text = "&Change"
        Me.Command3.SetBounds(366, 94, 84, 26)
        Me.Frame2.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label6, Me.Combo6, Me.Label7, Me.Combo7, Me.Label13, Me.Combo8, Me.Command3})
        '
        'Frame3 : one statement on the data file
        '
        Me.Frame3.Text = "Selected Statement"
        Me.Frame3.SetBounds(4, 60, 460, 180)
        Me.Frame3.Visible = False
        Me.Text1.Multiline = True
        Me.Text1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Text1.SetBounds(8, 18, 444, 124)
        Me.Command1.Text = "&Run"
        Me.Command1.SetBounds(368, 146, 84, 26)
        Me.Frame3.Controls.AddRange(New System.Windows.Forms.Control() {Me.Text1, Me.Command1})
        Me.Command2.Text = "E&xit"
        Me.Command2.SetBounds(380, 276, 84, 26)
        '
        'Utility
        '
        Me.ClientSize = New System.Drawing.Size(470, 308)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.Combo1, Me.Label2, Me.Combo2, Me.Frame1, Me.grpLessTax, Me.Button2, Me.Button3, Me.Button4, Me.Frame2, Me.Frame3, Me.Command2})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Text = "Utility"
        Me.ResumeLayout(False)
    End Sub
End Class
