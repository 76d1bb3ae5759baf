<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintDialog
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public WithEvents Frame8 As System.Windows.Forms.GroupBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Combo1 As System.Windows.Forms.ComboBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Public WithEvents Option14 As System.Windows.Forms.RadioButton
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents txtMobileNo As System.Windows.Forms.TextBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents txtPartyName As System.Windows.Forms.TextBox
    Public WithEvents lblPartyStateCode As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Option1 As System.Windows.Forms.RadioButton
    Public WithEvents Option2 As System.Windows.Forms.RadioButton
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Option3 As System.Windows.Forms.RadioButton
    Public WithEvents Option4 As System.Windows.Forms.RadioButton
    Public WithEvents Option5 As System.Windows.Forms.RadioButton
    Public WithEvents lblTitle As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents lbltoShowPrintFromdg As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Combo2 As System.Windows.Forms.ComboBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents txtCopies As System.Windows.Forms.NumericUpDown
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command3 As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Frame8 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Combo1 = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Text5 = New System.Windows.Forms.TextBox
        Me.Option14 = New System.Windows.Forms.RadioButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtMobileNo = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtPartyName = New System.Windows.Forms.TextBox
        Me.lblPartyStateCode = New System.Windows.Forms.Label
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Option1 = New System.Windows.Forms.RadioButton
        Me.Option2 = New System.Windows.Forms.RadioButton
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.Option3 = New System.Windows.Forms.RadioButton
        Me.Option4 = New System.Windows.Forms.RadioButton
        Me.Option5 = New System.Windows.Forms.RadioButton
        Me.lblTitle = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.lbltoShowPrintFromdg = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Combo2 = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtCopies = New System.Windows.Forms.NumericUpDown
        Me.Command1 = New System.Windows.Forms.Button
        Me.Command2 = New System.Windows.Forms.Button
        Me.Command3 = New System.Windows.Forms.Button
        Me.Frame8.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        CType(Me.txtCopies, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame8
        '
        Me.Frame8.Controls.Add(Me.Label1)
        Me.Frame8.Controls.Add(Me.Combo1)
        Me.Frame8.Controls.Add(Me.Label2)
        Me.Frame8.Controls.Add(Me.Text5)
        Me.Frame8.Controls.Add(Me.Option14)
        Me.Frame8.Controls.Add(Me.Label3)
        Me.Frame8.Controls.Add(Me.txtMobileNo)
        Me.Frame8.Controls.Add(Me.Label4)
        Me.Frame8.Controls.Add(Me.txtPartyName)
        Me.Frame8.Controls.Add(Me.lblPartyStateCode)
        Me.Frame8.Location = New System.Drawing.Point(8, 32)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.Size = New System.Drawing.Size(384, 150)
        Me.Frame8.TabIndex = 0
        Me.Frame8.TabStop = False
        Me.Frame8.Text = "Print Format"
        Me.Frame8.Visible = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 18)
        Me.Label1.Text = "Format"
        '
        'Combo1
        '
        Me.Combo1.Location = New System.Drawing.Point(104, 19)
        Me.Combo1.Name = "Combo1"
        Me.Combo1.Size = New System.Drawing.Size(268, 21)
        Me.Combo1.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 18)
        Me.Label2.Text = "Document No."
        '
        'Text5
        '
        Me.Text5.Location = New System.Drawing.Point(104, 46)
        Me.Text5.Name = "Text5"
        Me.Text5.Size = New System.Drawing.Size(268, 20)
        Me.Text5.TabIndex = 1
        '
        'Option14
        '
        Me.Option14.AutoCheck = False
        Me.Option14.Location = New System.Drawing.Point(104, 70)
        Me.Option14.Name = "Option14"
        Me.Option14.Size = New System.Drawing.Size(160, 20)
        Me.Option14.TabIndex = 2
        Me.Option14.TabStop = False
        Me.Option14.Text = "Windows Format"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 97)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 18)
        Me.Label3.Text = "Mobile No."
        '
        'txtMobileNo
        '
        Me.txtMobileNo.Location = New System.Drawing.Point(104, 94)
        Me.txtMobileNo.Name = "txtMobileNo"
        Me.txtMobileNo.Size = New System.Drawing.Size(120, 20)
        Me.txtMobileNo.TabIndex = 3
        '
        'lblPartyStateCode
        '
        Me.lblPartyStateCode.Location = New System.Drawing.Point(232, 97)
        Me.lblPartyStateCode.Name = "lblPartyStateCode"
        Me.lblPartyStateCode.Size = New System.Drawing.Size(140, 18)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 123)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 18)
        Me.Label4.Text = "Party"
        '
        'txtPartyName
        '
        Me.txtPartyName.Location = New System.Drawing.Point(104, 120)
        Me.txtPartyName.Name = "txtPartyName"
        Me.txtPartyName.Size = New System.Drawing.Size(268, 20)
        Me.txtPartyName.TabIndex = 4
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.Option1)
        Me.Frame1.Controls.Add(Me.Option2)
        Me.Frame1.Location = New System.Drawing.Point(8, 32)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(184, 90)
        Me.Frame1.TabIndex = 1
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Print Size"
        '
        'Option1
        '
        Me.Option1.Checked = True
        Me.Option1.Location = New System.Drawing.Point(10, 22)
        Me.Option1.Name = "Option1"
        Me.Option1.Size = New System.Drawing.Size(160, 20)
        Me.Option1.TabIndex = 0
        Me.Option1.TabStop = True
        Me.Option1.Text = "Normal"
        '
        'Option2
        '
        Me.Option2.Location = New System.Drawing.Point(10, 48)
        Me.Option2.Name = "Option2"
        Me.Option2.Size = New System.Drawing.Size(160, 20)
        Me.Option2.TabIndex = 1
        Me.Option2.Text = "Condensed"
        '
        'Frame2
        '
        Me.Frame2.Controls.Add(Me.Option3)
        Me.Frame2.Controls.Add(Me.Option4)
        Me.Frame2.Controls.Add(Me.Option5)
        Me.Frame2.Location = New System.Drawing.Point(200, 32)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(192, 90)
        Me.Frame2.TabIndex = 2
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Columns"
        '
        'Option3
        '
        Me.Option3.Checked = True
        Me.Option3.Location = New System.Drawing.Point(10, 18)
        Me.Option3.Name = "Option3"
        Me.Option3.Size = New System.Drawing.Size(170, 20)
        Me.Option3.TabIndex = 0
        Me.Option3.TabStop = True
        Me.Option3.Text = "All Columns"
        '
        'Option4
        '
        Me.Option4.Location = New System.Drawing.Point(10, 40)
        Me.Option4.Name = "Option4"
        Me.Option4.Size = New System.Drawing.Size(170, 20)
        Me.Option4.TabIndex = 1
        Me.Option4.Text = "Fixed And Marked Columns"
        '
        'Option5
        '
        Me.Option5.Location = New System.Drawing.Point(10, 62)
        Me.Option5.Name = "Option5"
        Me.Option5.Size = New System.Drawing.Size(170, 20)
        Me.Option5.TabIndex = 2
        Me.Option5.Text = "Marked Columns Only"
        '
        'lblTitle
        '
        Me.lblTitle.Location = New System.Drawing.Point(8, 8)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(384, 18)
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(8, 246)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(40, 16)
        Me.Label14.Visible = False
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(56, 246)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(40, 16)
        Me.Label15.Visible = False
        '
        'lbltoShowPrintFromdg
        '
        Me.lbltoShowPrintFromdg.Location = New System.Drawing.Point(104, 246)
        Me.lbltoShowPrintFromdg.Name = "lbltoShowPrintFromdg"
        Me.lbltoShowPrintFromdg.Size = New System.Drawing.Size(40, 16)
        Me.lbltoShowPrintFromdg.Visible = False
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 193)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 18)
        Me.Label5.Text = "Printer"
        '
        'Combo2
        '
        Me.Combo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo2.Location = New System.Drawing.Point(104, 190)
        Me.Combo2.Name = "Combo2"
        Me.Combo2.Size = New System.Drawing.Size(200, 21)
        Me.Combo2.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(310, 193)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 18)
        Me.Label6.Text = "Copies"
        '
        'txtCopies
        '
        Me.txtCopies.Location = New System.Drawing.Point(352, 190)
        Me.txtCopies.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.txtCopies.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtCopies.Name = "txtCopies"
        Me.txtCopies.Size = New System.Drawing.Size(40, 20)
        Me.txtCopies.TabIndex = 4
        Me.txtCopies.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Command1
        '
        Me.Command1.Location = New System.Drawing.Point(104, 222)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(90, 26)
        Me.Command1.TabIndex = 5
        Me.Command1.Text = "&Print"
        '
        'Command2
        '
        Me.Command2.Location = New System.Drawing.Point(200, 222)
        Me.Command2.Name = "Command2"
        Me.Command2.Size = New System.Drawing.Size(90, 26)
        Me.Command2.TabIndex = 6
        Me.Command2.Text = "Pre&view"
        '
        'Command3
        '
        Me.Command3.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Command3.Location = New System.Drawing.Point(296, 222)
        Me.Command3.Name = "Command3"
        Me.Command3.Size = New System.Drawing.Size(90, 26)
        Me.Command3.TabIndex = 7
        Me.Command3.Text = "&Cancel"
        '
        'PrintDialog
        '
        Me.AcceptButton = Me.Command1
        Me.CancelButton = Me.Command3
        Me.ClientSize = New System.Drawing.Size(400, 264)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.Frame8)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Combo2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtCopies)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.lbltoShowPrintFromdg)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PrintDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Print"
        Me.Frame8.ResumeLayout(False)
        Me.Frame8.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        CType(Me.txtCopies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
#End Region
End Class
