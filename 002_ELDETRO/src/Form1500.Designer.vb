<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Form1500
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

    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents Frame8 As System.Windows.Forms.GroupBox
    Public WithEvents dgSMSTag As System.Windows.Forms.DataGridView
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
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Combo1 As System.Windows.Forms.ComboBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Combo2 As System.Windows.Forms.ComboBox
    Public WithEvents Text14 As System.Windows.Forms.TextBox
    Public WithEvents accno_Text As System.Windows.Forms.TextBox
    Public WithEvents Text20 As System.Windows.Forms.MaskedTextBox
    Public WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Public WithEvents RichTextBox2 As System.Windows.Forms.RichTextBox
    Public WithEvents RichTextBox3 As System.Windows.Forms.RichTextBox
    Public WithEvents RichTextBox4 As System.Windows.Forms.RichTextBox
    Public WithEvents RichTextBox5 As System.Windows.Forms.RichTextBox
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Text6 As System.Windows.Forms.TextBox
    Public WithEvents Text8 As System.Windows.Forms.TextBox
    Public WithEvents Text10 As System.Windows.Forms.TextBox
    Public WithEvents Text12 As System.Windows.Forms.TextBox
    Public WithEvents Text13 As System.Windows.Forms.TextBox
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents Check2 As System.Windows.Forms.CheckBox
    Public WithEvents Check3 As System.Windows.Forms.CheckBox
    Public WithEvents Check4 As System.Windows.Forms.CheckBox
    Public WithEvents Check5 As System.Windows.Forms.CheckBox
    Public WithEvents Check6 As System.Windows.Forms.CheckBox
    Public WithEvents Check7 As System.Windows.Forms.CheckBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command4 As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me.Frame8 = New System.Windows.Forms.GroupBox
        Me.dgSMSTag = New System.Windows.Forms.DataGridView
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
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.Combo1 = New System.Windows.Forms.ComboBox
        Me.Text2 = New System.Windows.Forms.TextBox
        Me.Combo2 = New System.Windows.Forms.ComboBox
        Me.Text14 = New System.Windows.Forms.TextBox
        Me.accno_Text = New System.Windows.Forms.TextBox
        Me.Text20 = New System.Windows.Forms.MaskedTextBox
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.RichTextBox2 = New System.Windows.Forms.RichTextBox
        Me.RichTextBox3 = New System.Windows.Forms.RichTextBox
        Me.RichTextBox4 = New System.Windows.Forms.RichTextBox
        Me.RichTextBox5 = New System.Windows.Forms.RichTextBox
        Me.Text4 = New System.Windows.Forms.TextBox
        Me.Text6 = New System.Windows.Forms.TextBox
        Me.Text8 = New System.Windows.Forms.TextBox
        Me.Text10 = New System.Windows.Forms.TextBox
        Me.Text12 = New System.Windows.Forms.TextBox
        Me.Text13 = New System.Windows.Forms.TextBox
        Me.Check1 = New System.Windows.Forms.CheckBox
        Me.Check2 = New System.Windows.Forms.CheckBox
        Me.Check3 = New System.Windows.Forms.CheckBox
        Me.Check4 = New System.Windows.Forms.CheckBox
        Me.Check5 = New System.Windows.Forms.CheckBox
        Me.Check6 = New System.Windows.Forms.CheckBox
        Me.Check7 = New System.Windows.Forms.CheckBox
        Me.Command1 = New System.Windows.Forms.Button
        Me.Command2 = New System.Windows.Forms.Button
        Me.Command4 = New System.Windows.Forms.Button
        CType(Me.dgSMSTag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Header: letter number (Text1, or the Combo1 pick list), name, date and the addressed groups
        '
        Me.Label1.Text = "Letter No."
        Me.Label1.SetBounds(8, 10, 70, 18)
        Me.Text1.SetBounds(80, 8, 80, 20)
        Me.Text1.TabIndex = 0
        Me.Combo1.SetBounds(80, 8, 300, 21)
        Me.Combo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo1.Visible = False
        Me.Label10.Text = "Date"
        Me.Label10.SetBounds(400, 10, 40, 18)
        Me.Text20.Mask = "##/##/####"
        Me.Text20.SetBounds(440, 8, 80, 20)
        Me.Text20.TabIndex = 2
        Me.Label2.Text = "Letter Name"
        Me.Label2.SetBounds(8, 36, 70, 18)
        Me.Text2.SetBounds(80, 34, 440, 20)
        Me.Text2.TabIndex = 1
        '
        'Frame2 : to whom (Combo2 Party / Msr, group account numbers in accno_Text, their names in Text14)
        '
        Me.Frame2.Text = "To"
        Me.Frame2.SetBounds(4, 58, 620, 46)
        Me.Combo2.SetBounds(6, 18, 90, 21)
        Me.Combo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo2.TabIndex = 3
        Me.accno_Text.SetBounds(100, 18, 150, 20)
        Me.accno_Text.TabIndex = 4
        Me.Text14.SetBounds(254, 18, 358, 20)
        Me.Text14.TabIndex = 5
        Me.Frame2.Controls.AddRange(New System.Windows.Forms.Control() {Me.Combo2, Me.accno_Text, Me.Text14})
        '
        'Frame4 : the letter parts, each with the blank lines after it
        '
        Me.Frame4.Text = "Letter"
        Me.Frame4.SetBounds(4, 106, 620, 360)
        Me.Label3.Text = "Subject"
        Me.Label3.SetBounds(6, 18, 80, 16)
        Me.RichTextBox1.SetBounds(90, 16, 470, 40)
        Me.Text4.SetBounds(566, 16, 46, 20)
        Me.Label4.Text = "Body 1"
        Me.Label4.SetBounds(6, 62, 80, 16)
        Me.RichTextBox2.SetBounds(90, 60, 470, 80)
        Me.Text6.SetBounds(566, 60, 46, 20)
        Me.Label5.Text = "Body 2"
        Me.Label5.SetBounds(6, 146, 80, 16)
        Me.RichTextBox3.SetBounds(90, 144, 470, 70)
        Me.Text8.SetBounds(566, 144, 46, 20)
        Me.Label6.Text = "Body 3"
        Me.Label6.SetBounds(6, 220, 80, 16)
        Me.RichTextBox4.SetBounds(90, 218, 470, 70)
        Me.Text10.SetBounds(566, 218, 46, 20)
        Me.Label7.Text = "Thanking You"
        Me.Label7.SetBounds(6, 294, 80, 16)
        Me.RichTextBox5.SetBounds(90, 292, 470, 34)
        Me.Text12.SetBounds(566, 292, 46, 20)
        Me.Label8.Text = "Report Attach"
        Me.Label8.SetBounds(6, 334, 80, 16)
        Me.Text13.SetBounds(90, 332, 470, 20)
        Me.Frame4.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label3, Me.RichTextBox1, Me.Text4, Me.Label4, Me.RichTextBox2, Me.Text6, Me.Label5, Me.RichTextBox3, Me.Text8, Me.Label6, Me.RichTextBox4, Me.Text10, Me.Label7, Me.RichTextBox5, Me.Text12, Me.Label8, Me.Text13})
        '
        'Print options
        '
        Me.Check1.Text = "Company Header"
        Me.Check1.SetBounds(8, 470, 120, 20)
        Me.Check4.Text = "Print Head Qtr."
        Me.Check4.SetBounds(130, 470, 110, 20)
        Me.Check2.Text = "Report Header"
        Me.Check2.SetBounds(242, 470, 110, 20)
        Me.Check3.Text = "Current Date"
        Me.Check3.SetBounds(354, 470, 100, 20)
        Me.Check5.Visible = False
        Me.Check6.Visible = False
        Me.Check7.Visible = False
        Me.Command2.Text = "&Accept"
        Me.Command2.SetBounds(300, 496, 90, 26)
        Me.Command4.Text = "Accept &Print"
        Me.Command4.SetBounds(396, 496, 110, 26)
        Me.Command1.Text = "E&xit"
        Me.Command1.SetBounds(512, 496, 90, 26)
        Me.Label9.Text = "F2 : Short Codes"
        Me.Label9.SetBounds(8, 500, 120, 18)
        '
        'Frame8 : the short codes a letter may use (F2 shows it)
        '
        Me.Frame8.Text = "Short Codes"
        Me.Frame8.SetBounds(60, 120, 520, 300)
        Me.dgSMSTag.AllowUserToAddRows = False
        Me.dgSMSTag.ReadOnly = True
        Me.dgSMSTag.RowHeadersVisible = False
        Me.dgSMSTag.Columns.Add("colShortCode", "Short Code")
        Me.dgSMSTag.Columns.Add("colDescription", "Description")
        Me.dgSMSTag.SetBounds(6, 18, 508, 274)
        Me.Frame8.Controls.Add(Me.dgSMSTag)
        '
        'Form1500
        '
        Me.ClientSize = New System.Drawing.Size(630, 528)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Frame8, Me.Label1, Me.Text1, Me.Combo1, Me.Label10, Me.Text20, Me.Label2, Me.Text2, Me.Frame2, Me.Frame4, Me.Check1, Me.Check4, Me.Check2, Me.Check3, Me.Check5, Me.Check6, Me.Check7, Me.Command2, Me.Command4, Me.Command1, Me.Label9})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Text = "Letter Master"
        CType(Me.dgSMSTag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
